/*
 * Describes a license: its key, customer and serial identifiers, license type and versions, the
 * products and bundles it lists, and payment and storage grace-period state.
 */
namespace BICoreModels.Interfaces
{
    using System;
    using System.Collections.Generic;
    using BICoreModels.BusinessEntities;
    using BICoreModels.BusinessEntities.License;
    using BICoreModels.Enums.License;
    using Newtonsoft.Json;

    public interface IDrataliaLicense
    {
        string LicenseKey { get; set; }

        string Customer_Name { get; set; }

        string Customer_Id { get; set; }

        string SerialNumber { get; set; }

        LicenceType DrataliaLicenseType { get; set; }

        /// <summary>
        /// Get-only, like Offline below, so an implementation supplies the model version and
        /// callers cannot assign it.
        /// </summary>
        DrataliaLicenseModelVersion DrataliaLicenseModelVersion { get;}

        bool Offline { get; }

        bool IsV9Cloud { get; set; }

        List<Product> ProductList { get; set; }

        LicenseVersion DrataliaLicenseVersion { get; set; }
        
        List<Bundle> BundleList { get; set; }

        #region Payment and Storage

        bool PaymentGracePeriodActive { get; set; }

        /// <summary>
        /// Nullable, so a grace period can be recorded without an end date; the storage end date
        /// below follows the same rule.
        /// </summary>
        DateTime? PaymentGracePeriodEndDate { get; set; }

        StorageGracePeriodStatus? StorageGracePeriodStatus { get; set; }

        DateTime? StorageGracePeriodEndDate { get; set; }

        decimal StoragePercentage { get; set; }

        #endregion
    }
}
