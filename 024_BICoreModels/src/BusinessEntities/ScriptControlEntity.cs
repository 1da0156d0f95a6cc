/*
 * Describes one control on a script page: its type, name, label, SQL command, interval and
 * prompt-button settings with the prompt ID, and custom select options.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class ScriptControlEntity
    {
        public string ID { get; set; }
        public ScriptControlType Type { get; set; }
        public string Name { get; set; }
        public string Label { get; set; }
        public string SQLCommand { get; set; }
        public bool IsInterval { get; set; }
        public bool HasPromptBtn { get; set; }
        public string PromptId { get; set; }
        public List<SelectOptionEntity> CustomSelectValues { get; set; }

        public ScriptControlEntity() { }
    }
}
