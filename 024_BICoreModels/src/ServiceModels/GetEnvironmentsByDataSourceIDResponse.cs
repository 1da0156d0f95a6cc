/*
 * Returns the environments found for a data source as an array, plus a success flag and a trace
 * event.
 */
using BICoreModels.ViewModels;
using BICoreModels.Interfaces;
using BICoreModels.BusinessEntities;

namespace BICoreModels.ServiceModels
{
    public class GetEnvironmentsByDataSourceIDResponse
    {
        public GetEnvironmentsByDataSourceIDResponse()
        {

        }

        /// <summary>
        /// Copies the flag, the environment array and the event into their properties; the array is
        /// shared with the caller, and nothing checks that it is non-null when the flag is true.
        /// </summary>
        public GetEnvironmentsByDataSourceIDResponse(
            bool getEnvironmentsByDataSourceIDResult,
            EnvironmentEntity[] environments,
            IDrataliaTraceEvent eventEntity
            )
        {
            GetEnvironmentsByDataSourceIDResult = getEnvironmentsByDataSourceIDResult;
            Environments = environments;
            EventEntity = eventEntity;
        }

        public bool GetEnvironmentsByDataSourceIDResult { get; set; }
        public EnvironmentEntity[] Environments { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
