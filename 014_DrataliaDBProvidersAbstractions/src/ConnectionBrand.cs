/*
 * Lists the kinds of data source a connection can target, each with a Description attribute that
 * supplies its display text. It also defines a separate set of group categories. No member has an
 * explicit value, so each one takes its position in declaration order: Unsupported is 0, OleDb 1,
 * Odbc 2, System_Data_SqlClient 3, and so on. The regions only group the source text and have no
 * effect on numbering.
 */
using Dratalia.DBProviders.Abstractions;
using System.ComponentModel;

namespace Dratalia.DBProviders.Abstractions
{
    /// <summary>
    /// Categories for grouping brands. Nothing in this enum ties a group to any ConnectionBrand
    /// member.
    /// </summary>
    public enum ConnectionBrandGroupType
    {
        CRM,
        Cloud,
        Accounting,
        ERP,
        Document,
        Database,
        Drivers
    }
    /// <summary>
    /// Adding a member anywhere but the end renumbers every member after it. That changes the
    /// meaning of any brand already stored or passed as an integer.
    /// </summary>
    public enum ConnectionBrand
    {
        /// <summary>
        /// As the first member this is 0, so default(ConnectionBrand) and any unset field read as
        /// Unsupported.
        /// </summary>
        [Description("Unsupported")]
        Unsupported,

        #region Database

        [Description("Ole Db")]
        OleDb,

        [Description("Odbc")]
        Odbc,

        /// <summary>
        /// This member has the same name as ProviderConnectionType.System_Data_SqlClient but a
        /// different value: 3 here and 1 there.
        /// </summary>
        [Description("Sql Server")]
        System_Data_SqlClient,

        [Description("Oracle")]
        Oracle,

        [Description("Pervasive SQL")]
        Pervasive,

        [Description("SQL Azure")]
        Azure,

        [Description("SQL RDS")]
        RDS,

        [Description("DB2 iSeries")]
        DB2_iSeries,

        [Description("Snowflake")]
        Snowflake,

        [Description("MySQL")]
        MySQL,

        #endregion

        #region Document

        /// <summary>
        /// This region is Document, but its members run on through Shopify. Their values continue
        /// the sequence after MySQL.
        /// </summary>
        [Description("Salesforce")]
        Salesforce,

        [Description("Microsoft Excel")]
        Excel,

        [Description("PostgresSQL")]
        PostgresSQL,

        /// <summary>
        /// The X3 member further down is a separate value with its own Description, so the REST and
        /// SQL Server forms of Sage X3 stay distinct.
        /// </summary>
        [Description("Sage X3 REST")]
        REST_X3,

        [Description("Rest")]
        REST,

        [Description("Microsoft Access")]
        Access,

        [Description("CSV/TSV")]
        CSV,

        [Description("Acumatica ERP")]
        Acumatica,

        [Description("OData")]
        OData,

        [Description("Google Analytics")]
        GoogleAnalytics,

        [Description("Google Sheets")]
        GoogleSheets,

        [Description("QuickBooks")]
        QuickBooks,

        [Description("Sage Intacct")]
        SageIntacct,

        [Description("Custom API")]
        CustomAPI,

        [Description("QuickBooksOnline")]
        QuickBooksOnline,

        [Description("Sage 50 UK")]
        Sage50UK,

        [Description("LDAP")]
        LDAP,

        [Description("ActiveDirectory")]
        ActiveDirectory,

        [Description("HubSpot")]
        HubSpot,

        [Description("SAPHANA")]
        SAPHANA,

        [Description("NetSuite")]
        NetSuite,

        [Description("AzureDevOps")]
        AzureDevOps,

        [Description("D365BusinessCentral")]
        D365BusinessCentral,

        [Description("GraphQL")]
        GraphQL,

        [Description("MongoDB")]
        MongoDB,

        [Description("Shopify")]
        Shopify,

        #endregion

        #region Resource

        [Description("Odoo")]
        Odoo,

        #endregion

        #region X3

        [Description("Sage X3 Sql Server")]
        X3,

        #endregion

        #region Drivers

        #region Odbc

        /// <summary>
        /// From here to the end, each member pairs an access technology, Odbc or OleDb, with a
        /// specific target. These members are distinct from the generic OleDb and Odbc members near
        /// the top.
        /// </summary>
        [Description("Odbc Access")]
        Odbc_AccessConnection,

        [Description("Odbc Cloudera")]
        Odbc_ClouderaConnection,

        [Description("Odbc Csv DSN")]
        Odbc_CSV_DSNConnection,

        [Description("Odbc Excel DSN")]
        Odbc_Excel_DSNConnection,

        [Description("Odbc Excel")]
        Odbc_ExcelConnection,

        [Description("Odbc ISeries")]
        Odbc_ISeriesConnection,

        [Description("Odbc MySQL")]
        Odbc_MySQLConnection,

        [Description("Odbc Pervasive")]
        Odbc_PervasiveConnection,

        [Description("Odbc PostGreSql")]
        Odbc_PostgreSQLConnection,

        [Description("Odbc Sql Server")]
        Odbc_SQLServerConnection,

        #endregion

        #region OleDb

        [Description("OleDd Access")]
        OleDb_AccessConnection,

        [Description("OleDb CSV")]
        OleDb_CSVConnection,

        [Description("OleDb Excel")]
        OleDb_ExcelConnection,

        [Description("Odbc ISeries")]
        OleDb_ISeriesConnection,

        [Description("Odbc Sql Server")]
        OleDb_SQLServerConnection,

        #endregion

        #endregion

    }
}
