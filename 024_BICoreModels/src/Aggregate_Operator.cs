namespace BICoreModels
{
    /// <summary>
    /// The aggregate functions of a select item.
    /// </summary>
    public enum Aggregate_Operator
    {
    }
}
