/*
 * Prepares data entry on a view. It carries the login token, environment id, the ViewEntity, a
 * count of edited rows and the names of changed columns. The constructor does no range check, so
 * TotalEditedRow can be zero or negative.
 */
using BICoreModels.BusinessEntities;

namespace BICoreModels.ServiceModels
{
    public class InitializeForDataEntryRequest
    {
        public InitializeForDataEntryRequest() { }
        public InitializeForDataEntryRequest(string loginToken, string envId, ViewEntity viewEntity, int totalEditedRow, string[] changedColumn)
        {
            LoginToken = loginToken;
            EnvId = envId;
            ViewEntity = viewEntity;
            TotalEditedRow = totalEditedRow;
            ChangedColumn = changedColumn;
        }

        public string LoginToken { get; set; }

        public string EnvId { get; set; }

        public ViewEntity ViewEntity { get; set; }

        public int TotalEditedRow { get; set; }

        public string[] ChangedColumn { get; set; }
    }
}
