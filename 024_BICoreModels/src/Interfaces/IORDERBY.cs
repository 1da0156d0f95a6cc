namespace BICoreModels.Interfaces
{
    /// <summary>
    /// The ORDER BY clause of a SELECT.
    /// </summary>
    public interface IORDERBY : IStatement
    {
    }
}
