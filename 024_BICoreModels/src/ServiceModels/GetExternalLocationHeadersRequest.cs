/*
 * Defines a request for external location headers that carries no data and has only a
 * parameterless constructor.
 */
using BICoreModels.Interfaces;
using BICoreModels.ViewModels;

namespace BICoreModels.ServiceModels
{
    public class GetExternalLocationHeadersRequest
    {
        public GetExternalLocationHeadersRequest()
        {
            
        }
    }
}
