/*
 * Columns starts empty; AllKeysSet is stored separately, not derived from Columns.
 */
using System.Collections.Generic;

namespace BICoreModels.Views
{
    public class WritebackHeaderMapping
    {
        public List<WritebackColumnMapping> Columns { get; set; } = new List<WritebackColumnMapping>();

        public bool AllKeysSet { get; set; }
    }
}
