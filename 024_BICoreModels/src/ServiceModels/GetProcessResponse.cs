/*
 * Reply combining a success flag, a BIProcess, a DataSourceType and a trace event. The
 * constructor's dataSourceType argument goes into DSType, the one property whose name does not
 * follow its parameter. Every member is stored as passed.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class GetProcessResponse
    {
        public GetProcessResponse()
        {
        }

        public GetProcessResponse(bool getProcessResult, BIProcess process, DataSourceType dataSourceType, IDrataliaTraceEvent eventEntity)
        {
            GetProcessResult = getProcessResult;
            Process = process;
            DSType = dataSourceType;
            EventEntity = eventEntity;
        }

        public System.Boolean GetProcessResult
        {
            get;
            set;
        }

        public BIProcess Process
        {
            get;
            set;
        }

        public DataSourceType DSType
        {
            get;
            set;
        }

        public IDrataliaTraceEvent EventEntity
        {
            get;
            set;
        }
    }
}
