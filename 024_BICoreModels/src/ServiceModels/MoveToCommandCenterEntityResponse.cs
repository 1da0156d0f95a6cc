/*
 * Defines a request to move one command center item and a response with the entities that result.
 * The request names the moved item by PridX and the target by ParentId. It also gives a Sequence,
 * a DropPosition, a last-position flag, and the item type. The response returns a success flag,
 * the CommandCenterEntity array, and a trace event. Unlike MoveToDashBoardEntityRequest, the
 * last-position flag comes before the type here and is named IsLastPosition.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class MoveToCommandCenterEntityRequest
    {
        public MoveToCommandCenterEntityRequest()
        {
        }

        /// <summary>
        /// Seven positional arguments, four of them ints, in the order item, parent, sequence, drop
        /// position. Swapping two of them compiles without error.
        /// </summary>
        public MoveToCommandCenterEntityRequest(string loginToken, int pridX, int parentId, int sequence,
            int dropPosition, bool isLastPosition, CommandCenterTypeItem type_Item)
        {
            LoginToken = loginToken;
            PridX = pridX;
            ParentId = parentId;
            Sequence = sequence;
            DropPosition = dropPosition;
            IsLastPosition = isLastPosition;
            Type_Item = type_Item;
        }

        public string LoginToken { get; set; }
        public int PridX { get; set; }
        public int ParentId { get; set; }
        public int Sequence { get; set; }
        public int DropPosition { get; set; }
        public bool IsLastPosition { get; set; }
        public CommandCenterTypeItem Type_Item { get; set; }
    }

    public class MoveToCommandCenterEntityResponse
    {
        public MoveToCommandCenterEntityResponse()
        {
        }

        /// <summary>
        /// Stores the flag, the returned entity array and the trace event.
        /// </summary>
        public MoveToCommandCenterEntityResponse(bool moveToCommandCenterEntityResult,
            CommandCenterEntity[] commandCenterEntities, IDrataliaTraceEvent eventEntity)
        {
            MoveToCommandCenterEntityResult = moveToCommandCenterEntityResult;
            CommandCenterEntities = commandCenterEntities;
            EventEntity = eventEntity;
        }

        public bool MoveToCommandCenterEntityResult { get; set; }
        public CommandCenterEntity[] CommandCenterEntities { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
