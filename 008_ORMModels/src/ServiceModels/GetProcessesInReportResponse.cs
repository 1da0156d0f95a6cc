/*
 * Carries the result of the processes-in-report call: a success flag, a map of BIProcess objects
 * keyed by string, and a trace event. The flag is an auto-property while the other two use
 * explicit backing fields. All three are plain storage with no checks.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;
using ORMModels.DomainModels;
using System.Collections.Generic;

namespace ORMModels.ServiceModels
{
    public class GetProcessesInReportResponse
    {
                      
        Dictionary<string, BIProcess> _processes;
        BICoreModels.Interfaces.IDrataliaTraceEvent _eventEntityField;

        /// <summary>
        /// The constructor writes this auto-property first. It is not tied to whether Processes is
        /// null or empty.
        /// </summary>
        public bool GetProcessesInReportResponseResult { get; set;}


        public GetProcessesInReportResponse()
        {
        }

        /// <summary>
        /// The flag and the event are set through their properties, and the processes map goes
        /// straight into its field. The map reference is kept, not copied.
        /// </summary>
        public GetProcessesInReportResponse(bool getProcessesInReportResponseResult
            , Dictionary<string, BIProcess> processes
            , BICoreModels.Interfaces.IDrataliaTraceEvent eventEntity)
        
        {
            this.GetProcessesInReportResponseResult = getProcessesInReportResponseResult;
            this._processes = processes;
               this.EventEntity = eventEntity;
        }
        
         

        
        public   Dictionary<string, BIProcess> Processes
        {
            get
            {
                return this._processes;
            }
            set
            {
                this._processes = value;
            }
        }
      
        public BICoreModels.Interfaces.IDrataliaTraceEvent EventEntity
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
