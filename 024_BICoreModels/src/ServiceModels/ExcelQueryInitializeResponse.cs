using System;
using System.Collections.Generic;
using System.Linq;

namespace BICoreModels.ServiceModels
{    /// <summary>
    /// Represents the response from an Excel query initialization operation, including metadata, data, request tracking, and potential errors.
    /// </summary>
    /// <remarks>
    /// The <see cref="ExcelQueryInitializeResponse"/> class encapsulates the outcome of a query operation in Excel.
    /// </remarks>
    [Serializable]
    public class ExcelQueryInitializeResponse
    {
        /// <summary>
        /// Column metadata describes the shape of the returned rows. It is null unless the producer
        /// sets it.
        /// </summary>
        private List<Dratalia.DBProviders.Abstractions.BISqlColumnMetaData> _metaData;
        private BusinessEntities.SmartCacheData _data;
        /// <summary>
        /// The token is the handle for later next-batch and cancel requests, so it must match what
        /// the server issued.
        /// </summary>
        private string _requestToken;
        /// <summary>
        /// Any non-null value here, even an empty string, makes ExcelQueryInitializeResult false.
        /// </summary>
        private string _errorMessage;

        /// <summary>
        /// Gets or sets the metadata for the query response, providing information about the structure of the returned data.
        /// </summary>
        public List<Dratalia.DBProviders.Abstractions.BISqlColumnMetaData> MetaData { get => _metaData; set => _metaData = value; }

        /// <summary>
        /// Gets or sets the data returned by the query, including rows and column information.
        /// </summary>
        public BusinessEntities.SmartCacheData Data { get => _data; set => _data = value; }

        /// <summary>
        /// Gets or sets the unique token identifying the Excel request.
        /// </summary>
        public string RequestToken { get => _requestToken; set => _requestToken = value; }

        /// <summary>
        /// Gets or sets the error message for the query response. This property is null or empty if there were no errors(if execution was successful).
        /// </summary>
        public string ErrorMessage { get => _errorMessage; set => _errorMessage = value; }

        /// <summary>
        /// Gets a value indicating whether the query was successfully executed, based on the error message and data.
        /// </summary>
        public bool ExcelQueryInitializeResult
        {
            // The getter is derived on every read and nothing stores it, so it cannot disagree
            // with ErrorMessage and Data.
            get
            {
                // With no error message, success depends on Data. Null Data counts as success, and
                // so does Data whose Error is null.
                if (ErrorMessage == null)
                    return _data?.Error == null;

                // Any non-null ErrorMessage yields false, whatever Data holds. For example,
                // ErrorMessage "" with valid Data still reports failure.
                return false;
            }
        }

    }
}
