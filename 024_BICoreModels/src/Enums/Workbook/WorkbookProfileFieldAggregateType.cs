namespace BICoreModels.Enums.Workbook
{
    /// <summary>
    /// Enum type of this is basically the subtotal type of the field.
    /// </summary>
    public enum WorkbookProfileFieldAggregateType
    {
        /// <summary>
        /// None means no subtotal; it is the default value.
        /// </summary>
        None,
        Sum,
        SumReversal,
        SumDebit,
        SumCredit,
        Average,
        Min,
        Max,
        Count,
        CountDistinct,
        PercentageOfTotal
    }
}
