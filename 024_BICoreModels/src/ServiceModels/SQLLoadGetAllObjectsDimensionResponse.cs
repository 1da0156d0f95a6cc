/*
 * Returns loaded data as a JSON string, together with a load result flag and the trace event. Each
 * property reads and writes one private backing field, and the constructor assigns through the
 * properties.
 */
using System;
using BICoreModels.Interfaces;
namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Marked for runtime serialization, which records the three private fields by name, so
    /// renaming them changes the serialized form.
    /// </summary>
    [Serializable]
    public class SQLLoadGetAllObjectsDimensionResponse
    {
        #region Fields (3)

        private IDrataliaTraceEvent _eventEntityField;

        private string _jsonField;

        private bool _sqlLoadResultField;

        #endregion Fields

        #region Constructors (2)

        public SQLLoadGetAllObjectsDimensionResponse()
        {
        }

        /// <summary>
        /// Arguments arrive as result, JSON, then event, and each is stored unchanged.
        /// </summary>
        public SQLLoadGetAllObjectsDimensionResponse(bool sqlLoadResult, string json, IDrataliaTraceEvent eventEntity)
        {
            this.SQLLoadResult = sqlLoadResult;
            this.Json = json;
            this.EventEntity = eventEntity;
        }

        #endregion Constructors

        #region Properties (3)

        /// <summary>
        /// Gets or sets the <see cref="SQLLoadGetAllObjectsDimensionResponse"/> to get the data as Json.
        /// </summary>
        public string Json
        {
            get { return _jsonField; }
            set { _jsonField = value; }
        }

        public bool SQLLoadResult
        {
            get { return _sqlLoadResultField; }
            set { _sqlLoadResultField = value; }
        }

        public IDrataliaTraceEvent EventEntity
        {
            get { return _eventEntityField; }
            set { _eventEntityField = value; }
        }
        #endregion Properties
    }
}
