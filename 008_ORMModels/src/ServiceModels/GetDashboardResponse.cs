/*
 * Carries the result of a dashboard request. It holds a success flag, the Dashboard, a map of
 * BIProcess objects keyed by string, two arrays of ProcessParameterPageViewModel,
 * StoredProcedureEntityWithProcessID entries and a trace event. Each field backs one property with
 * a plain get and set, so the object holds whatever the producer put in. It applies no checks and
 * does not relate the arrays to the map.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;
using BICoreModels.ViewModels;
using ORMModels.DomainModels;
using System.Collections.Generic;

namespace ORMModels.ServiceModels
{
    public class GetDashboardResponse
    {
        bool _getDashboardResultField;
        Dashboard _dashboardField;
        Dictionary<string, BIProcess> _processesField;
        /// <summary>
        /// This is one of two arrays of the same type. The constructor fills it independently of
        /// the all-parameters array below, and neither is derived from the other.
        /// </summary>
        ProcessParameterPageViewModel[] _parametersPagesField;

        ProcessParameterPageViewModel[] _allProcessParametersField;
        /// <summary>
        /// These entries are set from the constructor's sixth argument and stored as the given
        /// array reference, not a copy.
        /// </summary>
        StoredProcedureEntityWithProcessID[] _storedProceduresField;
        BICoreModels.Interfaces.IDrataliaTraceEvent _eventEntityField;
         
        public GetDashboardResponse()
        {
        }

        /// <summary>
        /// Takes seven arguments in field order. Only the flag and the event go through their
        /// properties; the other five are written straight to fields. parametersPages and
        /// allProcessParameters share a type, so passing them in swapped order compiles without
        /// error.
        /// </summary>
        public GetDashboardResponse(bool getDashboardResult
            , Dashboard dashboard
            , Dictionary<string, BIProcess> processes
            , ProcessParameterPageViewModel[] parametersPages
            , ProcessParameterPageViewModel[] allProcessParameters
            ,StoredProcedureEntityWithProcessID[] storedProcedures
            ,IDrataliaTraceEvent eventEntity)
        {
            this.GetDashboardResult = getDashboardResult;
            this._dashboardField = dashboard;
            this._processesField = processes;
            this._parametersPagesField = parametersPages;
            this._allProcessParametersField = allProcessParameters;
            this._storedProceduresField = storedProcedures;
            this.EventEntity= eventEntity;
             
        }
        
        /// <summary>
        /// This flag is reported next to the payload. When it is false, the other properties are
        /// still whatever the constructor or setters were given.
        /// </summary>
        public   bool GetDashboardResult
        {
            get
            {
                return this._getDashboardResultField;
            }
            set
            {
                this._getDashboardResultField = value;
            }
        }
       
        public   Dashboard Dashboard
        {
            get
            {
                return this._dashboardField;
            }
            set
            {
                this._dashboardField = value;
            }
        }
        
        public  Dictionary<string, BIProcess> Processes
        {
            get
            {
                return this._processesField;
            }
            set
            {
                this._processesField = value;
            }
        }
        public   ProcessParameterPageViewModel[] ParametersPages
        {
            get
            {
                return this._parametersPagesField;
            }
            set
            {
                this._parametersPagesField = value;
            }
        }
        
        public   ProcessParameterPageViewModel[] AllProcessParameters
        {
            get
            {
                return this._allProcessParametersField;
            }
            set
            {
                this._allProcessParametersField = value;
            }
        }
        
        public  StoredProcedureEntityWithProcessID[] StoredProcedures
        {
            get
            {
                return this._storedProceduresField;
            }
            set
            {
                this._storedProceduresField = value;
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
