/*
 * Request payload carrying one external location view model, supplied through the only
 * constructor; no parameterless constructor exists.
 */
using BICoreModels.ViewModels;

namespace BICoreModels.ServiceModels
{
    public class AddExternalLocationRequest
    {
        public BaseExternalLocationViewModel ExternalLocationVM { get; set; }

        public AddExternalLocationRequest(BaseExternalLocationViewModel externalLocationVM)
        {
            ExternalLocationVM = externalLocationVM;
        }
    }
}
