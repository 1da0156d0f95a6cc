/*
 * Holds one named parameter of a process, keyed by process id, token and parameter name, with its
 * value, prompt field, last-set time and data type. The longer constructor builds on the shorter
 * one.
 */
using System;
using Dratalia.Globals.Enums;
using BICoreModels.DomainModel;

namespace BICoreModels.DomainModels
{
    public class ProcessParameter : IAggregateRoot
    {       
        /// <summary>
        /// Chains to the three-key constructor first, so the keys are set before the value fields.
        /// </summary>
        public ProcessParameter(int processId, string token, string parameterName, string parameterValue, string promptOnField, DateTime lastSet, JavaScriptType dataType) : this(processId, token, parameterName)
        {
            ParameterValue = parameterValue;
            LastSet = lastSet;
            PromptOnField = promptOnField;
            DataType = dataType;
        }

        /// <summary>
        /// The other properties keep their defaults here: null strings, DateTime.MinValue for
        /// LastSet and the enum's zero value for DataType.
        /// </summary>
        public ProcessParameter(int processId, string token, string parameterName)
        {
            ProcessId = processId;
            Token = token;
            ParameterName = parameterName;
        }

        public int ProcessId { get; set; }
        public string Token { get; set; }
        public string ParameterName { get; set;  }
        public string ParameterValue { get; set; }
        public string PromptOnField { get; set; }
        public DateTime LastSet { get; set; }
        public JavaScriptType DataType { get; set; }
    }
}
