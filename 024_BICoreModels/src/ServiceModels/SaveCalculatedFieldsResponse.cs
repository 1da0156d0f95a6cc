/*
 * Returns the outcome of saving a calculated field: a result flag, the trace event, and the
 * ProcessField handed back by the save.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class SaveCalculatedFieldsResponse
    {
        #region Constructors (2)

        public SaveCalculatedFieldsResponse()
        {
        }

        /// <summary>
        /// The event comes second and the field third, the reverse of the property order below.
        /// </summary>
        public SaveCalculatedFieldsResponse(bool saveCalculatedFieldsResult, IDrataliaTraceEvent eventEntity, ProcessField fieldToReturn)
        {
            SaveCalculatedFieldsResult = saveCalculatedFieldsResult;
            EventEntity = eventEntity;
            FieldToReturn = fieldToReturn;
        }

        #endregion Constructors

        #region Properties (3)

        public ProcessField FieldToReturn { get; set; }

        public bool SaveCalculatedFieldsResult { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
        #endregion Properties
    }
}
