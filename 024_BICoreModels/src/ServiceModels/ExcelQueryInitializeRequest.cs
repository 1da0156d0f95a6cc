using System;

namespace BICoreModels.ServiceModels
{    /// <summary>
    /// Represents a request to execute an Excel query with the specified model and batch size.
    /// </summary>
    /// <remarks>
    /// The <see cref="ExcelQueryInitializeRequest"/> class encapsulates the query model and the number of entries (rows) to return.
    /// </remarks>
    [Serializable]
    public class ExcelQueryInitializeRequest
    {
        /// <summary>
        /// The model is held as given, not copied. Changes the caller makes to it after building
        /// the request are visible through Model.
        /// </summary>
        private BusinessEntities.QueryAggregateModel _model;
        /// <summary>
        /// No range is enforced. Zero or negative batch sizes are stored unchanged, and their
        /// meaning is left to whoever consumes the request.
        /// </summary>
        private int _batchSize;

        /// <summary>
        /// Default constructor for ExcelQueryInitializeRequest class
        /// </summary>
        public ExcelQueryInitializeRequest() { }

        /// <summary>
        /// Overloaded constructor for ExcelQueryInitializeRequest, it initializes necessary fields for the request to execute an Excel query
        /// </summary>
        /// <param name="model">The query model that defines the query structure and parameters, initializes the '_model' field</param>
        /// <param name="batchSize">The number of entries (rows) to return with the query, initializes the '_batchSize' field</param>
        public ExcelQueryInitializeRequest(BusinessEntities.QueryAggregateModel model, int batchSize)
        {
            // Model is set through the property but the batch size is written to its field. Both
            // setters only assign, so the outcome is the same either way.
            this.Model = model;
            // Assigning the field skips the BatchSize setter. If that setter ever gains
            // validation, this constructor will not run it.
            this._batchSize = batchSize;
        }

        /// <summary>
        /// Gets or sets the query model that defines the query structure and parameters.
        /// </summary>
        public BusinessEntities.QueryAggregateModel Model { get => _model; set => _model = value; }

        /// <summary>
        /// Gets or sets the number of entries (rows) to return with this query.
        /// </summary>
        public int BatchSize { get => _batchSize; set => _batchSize = value; }
    }
}
