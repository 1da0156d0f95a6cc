namespace BICoreModels.Enums.Workbook
{
    /// <summary>
    /// Specifies how to refresh the data extractions.
    /// </summary>
    public enum WorkbookViewRefreshStyle
    {
        /// <summary>
        /// Insert entire cells and shift down.
        /// </summary>
        InsertDeleteCells,

        /// <summary>
        /// Writes over existing cells in place without shifting.
        /// </summary>
        OverrideCells,

        /// <summary>
        /// Overrides cells only on the first refresh.
        /// </summary>
        OverrideCellsForFirstTime,

        InsertEntireRows
    }
}
