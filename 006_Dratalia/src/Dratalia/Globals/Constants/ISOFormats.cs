namespace Dratalia.Globals.Constants {
  /// <summary>
  ///   This class contains all the needed ISO formats for dates and times.
  ///
  ///   Syntax:
  ///     To combine the two:  <ISO_DATE_FORMAT>T<ISO_TIME_FORMAT>
  /// 
  ///   NOTE:  The DATE_FORMAT and the TIME_FORMAT should be used when using the 
  ///     ToString( string ) method specifically to ensure they are culture
  ///     neutral!  A culture neutral format will ensure the date always
  ///     converts to the accepted ISO format regardless of the user.
  /// </summary>
  public static class ISOFormats {
    /**
     * The data format is just for that.  Milliseconds are never included.  See
     * http://www.w3.org/TR/NOTE-datetime
     */
    public const string ISO_DATE_ORACLE_FORMAT = "yyyyMMdd";
    /// <summary>
    /// format string for ToString() methods [ISO 8601 standards culture neutral]
    /// </summary>
    public const string ISO_DATE_FORMAT = "yyyyMMdd";
    /// <summary>
    ///  format includes date/time separated by 'T'
    /// </summary>
    public const string ISO_DATETIME_ORACLE_FORMAT = "yyyy-MM-dd\"T\"HH24:MI:SS";
    /// <summary>
    /// ISO 8601 date and time for ToString(); the letter T has no format meaning, so 2024-03-05
    /// 14:07:09 renders as "2024-03-05T14:07:09".
    /// </summary>
    public const string ISO_DATETIME_FORMAT = "yyyy-MM-ddTHH:mm:ss";
    // cannot be used in ToString()
    public const string ISO_TIME_ORACLE_FORMAT = "HH24:MI:SS";
    /// <summary>
    /// format string for ToString() methods [ISO 8601 standards culture neutral]
    /// </summary>
    public const string ISO_TIME_FORMAT = "HH:mm:ss";
    /// <summary>
    /// contains all the different date formats available
    /// </summary>
    public static readonly string[] AllDateFormats = { "yyyyMMdd",
      "yyyy-MM-dd", "dd-MMM-yyyy", "MMMM-dd-yy", "dd-MM-yy", "MM-dd-yyyy", "MM-dd-yy",
      "yy-MM-dd", "dd.MM.yyyy", "dd/MM/yyyy", "MM/dd/yyyy", "dddd, dd MMMM yyyy",
      "dddd, d. MMMM yyyy", "yyyy/MM/dd", "yyyy-MMM-dd" };
    /// <summary>
    /// Times tried when parsing; the 24-hour forms come first, and the "tt" forms need an AM/PM
    /// designator from the culture in use.
    /// </summary>
    public static readonly string[] AllTimeFormats = { "HH:mm:ss", "HH:mm", "h:mm tt",
      "h:mm:ss tt" };
  }
}
