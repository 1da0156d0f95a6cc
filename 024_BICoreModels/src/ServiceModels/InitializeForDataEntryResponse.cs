/*
 * Returns whether data entry was set up, along with a ticket id string and a trace event; nothing
 * here makes TicketId depend on the result flag.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class InitializeForDataEntryResponse
    {
        public InitializeForDataEntryResponse() { }
        public InitializeForDataEntryResponse(bool initializeForDataEntryResult, string ticketId, IDrataliaTraceEvent eventEntity)
        {
            InitializeForDataEntryResult = initializeForDataEntryResult;
            TicketId = ticketId;
            EventEntity = eventEntity;
        }

        public bool InitializeForDataEntryResult { get; set; }

        public string TicketId { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
