/*
 * Request carrying an environment id, a process id and a parent process id, and a response with
 * one result flag and a trace event.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class VerifyUserProcessAccessRequest
    {
        /// <summary>
        /// The only constructor, so every request must be created with all three ids; they are
        /// copied unchanged and may be null.
        /// </summary>
        public VerifyUserProcessAccessRequest(string envId, string processId, string parentProcessId)
        {
            EnvId = envId;
            ProcessId = processId;
            ParentProcessId = parentProcessId;
        }

        //
        // Common
        //
        //
        // Service Specific
        //
        public string EnvId { get; set; }
        public string ProcessId { get; set; }
        public string ParentProcessId { get; set; }
    }

    public class VerifyUserProcessAccessResponse
    {
        //
        // Service Specific
        //
        public bool VerifyUserProcessAccessResult { get; set; }
        // Common
        //
        // Dratalia Trace Structure
        //
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
