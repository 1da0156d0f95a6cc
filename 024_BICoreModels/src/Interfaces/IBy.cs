namespace BICoreModels.Interfaces
{
    /// <summary>
    /// A BY list inside a clause.
    /// </summary>
    public interface IBy : IStatement
    {
    }
}
