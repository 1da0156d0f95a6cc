/*
 * Returns a single process object found by prompt nickname, with a success flag and a trace event.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// GetProcessByPromptNicknameResponse
    /// </summary>
    public class GetProcessByPromptNicknameResponse
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public GetProcessByPromptNicknameResponse()
        {

        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="getProcessByPromptNicknameResult"></param>
        /// <param name="process"></param>
        /// <param name="eventEntity"></param>
        public GetProcessByPromptNicknameResponse(bool getProcessByPromptNicknameResult, BIProcess process, IDrataliaTraceEvent eventEntity)
        {
            // Stores the process by reference along with the flag and event; no check ties a null
            // process to a false flag.
            GetProcessByPromptNicknameResult = getProcessByPromptNicknameResult;
            Process = process;
            EventEntity = eventEntity;
        }

        /// <summary>
        /// A parameterless instance starts with the flag false and Process and EventEntity null.
        /// </summary>
        public bool GetProcessByPromptNicknameResult { get; set; }
        public BIProcess Process { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
