/*
 * Returns the deletion flag, a list of ids in UnDeletedDocumentsIDs, and a trace event. The list
 * is a separate field from the flag, and it is null when the empty constructor is used.
 */
using BICoreModels.Interfaces;
using System.Collections.Generic;

namespace BICoreModels.ServiceModels
{
    public class DeleteDocumentResponse
    {
        public DeleteDocumentResponse()
        { 
        
        }

        public DeleteDocumentResponse(bool deleteDocumentResult, List<string> unDeletedDocumentsIDs, IDrataliaTraceEvent eventEntity)
        {
            DeleteDocumentResult = deleteDocumentResult;
            UnDeletedDocumentsIDs = unDeletedDocumentsIDs;
            EventEntity = eventEntity;
        }

        public bool DeleteDocumentResult { get; set; }

        public List<string> UnDeletedDocumentsIDs { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
