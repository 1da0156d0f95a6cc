namespace BICoreModels
{
    /// <summary>
    /// The kind of a column in a database creation script.
    /// </summary>
    public enum ColumnType
    {
    }
}
