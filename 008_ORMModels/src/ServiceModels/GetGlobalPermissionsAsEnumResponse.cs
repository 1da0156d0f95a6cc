/*
 * Carries the result of the global-permissions call: a success flag, an array of
 * GeneralPermissions values and a trace event. All three are plain properties over fields, with no
 * null checks and no link between the flag and the array.
 */
using BICoreModels.Interfaces;
using ORMModels.DomainModels;

namespace ORMModels.ServiceModels
{
    public class GetGlobalPermissionsAsEnumResponse
    {
        bool _getGlobalPermissionsAsEnumResultField;
        /// <summary>
        /// The array holds GeneralPermissions enum values. An empty array and a null reference are
        /// both possible, and this class treats neither specially.
        /// </summary>
        GeneralPermissions[] _permissionsField;
        BICoreModels.Interfaces.IDrataliaTraceEvent _eventEntityField;
         
        public GetGlobalPermissionsAsEnumResponse()
        {
        }

        /// <summary>
        /// The flag and the event go through their properties, while the permissions array is
        /// written directly to its field. The array reference is kept as passed.
        /// </summary>
        public GetGlobalPermissionsAsEnumResponse(bool getGlobalPermissionsAsEnumResult
            , GeneralPermissions[] permissions
            , BICoreModels.Interfaces.IDrataliaTraceEvent eventEntity)
        {
            this.GetGlobalPermissionsAsEnumResult = getGlobalPermissionsAsEnumResult;
            this._permissionsField = permissions;
            this.EventEntity = eventEntity;
             
        }
        
        public   bool GetGlobalPermissionsAsEnumResult
        {
            get
            {
                return this._getGlobalPermissionsAsEnumResultField;
            }
            set
            {
                this._getGlobalPermissionsAsEnumResultField = value;
            }
        }
        
        public   GeneralPermissions[] Permissions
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
