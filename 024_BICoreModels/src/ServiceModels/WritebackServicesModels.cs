/*
 * Request and response pairs for three writeback calls: listing the tables of a data source,
 * reading one table's columns and relations, and writing an array of WritebackModel items. Each
 * request needs the login token, environment id and data-source id, and each response returns a
 * result flag, its payload and a trace event.
 */
using System.Collections.Generic;
using Dratalia.DBProviders.Abstractions;
using BICoreModels.Views;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    #region GetWritebackTables

    public class GetWritebackTablesRequest
    {
        /// <summary>
        /// Parameter order is token, environment, data source; all are strings, so a swap compiles
        /// but targets the wrong data source.
        /// </summary>
        public GetWritebackTablesRequest(string loginToken, string environmentId, string datasourceId)
        {
            LoginToken = loginToken;
            DatasourceId = datasourceId;
            EnvironmentId = environmentId;
        }

        public string EnvironmentId { get; set; }

        public string LoginToken { get; set; }

        public string DatasourceId { get; set; }
    }

    public class GetWritebackTablesResponse
    {
        public bool GetWritebackTablesResult { get; set; }
        /// <summary>
        /// Stays null unless the responder sets it.
        /// </summary>
        public IList<BISqlTableMetaData> Tables { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
    }

    #endregion

    #region GetWritebackTableColumns

    public class GetWritebackTableColumnsRequest
    {
        /// <summary>
        /// TableName comes last, after the same three ids as the table-list request.
        /// </summary>
        public GetWritebackTableColumnsRequest(string loginToken, string environmentId, string datasourceId, string tableName)
        {
            LoginToken = loginToken;
            DatasourceId = datasourceId;
            EnvironmentId = environmentId;
            TableName = tableName;
        }

        public string TableName { get; set; }

        public string EnvironmentId { get; set; }

        public string LoginToken { get; set; }

        public string DatasourceId { get; set; }
    }

    public class GetWritebackTableColumnsResponse
    {
        public bool GetWritebackTableColumnsResult { get; set; }
        public BISqlTableWithColumnsAndRelations TableColumnsAndRelations { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
    }
    #endregion

    #region WritebackData

    public class WritebackDataRequest
    {
        /// <summary>
        /// The model argument is assigned to Model without checks, so a null or empty array passes
        /// through.
        /// </summary>
        public WritebackDataRequest(string loginToken, string environmentId, string datasourceId, WritebackModel[] model)
        {
            LoginToken = loginToken;
            EnvironmentId = environmentId;
            DatasourceId = datasourceId;
            Model = model;
        }

        public string LoginToken { get; set; }

        public string EnvironmentId { get; set; }

        public string DatasourceId { get; set; }

        public WritebackModel[] Model { get; set; }

    }

    public class WritebackDataResponse
    {
        public bool WritebackDataResult { get; set; }
        /// <summary>
        /// Holds per-operation outcomes alongside the single WritebackDataResult flag.
        /// </summary>
        public IList<WritebackOperationResult> WritebackOperations { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
    }
    #endregion
}
