/*
 * Holds the copy result flag and a trace event, both assigned after the empty constructor runs.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class CopyWorkbooksAndFoldersResponse
    {
        public bool CopyWorkbooksAndFoldersResult { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }

        public CopyWorkbooksAndFoldersResponse()
        {
        
        }
    }
}
