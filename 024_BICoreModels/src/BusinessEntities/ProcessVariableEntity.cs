/*
 * Describes a process variable: key, syntax, script, data source, data type (Text by default),
 * type and subtype, plus its last Result and success flag.
 */
#region

using System;
using BICoreModels.Interfaces;

#endregion

namespace BICoreModels.BusinessEntities
{
    public class ProcessVariableEntity : IProcessVariable, ICloneable
    {
        public ProcessVariableEntity()
        {
        }

        public string Description { get; set; } = string.Empty;

        public string Key { get; set; } = string.Empty;

        public string Syntax { get; set; } = string.Empty;

        public string VariableScript { get; set; } = string.Empty;

        public string DatasourceID { get; set; } = string.Empty;

        public GlobalVariableDataType DataType { get; set; } = GlobalVariableDataType.Text;

        public VariableType VariableType { get; set; }

        public VariableSubType VariableSubType { get; set; }

        public object Result { get; set; }

        public bool isSuccess { get; set; }

        /// <summary>
        /// MemberwiseClone is shallow, so the clone starts with the same Result object. Assigning a
        /// new Result to one leaves the other alone, but changing a shared mutable result shows in
        /// both.
        /// </summary>
        public object Clone()
        {
            return MemberwiseClone();
        }
    }
}
