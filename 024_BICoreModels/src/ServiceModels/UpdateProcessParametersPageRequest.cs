/*
 * Pairs a login token with the ProcessParametersPageEntity to update; the entity is held by
 * reference, and the parameterless constructor leaves both properties null.
 */
using BICoreModels.BusinessEntities;

namespace BICoreModels.ServiceModels
{
    public class UpdateProcessParametersPageRequest
    {
        #region Constructors (2)

        public UpdateProcessParametersPageRequest()
        {
        }

        public UpdateProcessParametersPageRequest(string loginToken, ProcessParametersPageEntity parametersPage)
        {
            LoginToken = loginToken;
            ParametersPage = parametersPage;
        }

        #endregion Constructors

        #region Properties (2)

        public ProcessParametersPageEntity ParametersPage { get; set; }
        public string LoginToken { get; set; }
        #endregion Properties
    }
}
