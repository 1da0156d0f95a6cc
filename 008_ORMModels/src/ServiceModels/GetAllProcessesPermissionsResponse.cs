/*
 * Carries the result of the all-processes-permissions call: a success flag, a map from string keys
 * to lists of ProcessPermissions, and a trace event. Each field backs one property with a plain
 * get and set. Nothing checks for null, so a caller must be ready for a missing map or event. The
 * flag does not clear or guard the payload.
 */
using BICoreModels.Interfaces;
using ORMModels.DomainModels;
using System;
using System.Collections.Generic;

namespace ORMModels.ServiceModels
{
    public class GetAllProcessesPermissionsResponse
    {
        bool _getAllProcessesPermissionsResultField;
        /// <summary>
        /// Each string key maps to a whole list of ProcessPermissions. The code that fills the map
        /// decides what the key identifies.
        /// </summary>
        Dictionary<String, List<ProcessPermissions>> _permissionsField;
        BICoreModels.Interfaces.IDrataliaTraceEvent _eventEntityField; 
        public GetAllProcessesPermissionsResponse()
        {
        }

        /// <summary>
        /// The flag and the event go through their properties, but the map is written straight to
        /// its field. With the current plain setters the two routes give the same result. A setter
        /// that gains logic would not run for the map.
        /// </summary>
        public GetAllProcessesPermissionsResponse(bool getAllProcessesPermissionsResult
            , Dictionary<String, List<ProcessPermissions>> permissions
            , BICoreModels.Interfaces.IDrataliaTraceEvent eventEntity)
        {
            this.GetAllProcessesPermissionsResult = getAllProcessesPermissionsResult;
            this._permissionsField = permissions;
            this.EventEntity = eventEntity;
             
        }
        
        public   bool GetAllProcessesPermissionsResult
        {
            get
            {
                return this._getAllProcessesPermissionsResultField;
            }
            set
            {
                this._getAllProcessesPermissionsResultField = value;
            }
        }
         
        public Dictionary<String, List<ProcessPermissions>> Permissions
        {
            get
            {
                return this._permissionsField;
            }
            set
            {
                this._permissionsField = value;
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
