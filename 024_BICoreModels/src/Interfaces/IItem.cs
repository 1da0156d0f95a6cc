namespace BICoreModels.Interfaces
{
    /// <summary>
    /// One item of a select list.
    /// </summary>
    public interface IItem : IStatement
    {
    }
}
