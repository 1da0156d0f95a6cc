/*
 * Collects errors for a trace event and joins their messages into one text.
 */
using BICoreModels.Interfaces;
using System.Collections.Generic;
using System.Text;

namespace BICoreModels.BusinessEntities
{
    public class EventEntity : IDrataliaTraceEvent
    {
        /// <summary>
        /// Appends one line per error in list order; an empty list gives an empty string.
        /// </summary>
        public string GetAdvancedMessage()
        {
            StringBuilder sb = new StringBuilder();
            foreach (IError err in Errors)
            {
                sb.AppendLine(err.Message);
            }
            return sb.ToString();
        }

        public List<BICoreModels.Interfaces.IError> Errors { get; set; } = new List<IError>();
    }
}
