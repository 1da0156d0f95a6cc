/*
 * Renews an add-in sign-in from a stored token and a path. The second constructor sets both values
 * without checks.
 */
namespace BICoreModels.ServiceModels
{
    public class KeepMeSignedInForExcelAddInRequest
    {
        public KeepMeSignedInForExcelAddInRequest() { }

        public KeepMeSignedInForExcelAddInRequest(string token, string centralPointPath)
        {
            Token = token;
            CentralPointPath = centralPointPath;
        }

        public string Token { get; set; }

        public string CentralPointPath { get; set; }
    }
}
