using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Response to Ascertain Connection for Excel
    /// </summary>
    public class AscertainConnectionForExcelResponse
    {
        /// <summary>
        /// Response Constructor
        /// </summary>
        public AscertainConnectionForExcelResponse()
        {
        }


        /// <summary>
        /// Response Constructor
        /// </summary>
        public AscertainConnectionForExcelResponse(bool ascertainConnectionForExcelResult, CentralPointEntity centralPoint, UserEntity userEntity, IDrataliaTraceEvent eventEntity, bool isAdmin, string culture, DrataliaLicense license)
        {
            // All seven values are stored as given.
            AscertainConnectionForExcelResult = ascertainConnectionForExcelResult;
            CentralPoint = centralPoint;
            // The user details are meaningful only when the result is true.
            UserEntity = userEntity;
            EventEntity = eventEntity;
            IsAdmin = isAdmin;
            Culture = culture;
            // The license is returned alongside the user, the admin flag and the culture.
            License = license;
        }

        /// <summary>
        /// Holds the result of the Ascertain Connection for Excel call. True if operation was successful.
        /// </summary>
        public bool AscertainConnectionForExcelResult { get; set; }

        /// <summary>
        /// Holds the central point
        /// </summary>
        public CentralPointEntity CentralPoint { get; set; }

        /// <summary>
        /// Returns user details if AscertainConnectionForExcelResult - is true
        /// </summary>
        public UserEntity UserEntity { get; set; }

        /// <summary>
        /// Returns the exception if there is one.
        /// </summary>
        public IDrataliaTraceEvent EventEntity { get; set; }

        /// <summary>
        /// Admin flag. True for Admins
        /// </summary>
        public bool IsAdmin { get; set; }

        /// <summary>
        /// Culture of the call
        /// </summary>
        public string Culture { get; set; }

        /// <summary>
        /// License of the user
        /// </summary>
        public DrataliaLicense License { get; set; }
    }
}
