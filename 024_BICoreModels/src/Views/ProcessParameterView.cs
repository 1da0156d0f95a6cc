/*
 * Holds one prompt parameter of a process: its token, name, value, the field it prompts on, the
 * time it was last set and its data type.
 */
using Dratalia.Globals.Enums;
using System;

namespace BICoreModels.Views
{
    /// <summary>
    /// Contains all the variables for Prompt Parameter Manager .
    /// </summary>  
    public class ProcessParameterView
    {
        public int ProcessId { get; set; }
        public string Token { get; set; }
        public string ParameterName { get; set; }
        public string ParameterValue { get; set; }
        public string PromptOnField { get; set; }
        public DateTime LastSet { get; set; }
        /// <summary>
        /// Defaults to String when not set.
        /// </summary>
        public JavaScriptType DataType { get; set; } = JavaScriptType.String;
    }
}
