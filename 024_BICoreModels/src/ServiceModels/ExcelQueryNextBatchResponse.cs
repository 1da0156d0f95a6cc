using System;
using System.Linq;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Represents a response to an Excel query request, containing the query data and a flag indicating whether the query was successfully initialized. This class does not hold specific Excel data but is used to communicate
    /// the success or failure of the query initialization operation and any associated metadata.
    /// </summary>
    /// <remarks>
    /// The <see cref="ExcelQueryNextBatchResponse"/> class behaves as a transport mechanism between services, indicating whether
    /// the query initialization process was successful.
    /// </remarks>
    [Serializable]
    public class ExcelQueryNextBatchResponse
    {
        /// <summary>
        /// This defaults to false, so an unset response reads as a failed fetch.
        /// </summary>
        bool _excelQueryNextBatchResult;
        /// <summary>
        /// Data may stay null even when the result flag is true, because nothing here ties the two
        /// values together.
        /// </summary>
        BusinessEntities.SmartCacheData _data;

        /// <summary>
        /// Gets or sets a value indicating whether the Excel query next batch operation was successful.
        /// </summary>
        public bool ExcelQueryNextBatchResult { get => _excelQueryNextBatchResult; set => _excelQueryNextBatchResult = value; }

        /// <summary>
        /// Gets or sets the return data from the batch request, containing rows and other information.
        /// </summary>
        public BusinessEntities.SmartCacheData Data { get => _data; set => _data = value; }
    }
}
