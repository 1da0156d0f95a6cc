namespace BICoreModels.Interfaces
{
    /// <summary>
    /// The statements a database creation script was interpreted into.
    /// </summary>
    public interface IScriptsDatabaseResultInterpreted
    {
    }
}
