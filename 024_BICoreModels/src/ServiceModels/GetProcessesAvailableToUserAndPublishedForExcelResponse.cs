/*
 * Reply listing processes as an array of ExcelPublishView, with a success flag and a trace event.
 * The array is kept by reference, and null or empty values pass through unchanged. The empty
 * constructor leaves all three at their defaults.
 */
using BICoreModels.Interfaces;
using BICoreModels.Views;

namespace BICoreModels.ServiceModels
{
    public class GetProcessesAvailableToUserAndPublishedForExcelResponse
    {
        public GetProcessesAvailableToUserAndPublishedForExcelResponse()
        {
        }

        public GetProcessesAvailableToUserAndPublishedForExcelResponse(bool getProcessesAvailableToUserAndPublishedForExcelResult, ExcelPublishView[] processes, IDrataliaTraceEvent eventEntity)
        {
            GetProcessesAvailableToUserAndPublishedForExcelResult = getProcessesAvailableToUserAndPublishedForExcelResult;
            Processes = processes;
            EventEntity = eventEntity;
        }

        public System.Boolean GetProcessesAvailableToUserAndPublishedForExcelResult
        {
            get;
            set;
        }

        public ExcelPublishView[] Processes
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
