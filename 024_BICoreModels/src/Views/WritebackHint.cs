/*
 * Names a parent and lists field mappings; FieldMappings stays null until assigned.
 */
using System.Collections.Generic;

namespace BICoreModels.Views
{
    public class WritebackHint
    {
        public string ParentName { get; set; }

        public List<WritebackHintFieldMapping> FieldMappings { get; set; }
    }
}
