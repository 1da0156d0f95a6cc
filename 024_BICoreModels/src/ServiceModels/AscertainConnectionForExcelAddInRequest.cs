/*
 * Request payload for the Excel add-in connection check, carrying only the login token; the
 * parameterless constructor leaves it null.
 */
namespace BICoreModels.ServiceModels
{
    public class AscertainConnectionForExcelAddInRequest
    {
        public AscertainConnectionForExcelAddInRequest()
        {
        }

        public AscertainConnectionForExcelAddInRequest(string loginToken)
        {
            LoginToken = loginToken;
        }

        public string LoginToken { get; set; }
    }
}
