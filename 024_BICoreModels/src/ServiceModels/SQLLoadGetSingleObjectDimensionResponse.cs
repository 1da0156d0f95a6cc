/*
 * Returns a single dimension object's data as a JSON string, along with a result flag and a trace
 * event; each value lives in a private field wrapped by a property.
 */
using System;
using BICoreModels.Interfaces;
namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Runtime serialization stores the private fields by name, so renaming a field changes the
    /// serialized form, and a non-serializable event object makes serialization fail.
    /// </summary>
    [Serializable]
    public class SQLLoadGetSingleObjectDimensionResponse
    {
        #region Fields (3)

        private IDrataliaTraceEvent _eventEntityField;

        private string _jsonField;

        private bool _sqlLoadResultField;

        #endregion Fields

        #region Constructors (2)

        public SQLLoadGetSingleObjectDimensionResponse()
        {
        }

        /// <summary>
        /// Assigns through the properties, which here only set the backing fields.
        /// </summary>
        public SQLLoadGetSingleObjectDimensionResponse(bool sqlLoadResult, string json, IDrataliaTraceEvent eventEntity)
        {
            this.SQLLoadResult = sqlLoadResult;
            this.Json = json;
            this.EventEntity = eventEntity;
        }

        #endregion Constructors

        #region Properties (3)

        /// <summary>
        /// Gets or sets the <see cref="SQLLoadGetSingleObjectDimensionResponse"/> to get the data as Json.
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
