namespace BICoreModels.Enums.Workbook
{
    /// <summary>
    /// Differentiate the settings parameter to use to the settings control property depends to the table type
    /// </summary>
    public enum WorkbookControlType
    {
        /// <summary>
        /// Selects which settings apply to a control, by table type.
        /// </summary>
        Table,
        Chart,
        Pivot
    }
}
