/*
 * Describes a named parameter with its prompt, the processes and app links that use it, and a
 * JavaScript data type used for checks; both constructors start the two lists empty.
 */
using System.Collections.Generic;
using Dratalia.Globals.Enums;

namespace BICoreModels.BusinessEntities
{
    public class ParameterEntity
    {
        public ParameterEntity()
        {
            ProcessList = new List<ParameterProcessEntity>();
            ApplinkList = new List<ParameterAppLinkEntity>();
        }

        /// <summary>
        /// DataType falls back to Unsupported when the caller omits it.
        /// </summary>
        public ParameterEntity(string name, string description, string promptName, string promptId, JavaScriptType dataType = JavaScriptType.Unsupported)
        {
            Name = name;
            Description = description;
            PromptName = promptName;
            PromptId = promptId;
            DataType = dataType;
            ProcessList = new List<ParameterProcessEntity>();
            ApplinkList = new List<ParameterAppLinkEntity>();
        }

        public string Name { get; set; }

        public string Description { get; set; }

        public string PromptName { get; set; }

        public string PromptId { get; set; }

        public List<ParameterProcessEntity> ProcessList { get; set; }

        public List<ParameterAppLinkEntity> ApplinkList { get; set; }

        /// <summary>
        /// Joins Name and Description with " -- ", treating null as empty, so Name Year with a null
        /// Description gives "Year -- ". The setter ignores any value assigned to it.
        /// </summary>
        public string NameAndDescription
        {
            get
            {
                return (Name ?? string.Empty) + " -- " + (Description ?? string.Empty);
            }
            set
            {
            }
        }

        public bool IsNew { get; set; }

        /// <summary>
        /// DataType data will not be saved to the database. For business logic handling only, e.g. parameter validation
        /// </summary>
        public JavaScriptType DataType { get; set; }
    }

}
