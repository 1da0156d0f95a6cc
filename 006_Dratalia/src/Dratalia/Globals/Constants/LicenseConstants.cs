namespace Dratalia.Globals.Constants {
  /// <summary>
  /// Both values are whole numbers; at 500 credits per US dollar, the 500 USD cap equals 250,000
  /// credits.
  /// </summary>
  public static class AIConstants {
    public const int MAX_AI_PAYMENT_CAP_USD = 500;
    public const int AI_USD_TO_CREDITS = 500;
  }

  /// <summary>
  /// The agreement version is held as text, so compare it with string equality rather than parsing
  /// it.
  /// </summary>
  public static class LicenseConstant {
    public const string DRATALIA_LICENSE_AGREEMENT_VERSION = "07/01/2026";

    /// <summary>
    /// Days a Sandbox/Active cloud-hosted application may remain in
    /// PaymentFailed before the CloudHostingFeesUnpaid grace period
    /// ends. Companion to CustomerZone's
    /// CUSTOMER_ZONE_LICENSE_GRACE_PERIOD_DAYS.
    /// </summary>
    public const int CLOUD_HOSTING_UNPAID_GRACE_PERIOD_DAYS = 14;
  }
}
