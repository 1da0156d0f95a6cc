/*
 * Pairs a login token with the DashBoardEntity to update; the entity is stored by reference, and
 * the empty constructor leaves both properties null.
 */
using BICoreModels.BusinessEntities;

namespace BICoreModels.ServiceModels
{
    public class UpdateDashBoardItemRequest
    {
        #region Constructors (2)

        public UpdateDashBoardItemRequest()
        {
        }

        public UpdateDashBoardItemRequest(string loginToken, DashBoardEntity entity)
        {
            LoginToken = loginToken;
            Entity = entity;
        }

        #endregion Constructors

        #region Properties (2)

        public DashBoardEntity Entity { get; set; }
        public string LoginToken { get; set; }
        #endregion Properties
    }
}
