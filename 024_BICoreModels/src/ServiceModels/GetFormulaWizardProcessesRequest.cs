/*
 * Carries only a login token, which must be set through the property since the sole constructor
 * takes no arguments.
 */
namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// GetFormulaWizardProcessesRequest
    /// </summary>
    public class GetFormulaWizardProcessesRequest
    {
        public string LoginToken { get; set; }

        /// <summary>
        /// Constructor
        /// </summary>
        public GetFormulaWizardProcessesRequest()
        {

        }
    }
}
