/*
 * Identifies the .NET data provider behind a connection. Every member except Unsupported has a
 * Description holding a dotted provider name. The member name is that text with dots replaced by
 * underscores, for example "Oracle.ManagedDataAccess.Client" becomes
 * Oracle_ManagedDataAccess_Client. Values are implicit, so each member takes its position in
 * declaration order.
 */
using System.ComponentModel;

namespace Dratalia.DBProviders.Abstractions
{
    public enum ProviderConnectionType
    {
        /// <summary>
        /// Unsupported has no Description, so an attribute lookup finds nothing for it. As the
        /// first member it is 0, so it is the default of an unset value.
        /// </summary>
        Unsupported,

        /// <summary>
        /// This is 1, System_Data_OleDb is 2 and System_Data_Odbc is 3. ConnectionBrand numbers
        /// System_Data_SqlClient as 3, so casting an integer from one enum to the other does not
        /// carry over the meaning.
        /// </summary>
        [Description(@"System.Data.SqlClient")]
        System_Data_SqlClient,

        [Description(@"System.Data.OleDb")]
        System_Data_OleDb,

        [Description(@"System.Data.Odbc")]
        System_Data_Odbc,

        [Description(@"Oracle.DataAccess.Client")]
        Oracle_DataAccess_Client,

        [Description(@"Oracle.ManagedDataAccess.Client")]
        Oracle_ManagedDataAccess_Client,

        [Description(@"IBM.Data.DB2.iSeries")]
        IBM_Data_DB2_iSeries,

        [Description(@"System.Data.CData.MySQL")]
        System_Data_CData_MySQL,

        [Description(@"Pervasive.Data.SqlClient")]
        Pervasive_Data_SqlClient,

        [Description(@"System.Data.CData.Excel")]
        System_Data_CData_Excel,

        [Description(@"System.Data.CData.Access")]
        System_Data_CData_Access,

        [Description(@"System.Data.CData.PostgreSQL")]
        System_Data_CData_PostgreSQL,

        [Description(@"System.Data.CData.SharePoint")]
        System_Data_CData_SharePoint,

        [Description(@"System.Data.CData.REST")]
        System_Data_CData_REST,

        [Description(@"Teradata.Client.Provider")]
        Teradata_Client_Provider,

        [Description(@"System.Data.CData.CSV")]
        System_Data_CData_CSV,

        [Description(@"System.Data.CData.OData")]
        System_Data_CData_OData,

        [Description(@"System.Data.CData.Salesforce")]
        System_Data_CData_Salesforce,

        [Description(@"System.Data.CData.GoogleAnalytics")]
        System_Data_CData_GoogleAnalytics,

        [Description(@"System.Data.CData.GoogleSheets")]
        System_Data_CData_GoogleSheets,

        [Description(@"System.Data.CData.QuickBooks")]
        System_Data_CData_QuickBooks,

        [Description(@"System.Data.CData.SageIntacct")]
        System_Data_CData_SageIntacct,

        [Description(@"System.Data.CData.Odoo")]
        System_Data_CData_Odoo,

        /// <summary>
        /// System_Data_CData_APIs and the next member, System_Data_CData_API, differ by one letter.
        /// They are separate values, each with its own Description.
        /// </summary>
        [Description(@"System.Data.CData.APIs")]
        System_Data_CData_APIs,

        [Description(@"System.Data.CData.API")]
        System_Data_CData_API,

        [Description(@"System.Data.CData.QuickBooksOnline")]
        System_Data_CData_QuickBooksOnline,

        [Description(@"System.Data.CData.Sage50UK")]
        System_Data_CData_Sage50UK,

        [Description(@"System.Data.CData.LDAP")]
        System_Data_CData_LDAP,

        [Description(@"System.Data.CData.ActiveDirectory")]
        System_Data_CData_ActiveDirectory,

        [Description(@"System.Data.CData.HubSpot")]
        System_Data_CData_HubSpot,

        [Description(@"System.Data.CData.SAPHANA")]
        System_Data_CData_SAPHANA,

        [Description(@"System.Data.CData.NetSuite")]
        System_Data_CData_NetSuite,

        [Description(@"System.Data.CData.AzureDevOps")]
        System_Data_CData_AzureDevOps,

        [Description(@"System.Data.CData.D365BusinessCentral")]
        System_Data_CData_D365BusinessCentral,

        [Description(@"System.Data.CData.GraphQL")]
        System_Data_CData_GraphQL,
        [Description(@"System.Data.CData.MongoDB")]
        System_Data_CData_MongoDB,

        [Description(@"System.Data.CData.Shopify")]
        System_Data_CData_Shopify,

        /// <summary>
        /// Snowflake_Data_Client sits among the CData members but has no CData prefix.
        /// </summary>
        [Description(@"Snowflake.Data.Client")]
        Snowflake_Data_Client,
        /// <summary>
        /// Acumatica is the last member. Appending new members after it leaves every existing value
        /// unchanged, while inserting one earlier shifts all the values that follow.
        /// </summary>
        [Description(@"System.Data.CData.Acumatica")]
        System_Data_CData_Acumatica
    }
}
