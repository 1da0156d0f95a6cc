/*
 * Carries the result of a get-report call: a success flag, one ReportWrapper exposed as
 * ReportEntites, and a trace event. Each is a plain property over a field with no checks. The flag
 * does not null out the wrapper when it is false.
 */
using BICoreModels.Interfaces;
using ORMModels.DomainModels;

namespace ORMModels.ServiceModels
{
    public class GetReportResponse
    {
        bool _getReportResultField;

        /// <summary>
        /// This is a single ReportWrapper reference, exposed through the ReportEntites property.
        /// </summary>
        ReportWrapper  _reportEntitesField;

        BICoreModels.Interfaces.IDrataliaTraceEvent _eventEntityField;
         
        public GetReportResponse()
        {
        }

        /// <summary>
        /// The flag and the event go through their properties, while the wrapper is written
        /// directly to its field. The wrapper reference is kept as passed.
        /// </summary>
        public GetReportResponse(bool getReportResult
            , ReportWrapper reportEntites
            , BICoreModels.Interfaces.IDrataliaTraceEvent eventEntity)
        {
            this.GetReportResult = getReportResult;
            this._reportEntitesField = reportEntites;
            this.EventEntity = eventEntity;
             
        }
        
        public   bool GetReportResult
        {
            get
            {
                return this._getReportResultField;
            }
            set
            {
                this._getReportResultField = value;
            }
        }
       
        public   ReportWrapper ReportEntites
        {
            get
            {
                return this._reportEntitesField;
            }
            set
            {
                this._reportEntitesField = value;
            }
        }
       
        public  BICoreModels.Interfaces.IDrataliaTraceEvent EventEntity
        {
            get
            {
                return this._eventEntityField;
            }
            set
            {
                this._eventEntityField = value;
            }
        }
    }
}
