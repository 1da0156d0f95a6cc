/*
 * Carries one external location identifier, which its only constructor requires.
 */
using BICoreModels.Interfaces;
using BICoreModels.ViewModels;

namespace BICoreModels.ServiceModels
{
    public class GetExternalLocationRequest
    {
        public string Id { get; set; }

        public GetExternalLocationRequest(string id)
        {
            Id = id;
        }
    }
}
