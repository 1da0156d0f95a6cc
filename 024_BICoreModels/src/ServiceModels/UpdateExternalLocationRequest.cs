/*
 * Wraps the external location view model to update; the only constructor takes it, and no login
 * token is carried.
 */
using BICoreModels.ViewModels;

namespace BICoreModels.ServiceModels
{
    public class UpdateExternalLocationRequest
    {
        public BaseExternalLocationViewModel ExternalLocationVM { get; set; }
        public UpdateExternalLocationRequest(BaseExternalLocationViewModel externalLocationVM)
        {
            this.ExternalLocationVM = externalLocationVM;
        }
    }
}
