/*
 * Request to move one dashboard item under a parent at a sequence and drop position. It has the
 * same fields as MoveToCommandCenterEntityRequest, but the flag is named LastPosition and comes
 * after the type.
 */
namespace BICoreModels.ServiceModels
{
    public class MoveToDashBoardEntityRequest
    {
        public MoveToDashBoardEntityRequest()
        {
        }

        /// <summary>
        /// Takes the item type before the last-position flag, the reverse of the command center
        /// request.
        /// </summary>
        public MoveToDashBoardEntityRequest(string loginToken, int pridX, int parentId, int sequence, int dropPosition,
            DashBoardTypeItem type_Item, bool lastPosition)
        {
            LoginToken = loginToken;
            PridX = pridX;
            ParentId = parentId;
            Sequence = sequence;
            DropPosition = dropPosition;
            Type_Item = type_Item;
            LastPosition = lastPosition;
        }

        public string LoginToken { get; set; }
        public int PridX { get; set; }
        public int ParentId { get; set; }
        public int Sequence { get; set; }
        public int DropPosition { get; set; }
        public DashBoardTypeItem Type_Item { get; set; }
        public bool LastPosition { get; set; }
    }
}
