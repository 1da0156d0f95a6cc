namespace BICoreModels.Interfaces
{
    /// <summary>
    /// The WHERE clause of a SELECT.
    /// </summary>
    public interface IWHERE : IStatement
    {
    }
}
