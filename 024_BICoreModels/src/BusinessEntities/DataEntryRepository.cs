/*
 * Gathers what a data-entry save needs: the view and process being edited, the columns that
 * changed, the field definitions for data and dimension keys, and the rows collected into Data.
 */
using System.Collections.Generic;
using System.Linq;

namespace BICoreModels.BusinessEntities
{
    public class DataEntryRepository
    {
        public ViewEntity ProcessView { get; set; }
        public BIProcess Process { get; set; }
        public List<string> ChangedColumn { get; set; }
        public List<ProcessField> ColumnProcessField { get; set; }
        public List<ProcessField> DimensionKeyFields { get; set; }
        public List<object[]> Data { get; set; }

        public int TotalEditedRow {get; set;}
        /// <summary>
        /// The two string and key-field inputs are copied into new lists, but columnProcessField is
        /// stored as the same list object. Passing null for changedColumn or dimensionKeyFields
        /// throws ArgumentNullException from ToList. Data starts empty and gets its rows later.
        /// </summary>
        public DataEntryRepository(BIProcess process, ViewEntity viewEntity, int totalEditedRow, string[] changedColumn, List<ProcessField> columnProcessField, List<ProcessField> dimensionKeyFields)
        {
            ProcessView = viewEntity;
            Process = process;
            Data = new List<object[]>();
            ChangedColumn = changedColumn.ToList();
            ColumnProcessField = columnProcessField;
            DimensionKeyFields = dimensionKeyFields.ToList();
            TotalEditedRow = totalEditedRow;
        }
    }
}
