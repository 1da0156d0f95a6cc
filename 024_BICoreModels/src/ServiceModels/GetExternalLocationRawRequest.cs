/*
 * Carries the identifier of one external location; its only constructor requires that identifier.
 */
using BICoreModels.Interfaces;
using BICoreModels.ViewModels;

namespace BICoreModels.ServiceModels
{
    public class GetExternalLocationRawRequest
    {
        public string Id { get; set; }

        public GetExternalLocationRawRequest(string id)
        {
            Id = id;
        }
    }
}
