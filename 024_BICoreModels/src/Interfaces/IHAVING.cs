namespace BICoreModels.Interfaces
{
    /// <summary>
    /// The HAVING clause of a SELECT.
    /// </summary>
    public interface IHAVING : IStatement
    {
    }
}
