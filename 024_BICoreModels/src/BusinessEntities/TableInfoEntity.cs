/*
 * Describes a table with a description, a schema and a server name, for use through ITableInfo.
 */
using BICoreModels.Interfaces;
using Dratalia.DBProviders.Abstractions;

namespace BICoreModels.BusinessEntities
{
    public class TableInfoEntity: ITableInfo
    {
        public string Description { get; set; }
        public string Schema { get; set; }
        public string Server { get; set; }
    }
}
