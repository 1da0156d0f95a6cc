namespace BICoreModels.Interfaces
{
    /// <summary>
    /// A table as the database catalog describes it.
    /// </summary>
    public interface ISQLInfoTableBase
    {
    }
}
