/*
 * Declares the contract of a disposable data-access service built on ADO.NET DbConnection and
 * DbCommand types, with parameters typed by Oracle's OracleDbType. An implementer carries session
 * identifiers and manager references, builds connection strings, and creates connections, commands
 * and parameters. It runs statements synchronously or asynchronously, several of them with
 * optional alias handling. It also exposes schema lookups that return SQLInfoColumnEntity lists
 * and info tables. It offers Initialize, Open and Close, plus asynchronous OAuth, registry and
 * validation steps.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;
using Oracle.DataAccess.Client;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Threading;
using System.Threading.Tasks;

namespace Dratalia.Interfaces
{    public interface IDataService : IDisposable
    {
        string LoginToken { get; set; }

        string ProcessId { get; set; }

        string EnvironmentId { get; set; }

        IServiceManager ServiceManager { get; set; }

        IVariableManager VariableManager { get; set; }

        bool SQL2000Version { get; }

        /// <summary>
        /// omitPassword defaults to false, so a call with no argument asks for the full string
        /// including the password.
        /// </summary>
        string BuildConnectionString(bool omitPassword = false);

        string BuildOleDbConnectionString();

        /// <summary>
        /// withAlias defaults to true, so a caller passing only the query and connection gets the
        /// alias form.
        /// </summary>
        Task<string> GetResolvedSQLQueryAsync(string query, DbConnection connection, bool withAlias = true, CancellationToken cancellationToken = default);

        string ConnectionStringNoCredentials { get; }

        string ConnectionStringWithoutPassword { get; }

        void AddInParameter(IDbCommand command, string name, OracleDbType dbType, object value);

        DbConnection CreateConnection();

        IDbDataParameter CreateParameter(string name);

        int ExecuteNonQuery(IDbCommand command);

        Task<int> ExecuteNonQueryAsync(DbCommand command, CancellationToken cancellationToken = default);

        object GetGlobalVariablesWithToken(string stringValue);

        /// <summary>
        /// Values are passed positionally through params, so the call also compiles with none at
        /// all.
        /// </summary>
        int ExecuteNonQuery(CommandType commandType, string commandText, params object[] parameterValues);

        int ExecuteNonQuery(IDbCommand command, params object[] parameterValues);

        int ExecuteNonQueryCmdBatch(IDbCommand command, bool withAlias = true);

        int ExecuteNonQueryWithoutProcessCommand(IDbCommand command);

        /// <summary>
        /// Takes an array of value arrays rather than a single flat list, unlike the params
        /// overloads above.
        /// </summary>
        int ExecuteNonQueryBatch(IDbCommand command, params object[][] parameterValues);

        int ExecuteInsertValues(CommandType commandType, string commandText);

        int ExecuteNonQuery(IDbCommand command, bool withAlias);

        int ExecuteNonQueryWithLibraryAlias(IDbCommand command, string libraryAlias = "@LIB_");

        IDataReader ExecuteReader(IDbCommand command);


        Task<DbDataReader> ExecuteReaderAsync(DbCommand command, CancellationToken cancellationToken = default);

        Task<DbDataReader> ExecuteReaderAsync(DbCommand command, bool withAlias, CancellationToken cancellationtoken = default);

        IDataReader ExecuteReader(CommandType commandType, string commandText, params object[] parameterValues);

        /// <summary>
        /// The token sits before parameterValues because C# requires a params array to be the last
        /// parameter.
        /// </summary>
        Task<DbDataReader> ExecuteReaderAsync(
          CommandType commandType,
          string commandText,
          int timeout,
          CancellationToken cancellationToken,
          params object[] parameterValues);


        IDataReader ExecuteReader(CommandType commandType, string commandText);

        object ExecuteScalar(IDbCommand command);

        Task<DbCommand> GetSqlStringCommandAsync(string query, CancellationToken cancellationToken = default);

        bool PrepareCommand(IDbCommand command, IDbConnection connection);

        DbCommand GetCommand();

        DbCommand GetCommand(CommandType commandType, string commandText);

        string GetDateNow();

        DbCommand GetDbCommand(string statement, params object[] parms);

        DbCommand GetDbCommand(string statement, object parameters);

        DbConnection DbConnection { get; }

        /// <summary>
        /// resetCache defaults to false; passing true asks the implementer to bypass any cached
        /// metadata.
        /// </summary>
        DataTable GetDBMetaData(DbConnection oleDbConn, bool resetCache = false);

        List<SQLInfoColumnEntity> GetSQLInfo(DataTable schemaTable);

        List<SQLInfoColumnEntity> GetSQLInfo(DataTable schemaTable, string statement);

        List<SQLInfoColumnEntity> GetSQLInfo(
          string statementSelectlist,
          Dictionary<string, string> mappingAliasTableDictionary,
          DataTable requestSchemaTable);

        ISQLInfoTable GetSQLInfoTable(string tableName);

        IList<ISQLInfoTableBase> SqlGetInfoTables(string envDescription);

        void SetParseonly(bool val);

        void Initialize(IDataSource dataSource);

        void Open();

        void Close();

        Task<string> InitiateOAuthAsync(string state, CancellationToken cancellationToken);

        Task CompleteRegistryAsync(CancellationToken cancellationToken);

        Task ValidateAsync(CancellationToken cancellationToken = default);

        /// <summary>
        /// Read-only here, so callers can test the flag but cannot set it through this interface.
        /// </summary>
        bool TobeValidated { get; }
    }
}
