/*
 * Returns a single cube object's data as JSON, with a result flag and a trace event, each held in
 * a private field behind a plain get/set property.
 */
using System;
using BICoreModels.Interfaces;
namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Runtime serialization stores _eventEntityField, _jsonField and _sqlLoadResultField, so the
    /// event object assigned must itself be serializable for serialization to succeed.
    /// </summary>
    [Serializable]
    public class SQLLoadGetSingleObjectCubeResponse
    {
        #region Fields (3)

        private IDrataliaTraceEvent _eventEntityField;

        private string _jsonField;

        private bool _sqlLoadResultField;

        #endregion Fields

        #region Constructors (2)

        public SQLLoadGetSingleObjectCubeResponse()
        {
        }

        public SQLLoadGetSingleObjectCubeResponse(bool sqlLoadResult, string json, IDrataliaTraceEvent eventEntity)
        {
            this.SQLLoadResult = sqlLoadResult;
            this.Json = json;
            this.EventEntity = eventEntity;
        }

        #endregion Constructors

        #region Properties (3)

        /// <summary>
        /// Gets or sets the <see cref="SQLLoadGetSingleObjectCubeResponse"/> to get the data as Json.
        /// </summary>
        public string Json
        {
            get { return _jsonField; }
            set { _jsonField = value; }
        }

        /// <summary>
        /// False after default construction until it is set.
        /// </summary>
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
