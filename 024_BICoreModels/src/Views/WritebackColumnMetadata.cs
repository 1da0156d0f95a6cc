using Dratalia.DBProviders.Abstractions;
using System.Collections.Generic;

namespace BICoreModels.Views
{
    /// <summary>
    /// Class to hold the Metadata Information used in Writeback
    /// </summary>
    public class WritebackColumnMetadata
    {
        /// <summary>
        /// Table and column metadata for one write-back table, including its parent table and its
        /// relations.
        /// </summary>
        public string TableName { get; set; }

        public string DisplayName { get; set; }

        public string ParentTableName { get; set; }

        public IList<BISqlColumnMetaData> Columns { get; set; }

        public IList<BISqlTableRelations> Relations { get; set; }
    }
}
