/*
 * Reply carrying an array of ReportingTreeNodeViewModel from the ViewModels namespace, with a
 * success flag and a trace event. The array is stored by reference, so its order and contents are
 * whatever the constructor's caller supplied.
 */
using BICoreModels.Interfaces;
using BICoreModels.ViewModels;

namespace BICoreModels.ServiceModels
{
    public class GetReportingTreeNodesResponse
    {
        public GetReportingTreeNodesResponse()
        {
        }

        public GetReportingTreeNodesResponse(bool getReportingTreeNodesResult, ReportingTreeNodeViewModel[] reportingTreeNodes, IDrataliaTraceEvent eventEntity)
        {
            GetReportingTreeNodesResult = getReportingTreeNodesResult;
            ReportingTreeNodes = reportingTreeNodes;
            EventEntity = eventEntity;
        }

        public System.Boolean GetReportingTreeNodesResult
        {
            get;
            set;
        }

        public ReportingTreeNodeViewModel[] ReportingTreeNodes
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
