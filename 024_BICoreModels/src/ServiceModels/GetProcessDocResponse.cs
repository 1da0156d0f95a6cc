/*
 * Returns an array of generated document view models, a format value of type FormatType, a success
 * flag and a trace event.
 */
using BICoreModels.Interfaces;
using BICoreModels.ViewModels;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// GetProcessDocResponse
    /// </summary>
    public class GetProcessDocResponse
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public GetProcessDocResponse()
        {

        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="getProcessDocResult"></param>
        /// <param name="documents"></param>
        /// <param name="format"></param>
        /// <param name="eventEntity"></param>
        public GetProcessDocResponse(bool getProcessDocResult, GenerateDocumentViewModel[] documents, FormatType format, IDrataliaTraceEvent eventEntity)
        {
            // Stores the arguments unchanged; Format is set from the caller even when the document
            // array is null or empty.
            GetProcessDocResult = getProcessDocResult;
            Documents = documents;
            Format = format;
            EventEntity = eventEntity;
        }


        /// <summary>
        /// A default instance leaves Format at its type's default value, the flag false and the
        /// rest null.
        /// </summary>
        public bool GetProcessDocResult { get; set; }
        public GenerateDocumentViewModel[] Documents { get; set; }
        public FormatType Format { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
