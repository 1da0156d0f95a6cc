/*
 * Carries one flag for a call that lists external locations, passed in as sanitize and read back
 * as SanitizeData.
 */
using BICoreModels.Interfaces;
using BICoreModels.ViewModels;

namespace BICoreModels.ServiceModels
{
    public class GetExternalLocationsRequest
    {
        public bool SanitizeData { get; set; }
        
        public GetExternalLocationsRequest(bool sanitize)
        {
            SanitizeData = sanitize;
        }
    }
}
