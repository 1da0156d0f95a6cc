/*
 * Helpers on data sources: one pulls the schema out of a dotted name, and one tells whether a data
 * source type supports parameters.
 */
using System;
using BICoreModels.Interfaces;

namespace BICoreModels
{
    public static class DatasourceExtensions
    {
        /// <summary>
        /// Only a name with exactly one dot is split: "sales.dbo" returns "dbo", while "dbo" and
        /// "a.b.c" come back unchanged, and null or empty yields string.Empty. Calling it on a null
        /// datasource throws a NullReferenceException when the property is read.
        /// </summary>
        public static string ExtractSchema(this IDataSource datasource)
        {
            if ( string.IsNullOrEmpty( datasource.DatabaseSchemaName ) )
                return string.Empty;
            var split = datasource.DatabaseSchemaName.Split( '.' );
            if ( split.Length != 2 )
                return datasource.DatabaseSchemaName;
            return split[1];
        }

        /// <summary>
        /// Parametrization is supported on SQLSERVER and ODOO datasources.
        /// </summary>
        /// <param name="dataSourceType"></param>
        /// <returns></returns>
        public static bool SupportsParametrization(this DataSourceType dataSourceType)
        {
            return dataSourceType == DataSourceType.SQLSERVER || dataSourceType == DataSourceType.ODOO;
        }
    }

    
}
