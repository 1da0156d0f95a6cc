using System;

namespace BICoreModels.ServiceModels
{    /// <summary>
    /// Represents the response for an Excel query cancel batch operation. It contains a result value that indicates
    /// whether the batch operation was successful.
    /// </summary>
    /// <remarks>
    /// This class serves as a response containing the results of a batch operation for Excel queries that have been
    /// processed.
    /// </remarks>
    [Serializable]
    public class ExcelQueryCancelBatchResponse
    {
        /// <summary>
        /// This defaults to false. A response built with the default constructor therefore reports
        /// the batch as not cancelled until a caller sets the flag.
        /// </summary>
        bool _excelQueryCancelBatchResult;
        /// <summary>
        /// Default constructor for ExcelQueryCancelBatchResponse class
        /// </summary>
        public ExcelQueryCancelBatchResponse() { }

        /// <summary>
        /// Gets or sets a value indicating whether the Excel query batch was successfully cancelled.
        /// </summary>
        public bool ExcelQueryCancelBatchResult { get => _excelQueryCancelBatchResult; set => _excelQueryCancelBatchResult = value; }
    }
}
