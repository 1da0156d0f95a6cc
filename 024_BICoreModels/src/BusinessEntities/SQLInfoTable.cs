/*
 * Describes a SQL table. The base class carries its server, database, schema, name, type,
 * description, alias, environment and data source as strings. SQLInfoTable adds the column list,
 * which starts null.
 */
using System.Collections.Generic;

using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class SQLInfoTableBase : ISQLInfoTableBase
    {
        public string TableServer { get; set; }

        public string TableDatabase { get; set; }

        public string TableSchema { get; set; }

        public string TableName { get; set; }

        public string TableType { get; set; }

        public string TableDescription { get; set; }

        public string TableAlias { get; set; }


        public string TableEnv { get; set; }

        public string TableDataSource { get; set; }
    }
    public class SQLInfoTable : SQLInfoTableBase, ISQLInfoTable
    {
        public IList<SQLInfoColumnEntity> Columns { get; set; }


    }
}
