/*
 * Sends a process view to be checked without loading rows. The request adds a SqlGenerationType
 * choice to the usual token, environment, data source, process and view. The response carries only
 * a success flag and a trace event, so it returns no rows or metadata. Callers learn the outcome
 * from the flag and any detail in the trace event.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class LoadBlocksForViewValidateOnlyRequest
    {
        public LoadBlocksForViewValidateOnlyRequest()
        {
        }

        /// <summary>
        /// Stores all six arguments. SqlGenerationType is a value type and so has a default even
        /// from the parameterless constructor.
        /// </summary>
        public LoadBlocksForViewValidateOnlyRequest(string loginToken, string envID, string dsid, BIProcess process, ViewEntity processView, SqlGenerationType sqlGenerationType)
        {
            LoginToken = loginToken;
            EnvID = envID;
            Dsid = dsid;
            Process = process;
            ProcessView = processView;
            SqlGenerationType = sqlGenerationType;
        }

        public string LoginToken { get; set; }
        public string EnvID { get; set; }
        public string Dsid { get; set; }
        public BIProcess Process { get; set; }
        public ViewEntity ProcessView { get; set; }
        public SqlGenerationType SqlGenerationType { get; set; }
    }

    public class LoadBlocksForViewValidateOnlyResponse
    {
        public LoadBlocksForViewValidateOnlyResponse()
        {
        }

        /// <summary>
        /// Only the flag and the trace event are set; no data is returned.
        /// </summary>
        public LoadBlocksForViewValidateOnlyResponse(bool loadBlocksForViewValidateOnlyResult,
            IDrataliaTraceEvent eventEntity)
        {
            LoadBlocksForViewValidateOnlyResult = loadBlocksForViewValidateOnlyResult;
            EventEntity = eventEntity;
        }

        public bool LoadBlocksForViewValidateOnlyResult { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
