namespace BICoreModels.Interfaces
{
    /// <summary>
    /// The INTO clause of a SELECT.
    /// </summary>
    public interface IINTO : IStatement
    {
    }
}
