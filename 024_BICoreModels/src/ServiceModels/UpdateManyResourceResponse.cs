/*
 * Returns the updated resources as an object array, along with a result flag and the trace event.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class UpdateManyResourceResponse
    {
        #region Constructors (2)

        public UpdateManyResourceResponse()
        {
        }

        /// <summary>
        /// The parameter order is flag, array, event, which differs from the property declaration
        /// order below; the array is kept by reference.
        /// </summary>
        public UpdateManyResourceResponse(bool updateManyResourceResult, object[] updatedResourceArray, IDrataliaTraceEvent eventEntity)
        {
            UpdateManyResourceResult = updateManyResourceResult;
            UpdatedResourceArray = updatedResourceArray;
            EventEntity = eventEntity;
        }

        #endregion Constructors

        #region Properties (3)

        public object[] UpdatedResourceArray { get; set; }

        public bool UpdateManyResourceResult { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
        #endregion Properties
    }
}
