/*
 * Requests a table's data from a data source, sending a login token, an environment id, a data
 * source id and a table name. All four are strings stored positionally in that order, with no
 * check for null or empty values.
 */
namespace BICoreModels.ServiceModels
{
    public class GetTableDataForOlapDataSourceRequest
    {
        public GetTableDataForOlapDataSourceRequest()
        {
        }

        public GetTableDataForOlapDataSourceRequest(string loginToken, string envID, string dataSourceID, string tableName)
        {
            LoginToken = loginToken;
            EnvID = envID;
            DataSourceID = dataSourceID;
            TableName = tableName;
        }

        public System.String LoginToken
        {
            get;
            set;
        }

        public System.String EnvID
        {
            get;
            set;
        }

        public System.String DataSourceID
        {
            get;
            set;
        }

        public System.String TableName
        {
            get;
            set;
        }
    }
}
