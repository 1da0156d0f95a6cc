using System;
using BICoreModels.Interfaces;
namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Serializable response for a single object. The private fields are what field-based
    /// serializers write.
    /// </summary>
    [Serializable]
    public class SQLLoadGetSingleObjectResponse
    {
        #region Fields (3)

        private IDrataliaTraceEvent _eventEntityField;

        private string _jsonField;

        private bool _sqlLoadResultField;

        #endregion Fields

        #region Constructors (2)

        public SQLLoadGetSingleObjectResponse()
        {
        }

        /// <summary>
        /// Stores all three values unchanged.
        /// </summary>
        public SQLLoadGetSingleObjectResponse(bool sqlLoadResult, string json, IDrataliaTraceEvent eventEntity)
        {
            this.SQLLoadResult = sqlLoadResult;
            this.Json = json;
            this.EventEntity = eventEntity;
        }

        #endregion Constructors

        #region Properties (3)

        /// <summary>
        /// Gets or sets the <see cref="SQLLoadGetSingleObjectResponse"/> to get the data as Json.
        /// </summary>
        public string Json
        {
            get { return _jsonField; }
            set { _jsonField = value; }
        }

        /// <summary>
        /// Gets or sets a value indicating whether [SQL load result].
        /// </summary>
        /// <value>
        ///   <c>true</c> if [SQL load result]; otherwise, <c>false</c>.
        /// </value>
        public bool SQLLoadResult
        {
            get { return _sqlLoadResultField; }
            set { _sqlLoadResultField = value; }
        }

        /// <summary>
        /// Gets or sets the event entity.
        /// </summary>
        /// <value>
        /// The event entity.
        /// </value>
        public IDrataliaTraceEvent EventEntity
        {
            get { return _eventEntityField; }
            set { _eventEntityField = value; }
        }
        #endregion Properties
    }
}
