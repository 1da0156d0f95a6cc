using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;
using System;
using System.Collections.Generic;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Request model for <see cref="IProcessDesignerService.GetBestOlapSlice(BICoreModels.Interfaces.ISessionContext, string, BICoreModels.BusinessEntities.ProcessEntity, List{BICoreModels.BusinessEntities.ProcessFieldTableMapping})"/>
    /// </summary>
    public class GetBestSliceRequest
    {
        /// <summary>
        /// Login token for this request.
        /// </summary>
        public string LoginToken { get; set; }

        /// <summary>
        /// Environment ID of the session.
        /// </summary>
        public string EnvironmentID { get; set; }

        /// <summary>
        /// Process for the best slice.
        /// </summary>
        public ProcessEntity Process { get; set; }

        /// <summary>
        /// Fields used in the view.
        /// </summary>
        public List<ProcessFieldTableMapping> UsedFields { get; set; }
    }

    /// <summary>
    /// Response model for <see cref="IProcessDesignerService.GetBestOlapSlice(BICoreModels.Interfaces.ISessionContext, string, BICoreModels.BusinessEntities.ProcessEntity, List{BICoreModels.BusinessEntities.ProcessFieldTableMapping})"/>
    /// </summary>
    public class GetBestSliceResponse
    {
        /// <summary>
        /// Result of <see cref="IProcessDesignerService.GetBestOlapSlice(BICoreModels.Interfaces.ISessionContext, string, BICoreModels.BusinessEntities.ProcessEntity, List{BICoreModels.BusinessEntities.ProcessFieldTableMapping})"/>.
        /// </summary>
        public bool GetBestSliceResult { get; set; }

        /// <summary>
        /// Best slice.
        /// </summary>
        public OlapCubeBestSliceView BestSlice { get; set; }
        /// <summary>
        /// This trace event is set separately from GetBestSliceResult and BestSlice, and it stays
        /// null unless assigned.
        /// </summary>
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
