using BICoreModels.Interfaces;
using BICoreModels.ViewModels;
using System;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// GetDataSourceDiskSpaceResponse
    /// </summary>
    public class GetDataSourceDiskSpaceResponse
    {
        /// <summary>
        /// GetDataSourceDiskSpaceResponse
        /// </summary>
        public GetDataSourceDiskSpaceResponse()
        {

        }

        /// <summary>
        /// GetDataSourceDiskSpaceResponse
        /// </summary>
        /// <param name="getDataSourceDiskSpaceResult"></param>
        /// <param name="space"></param>
        /// <param name="eventEntity"></param>
        public GetDataSourceDiskSpaceResponse(bool getDataSourceDiskSpaceResult, Decimal space, IDrataliaTraceEvent eventEntity)
        {
            // The values are stored as given, with no range check on the space figure.
            GetDataSourceDiskSpaceResult = getDataSourceDiskSpaceResult;
            Space = space;
            EventEntity = eventEntity;
        }


        /// <summary>
        /// GetDataSourceDiskSpaceResult
        /// </summary>
        public bool GetDataSourceDiskSpaceResult { get; set; }
        /// <summary>
        /// Space
        /// </summary>
        public Decimal Space { get; set; }
        /// <summary>
        /// EventEntity
        /// </summary>
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
