using BICoreModels.ViewModels;
using System.Collections.Generic;

namespace BICoreModels.Views
{
    /// <summary>
    /// Class to map the writeback nodes (related to tables in sql definition
    /// </summary>
    public class WritebackNodeMapping
    {
        /// <summary>
        /// A node of the write-back tree, tied to one entity; Lines holds one list of column
        /// mappings for each row.
        /// </summary>
        public string Id { get; set; }

        public string EntityName { get; set; }

        public string ResultRange { get; set; }

        public bool AllKeysSet { get; set; }

        public WritebackHint Hint { get; set; }

        public List<List<WritebackColumnMapping>> Lines { get; set; } = new List<List<WritebackColumnMapping>>();

        /// <summary>
        /// No default is given, so this is null for a node with no children unless it is set.
        /// </summary>
        public List<WritebackNodeMapping> Children { get; set; }
    }
}
