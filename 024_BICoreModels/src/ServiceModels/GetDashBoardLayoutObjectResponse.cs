/*
 * Bundles everything returned for one dashboard layout: a success flag, the layout entity,
 * parameter filter values, dynamic label filter values, a string array of involved processes, the
 * involved views and the trace event.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;
using BICoreModels.ViewModels;

namespace BICoreModels.ServiceModels
{
    public class GetDashBoardLayoutObjectResponse
    {
        public GetDashBoardLayoutObjectResponse()
        {

        }

        /// <summary>
        /// Takes seven arguments in the same order as the properties below; each is stored as
        /// given, and the arrays are shared with the caller rather than copied.
        /// </summary>
        public GetDashBoardLayoutObjectResponse(bool getDashBoardLayoutObjectResult,
            DashLayoutEntity dashLayoutEntity,
            ParamFilterValuesEntity[] paramFilterValues,
            DynLabelFilterValueEntity[] dynFilterValues,
            string[] involvedProcesses,
            ViewViewModel[] involvedViews,
            IDrataliaTraceEvent eventEntity)
        {
            GetDashBoardLayoutObjectResult = getDashBoardLayoutObjectResult;
            DashLayoutEntity = dashLayoutEntity;
            ParamFilterValues = paramFilterValues;
            DynFilterValues = dynFilterValues;
            InvolvedProcesses = involvedProcesses;
            InvolvedViews = involvedViews;
            EventEntity = eventEntity;
        }

        /// <summary>
        /// A parameterless instance has this flag false and every other member null, so readers
        /// should null-check before indexing any of the arrays.
        /// </summary>
        public bool GetDashBoardLayoutObjectResult { get; set; }
        public DashLayoutEntity DashLayoutEntity { get; set; }
        public ParamFilterValuesEntity[] ParamFilterValues { get; set; }
        public DynLabelFilterValueEntity[] DynFilterValues { get; set; }
        public string[] InvolvedProcesses { get; set; }
        public ViewViewModel[] InvolvedViews { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
