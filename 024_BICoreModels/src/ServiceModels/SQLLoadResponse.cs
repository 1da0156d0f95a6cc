using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Returns the loaded data as JSON together with a result flag.
    /// </summary>
    public class SQLLoadResponse
    {
        #region Constructors (2)

        public SQLLoadResponse()
        {
        }

        /// <summary>
        /// The JSON is the middle argument, between the flag and the event.
        /// </summary>
        public SQLLoadResponse(bool sqlLoadResult, string json, IDrataliaTraceEvent eventEntity)
        {
            SQLLoadResult = sqlLoadResult;
            Json = json;
            EventEntity = eventEntity;
        }

        #endregion Constructors

        #region Properties (3)

        /// <summary>
        /// Gets or sets the <see cref="SQLLoadResponse"/> to get the data as Json.
        /// </summary>
        public string Json { get; set; }

        /// <summary>
        /// Gets or sets a value indicating whether [SQL load result].
        /// </summary>
        /// <value>
        ///   <c>true</c> if [SQL load result]; otherwise, <c>false</c>.
        /// </value>
        public bool SQLLoadResult { get; set; }

        /// <summary>
        /// Gets or sets the event entity.
        /// </summary>
        /// <value>
        /// The event entity.
        /// </value>
        public IDrataliaTraceEvent EventEntity { get; set; }
        #endregion Properties
    }
}
