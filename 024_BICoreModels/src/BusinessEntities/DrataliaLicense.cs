/*
 * License model: DrataliaLicense gathers customer, subscription, grace-period and storage data
 * together with bundle and product lists, and Product records one licensed product's expiry, user
 * count, activity and source. The only behaviour is IsEvictionAllowed, which depends on nothing
 * but the license version.
 */
using System;
using System.Collections.Generic;
using BICoreModels.BusinessEntities.License;
using BICoreModels.Enums.License;
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public sealed class DrataliaLicense : IDrataliaLicense
    {
        public string Customer_Id { get; set; }
        public string Customer_Name { get; set; }
        public string SerialNumber { get; set; }
        public string Email { get; set; }
        public string ContactName { get; set; }
        public bool IsSubscriptionBlocked { get; set; }
        public DateTime? SubscriptionDate { get; set; }
        public DateTime SubscriptionValidationDate { get; set; }
        public int ValidationFailCount { get; set; }
        public string CentralPointURL { get; set; }
        /// <summary>
        /// BundleList and ProductList start as empty lists, so a fresh license can be enumerated
        /// without a null check unless a caller assigns null.
        /// </summary>
        public List<BICoreModels.BusinessEntities.License.Bundle> BundleList { get; set; } = new List<BICoreModels.BusinessEntities.License.Bundle>();
        public List<Product> ProductList { get; set; } = new List<Product>();
        public bool IsUnlimitedUsers { get; set; }
        public string VersionNumber { get; set; }
        public LicenseVersion DrataliaLicenseVersion { get; set; }
        public LicenceType DrataliaLicenseType { get; set; }
        public string StripeCustomerId { get; set; }
        public LicenceTier? Tier { get; set; }
        public bool Offline { get; set; }
        public bool OfflineExpiration { get; set; }
        public bool IsV9Cloud { get; set; }
        public DrataliaLicenseModelVersion DrataliaLicenseModelVersion { get; }
        public LicenseSubscriptionPeriodicity LicenseSubscriptionPeriodicity { get; set; }
        /// <summary>
        /// Returns true only when DrataliaLicenseVersion is LicenseVersion.V2025; every other
        /// version value gives false.
        /// </summary>
        public bool IsEvictionAllowed()
        {
            return DrataliaLicenseVersion == LicenseVersion.V2025;
        }
        public string LicenseKey { get; set; }

        public bool PaymentGracePeriodActive { get; set; }
        public DateTime? PaymentGracePeriodEndDate { get; set; }
        public DateTime? StorageGracePeriodEndDate { get; set; }
        public decimal StoragePercentage { get; set; }
        /// <summary>
        /// Nullable, but it starts at None rather than null, so null appears only if a caller sets
        /// it.
        /// </summary>
        public StorageGracePeriodStatus? StorageGracePeriodStatus { get; set; } = BICoreModels.Enums.License.StorageGracePeriodStatus.None;
    }

    [System.Diagnostics.DebuggerDisplay("Productid = {Productid}, Active = {Active}")]
    public class Product : IProduct
    {
        public Product() { }
        public string Productid { get; set; }
        public DateTime? Expiration { get; set; }
        /// <summary>
        /// Quantity is an alias of Users, so both read and write the same stored value; setting
        /// Quantity to 5 makes Users 5.
        /// </summary>
        public int? Quantity { get => Users; set { Users = value; } }
        public int? Users { get; set; }
        public bool Active { get; set; }
        public LicenseProductSource Source { get; set; }
    }
}
