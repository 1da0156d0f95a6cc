/*
 * Returns two integer levels, edit and display, along with a process identifier string, a success
 * flag and a trace event.
 */
using BICoreModels.Interfaces;
using BICoreModels.ViewModels;

namespace BICoreModels.ServiceModels
{
    public class GetEditDisplayLevelResponse
    {
        public GetEditDisplayLevelResponse()
        {

        }

        /// <summary>
        /// Stores the values unchanged, with no range check on either level; a default instance has
        /// both levels at zero, the flag false and Pid null.
        /// </summary>
        public GetEditDisplayLevelResponse(bool getEditDisplayLevelResult, int editLevel, int displayLevel, string pid, IDrataliaTraceEvent eventEntity)
        {
            GetEditDisplayLevelResult = getEditDisplayLevelResult;
            EditLevel = editLevel;
            DisplayLevel = displayLevel;
            Pid = pid;
            EventEntity = eventEntity;
        }

        public bool GetEditDisplayLevelResult { get; set; }
        public int EditLevel { get; set; }
        public int DisplayLevel { get; set; }
        public string Pid { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
