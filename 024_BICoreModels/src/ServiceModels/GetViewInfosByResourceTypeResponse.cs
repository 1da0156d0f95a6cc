/*
 * Pairs a success flag with one ViewEntity and a trace event. The constructor stores whatever it
 * is given and does not tie the flag to the entity, so ProcessViewEntity can be null even when
 * GetViewInfosByResourceTypeResult is true.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class GetViewInfosByResourceTypeResponse
    {
        public GetViewInfosByResourceTypeResponse()
        {

        }

        public GetViewInfosByResourceTypeResponse(bool getViewInfosByResourceTypeResult, ViewEntity processViewEntity, IDrataliaTraceEvent eventEntity)
        {
            GetViewInfosByResourceTypeResult = getViewInfosByResourceTypeResult;
            ProcessViewEntity = processViewEntity;
            EventEntity = eventEntity;
        }

        public bool GetViewInfosByResourceTypeResult { get; set; }

        public ViewEntity ProcessViewEntity { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }

    }
}
