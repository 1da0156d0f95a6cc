/*
 * Gives a validity flag and an add-in interface object; unlike most responses here, it carries no
 * trace event.
 */
namespace BICoreModels.ServiceModels
{
    using BICoreModels.Interfaces;

    public class IsTokenValidForExcelAddInResponse
    {
        #region Public Properties

        public ICentralPointForExcelAddIn CentralPointForExcelAddIn { get; set; }

        public bool Result { get; set; }

        #endregion Public Properties
    }
}
