/*
 * Holds a process variable's type, subtype, key, description, syntax and script as plain
 * properties.
 */
using BICoreModels.Interfaces;
using System.ComponentModel;
using System.Security.Authentication;

namespace BICoreModels.BusinessEntities
{
    public class ProcessVariable
    {
        public VariableType VariableType { get; set; }
        public VariableSubType VariableSubType { get; set; }
        public string Key { get; set; }
        public string Description { get; set; }
        public string Syntax { get; set; }
        public string VariableScript { get; set; }

        public ProcessVariable()
        {
        }

        /// <summary>
        /// Copies all six members from any IProcessVariable into a new instance; e must not be
        /// null.
        /// </summary>
        public ProcessVariable(IProcessVariable e)
        {
            VariableType = e.VariableType;
            VariableSubType = e.VariableSubType;
            Key = e.Key;
            Description = e.Description;
            Syntax = e.Syntax;
            VariableScript = e.VariableScript;
        }
    }
}
