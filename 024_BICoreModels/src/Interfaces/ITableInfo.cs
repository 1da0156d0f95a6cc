/*
 * Holds a table's description, schema and server name.
 */
namespace BICoreModels.Interfaces
{
    public interface ITableInfo
    {
        string Description { get; set; }

        string Schema { get; set; }

        string Server { get; set; }
    }
}
