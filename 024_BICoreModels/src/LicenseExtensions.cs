/*
 * Extension methods that check a license's payment and storage grace periods against the current
 * UTC time, sum one product's user allowance, and map a viewer user type to a connected product
 * id. The Get...Data methods return whether a period is running and report the whole days left
 * through the out value, which is -1 whenever they return false. The Is... methods report whether
 * a period has run out.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Enums.License;
using BICoreModels.Interfaces;
using System;
using System.Linq;

namespace BICoreModels
{
    public static class LicenseExtensions
    {
        public static bool GetPaymentGracePeriodData(this DrataliaLicense license, out int daysLeft)
        {
            daysLeft = -1;

            if (license == null || !license.PaymentGracePeriodActive || !license.PaymentGracePeriodEndDate.HasValue)
                return false;
            if (license.PaymentGracePeriodEndDate.Value <= DateTime.UtcNow)
                return false;

            // Counts calendar days between UTC dates, so an end later today gives 0 and an end
            // tomorrow gives 1, whatever the hour.
            daysLeft = (int)(license.PaymentGracePeriodEndDate.Value.Date - DateTime.UtcNow.Date).TotalDays;
            daysLeft = daysLeft < 0 ? 0 : daysLeft;
            return true;
        }

        /// <summary>
        /// Gets Storage Grace Period data from a DrataliaLicense.
        /// </summary>
        public static bool GetStorageGracePeriodData(this DrataliaLicense license, out int daysLeft)
        {
            daysLeft = -1;

            if (license == null || license.StorageGracePeriodStatus != StorageGracePeriodStatus.Active)
                return false;

            // A missing end date still counts as active with 0 days left, and a past end date is
            // clamped to 0 rather than making the method return false.
            daysLeft = license.StorageGracePeriodEndDate.HasValue
                ? Math.Max((int)(license.StorageGracePeriodEndDate.Value.Date - DateTime.UtcNow.Date).TotalDays, 0)
                : 0;
            return true;
        }

        public static bool IsPaymentGracePeriodExpired(this IDrataliaLicense license)
        {
            if ((license != null) 
                && license.PaymentGracePeriodActive 
                && (license.PaymentGracePeriodEndDate.HasValue))
            {
                return license.PaymentGracePeriodEndDate.Value <= DateTime.UtcNow;
            }
            return false;
        }

        public static bool IsStorageGracePeriodBlocked(this IDrataliaLicense license)
        {
            // A null end date makes the lifted <= comparison false, so an active period with no
            // end date is not blocked.
            return (license != null)
                && ((license.StorageGracePeriodStatus == StorageGracePeriodStatus.Blocked)
                    || (license.StorageGracePeriodStatus == StorageGracePeriodStatus.Active
                        && license.StorageGracePeriodEndDate <= DateTime.UtcNow));
        }

        public static int GetTotalUserAllowed(this DrataliaLicense license, string productCode)
        {
            // Sum skips null user counts, so a product code with no matching entries gives 0.
            return license.ProductList.Where(p => p.Productid == productCode).Sum(p => p.Users) ?? 0;
        }

        public static string GetConnectedProductId(this UserType userType, string initialProductId)
        {
            // Only viewer users are remapped, and only for these two product ids; every other
            // combination returns the input unchanged.
            if (userType == UserType.Viewer_User && initialProductId == "0895")
                return "0896";

            if (userType == UserType.Viewer_User && initialProductId == "0801")
                return "0901";

            return initialProductId;
        }
    }
}
