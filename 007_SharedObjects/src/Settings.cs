/*
 * Holds shared constants that other code refers to by name instead of repeating literals:
 * separators and markers for composite keys, null and empty markers, date format strings, regex
 * patterns for variables and function calls, cookie and header names, product and feature codes,
 * and table name suffixes. The enums below give named values for SQL error numbers, log levels,
 * SMTP authentication modes, change tracking modes and license signature states. None of these
 * members holds state or calls anything.
 */
using Shared.Objects.Enums.License;
using System;

namespace Shared.Objects
{
    /// <summary>
    /// Every member is a const, so the compiler copies its value into each assembly that uses it;
    /// after changing a value, rebuild every dependent assembly or it keeps the old one.
    /// </summary>
    public static class Settings
    {

        /// <summary>
        /// This marker is a separate value from NULLKEY, EMPTYKEY, ColumnGroupEmptyValue and
        /// DisplayEmptyValue, so text written with one marker does not match a check against
        /// another.
        /// </summary>
        public const string EmptyNullValue = "_Empty_";
        /// <summary>
        /// Split on this whole string, not on ParameterSeperator: "a|@|b" split on '|' gives "a",
        /// "@" and "b". DescSeperator "|&amp;|" has the same catch.
        /// </summary>
        public const string TokenSeperator = "|@|";
        /// <summary>
        /// The same text as GLOBAL_VAR_PREFIX, so a token split on this separator also splits
        /// inside any "@@" global variable name it contains.
        /// </summary>
        public const string OnExpandPivotTokenSeperator = "@@";
        public const string DescSeperator = "|&|";
        /// <summary>
        /// Differs from PivotKeySeperator only by one extra underscore, so using one where the
        /// other is expected yields a key that matches nothing.
        /// </summary>
        public const string PivotFieldSeperator = "caltetix__caltetix";
        public const string DefaultDictionaryKey = "|key|";
        /// <summary>
        /// The measure default is kept as the string "0", not a number, so it can go straight into
        /// string-keyed values.
        /// </summary>
        public const string DefaultMeasureValue = "0";
        public const string DefaultMeasureValueForWindowFunction = "";
        public const string EqualSymbol = "=";
        public const string USER_CALCULATION_UNDEFINED_ERROR = "#BI-ERR-UNDEFINED";
        public const string USER_CALCULATION_CIRCULAR_REFERENCE_ERROR = "#BI-ERR-CIRCULAR-REFERENCE";
        /// <summary>
        /// NULLKEY is the key form of a null value and NULLDISPLAY is its display text; compare
        /// keys against NULLKEY, not against "(null)".
        /// </summary>
        public const string NULLKEY = "@NULL@";
        public const string NULLDISPLAY = "(null)";
        public const string EMPTYKEY = "@EMPTY@";
        public const string ColumnGroupEmptyValue = "$Empty$";
        public const string PivotKeyPrefix = "Pivot_";
        public const string PivotKeySeperator = "caltetix_caltetix";
        /// <summary>
        /// Key and display text for the others bucket are kept apart, in the same way as the null
        /// key and its display text.
        /// </summary>
        public const string OthersKeyBinding = "&(others)&";
        public const string OthersDisplayValue = "(Others)";
        /// <summary>
        /// The char and string forms of the same '|' suit the char and string overloads of Split
        /// and Join.
        /// </summary>
        public const char ConverterParameterSeperator = '|';
        public const string ParameterSeperator = "|";
        public const string FieldKeyBindingPrefix = "Binding_";
        public const char COMMASEPERATOR = ',';
        public const string CommonSymbol = ",";
        public const char DOTSEPERATOR = '.';
        /// <summary>
        /// Both calculated field prefixes, "*SERVER" and "*CLIENT", start with Star, so a check for
        /// a leading "*" alone cannot tell server fields from client fields.
        /// </summary>
        public const string CalculatedFieldPrefix = "*SERVER";
        public const string CalculatedFieldNamePrefix = "FLD";
        public const string AtLibSchema = "@LIB_";
        public const string UnderScore = "_";
        public const string DoubleUnderScore = "__";
        /// <summary>
        /// A const bool, so code that branches on it has that branch fixed when it is compiled.
        /// </summary>
        public const bool MultilangActive = true;
        public const string DisplayEmptyValue = "Empty";
        public const string GrandTotalBindingName = "GrandTotal";
        public const string IsNull = "IS NULL";
        public const string IsNotNull = "IS NOT NULL";
        public const string UserClientFieldPrefix = "*CLIENT";
        public const string UserClientFieldNamePrefix = "CFLD";
        public const string NECPIVOTFIELDS = "caltetixPivotFields";
        public const string NECPIVOTGLOBVARS = "caltetixPivotGlobalVariables";
        /// <summary>
        /// The filter operators include their own surrounding spaces, so join them directly to
        /// operands without adding spaces.
        /// </summary>
        public const String FILTER_BETWEEN_OPERATOR = " BETWEEN ";
        public const String FILTER_AND_SEPARATOR = " AND ";
        public const string FILTER_OR_SEPARATOR = " OR ";
        /// <summary>
        /// " AND " does not occur inside " [AND] ", so searching for FILTER_AND_SEPARATOR does not
        /// find the bracketed BETWEEN separator.
        /// </summary>
        public const String FILTER_BETWEEN_AND_SEPARATOR = " [AND] ";
        public const string DateFormat = "yyyy-MM-dd";
        /// <summary>
        /// The 'T' is a literal between date and time, and HH is the 24-hour clock.
        /// </summary>
        public const string DateTimeFormat = "yyyy-MM-ddTHH:mm:ss";
        /// <summary>
        /// In .NET custom formats ':' is the culture's time separator, so format with an invariant
        /// culture to get a colon every time.
        /// </summary>
        public const string TimeFormat = "HH:mm:ss";
        public const string UserFormat = "user";
        public const string NECPHANTOMKEY = "necphantomkey";
        public const string CURRENT_YEAR = "##CURRENT_YEAR";
        public const string PARAMETER_SYNTAX = "param";
        public const string GLOBAL_VAR_PREFIX = "@@";
        public const string WhiteSpace = " ";
        public const string OpenBracket = "[";
        public const string CloseBracket = "]";
        public const string Star = "*";
        public const string OpenParenthesis = "(";
        public const string CloseParenthesis = ")";

        /// <summary>
        /// In .NET custom formats '/' is the culture's date separator, so this pattern only yields
        /// slashes under a culture that uses them or the invariant culture.
        /// </summary>
        public const string OLAP_LOGS_DATETIME_FORMAT = "yyyy/MM/dd HH:mm:ss";
        public const string IBM_DATETIME_DOTNET_FORMAT = "yyyy-MM-dd HH:mm:ss";
        /// <summary>
        /// HH24 and MI are database-side tokens, not .NET ones; format in .NET with
        /// IBM_DATETIME_DOTNET_FORMAT, which gives the same layout.
        /// </summary>
        public const string IBM_DATETIME_FORMAT = "yyyy-MM-dd HH24:MI:SS";
        /// <summary>
        /// zzz writes the UTC offset with hours and minutes, such as +02:00.
        /// </summary>
        public const string DEFAULT_CURRENT_PARTITION_DATE_FORMAT = "yyyy-MM-dd HH:mm:ss zzz";
        /// <summary>
        /// Unlike the current-partition format, this one uses hh with tt, a 12-hour clock with an
        /// AM/PM designator, so parsing must use this exact pattern.
        /// </summary>
        public const string DEFAULT_STARTING_PARTITION_DATE_FORMAT = "yyyy-MM-dd hh:mm:ss tt zzz";
        public const string DEFAULT_DATE_TIME_FORMAT_PARTITION = "yyyy-MM-dd HH:mm:ss";

        #region Constants for Detail Reports
        public const string GroupOriginalValue = "GroupOriginalValue";
        public const string GroupBindingName = "Group_Binding";
        public const string NEWLINE = "◊";
        public const string Ascending = "ASC";
        public const string Descending = "DESC";
        public const string AggregateRowKey = "AGGREGATE";
        public const string SubGroupKey = "SubGroup";
        #endregion

        #region Constants for Pivot - dimension Filter
        public const string ADD_SELECTION_TO_FILTER = "AddSelectionToFilter";
        public const string FILTER_BY_SELECTION = "FilterBySelection";
        public const string EXCLUDE_SELECTION_FROM_FILTER = "ExcludeSelectionFromFilter";
        public const string PROMPT_VALUES_ON_EDIT = "PromptValuesOnEdit";
        public const string STARTING_WITH = "StartingWith";
        public const string ANYWHERE = "AnyWhere";
        public const string EXACT_VALUE = "ExactValue";
        public const string USE_WILD_CARDS = "UseWildCards";
        #endregion

        //This constant is used thorughout the application
        public const int EXECUTION_TIMEOUT_DEFAULT_BACKEND = 86400;
        /// <summary>
        /// Product codes are strings so their leading zero survives; as integers "0801" would
        /// become 801.
        /// </summary>
        public const int USER_CODE = 805;
        public const int EXPIRATION_CODE = 803;
        public const string WEB_PRODUCT_CODE = "0801";
        public const string MOBILE_PRODUCT_CODE = "0901";
        public const string OLAP_PRODUCT_CODE = "0811";

        public const string EXCEL_PRODUCT_CODE = "0895";
        public const string EXCEL_VIEWER_PRODUCT_CODE = "0896";
        public const string DISTRIBUTION_PRODUCT_CODE = "0812";
        public const string REPORTS_PRODUCT_CODE = "0814";
        public const string API_PRODUCT_CODE = "0813";
        public const string ETL_CONSOLIDATION_PRODUCT_CODE = "0701";
        public const string ETL_TRANSFORMATION_PRODUCT_CODE = "0702";
        public const string ETL_MIGRATION_PRODUCT_CODE = "0703";
        public const string ETL_CSV_EXPORT = "0704";
        public const string ETL_SYNCHRONIZATION = "0705";

        //Feature Codes for follow-up licensing system
        public const string CLOUD_HOSTING = "1000";
        /// <summary>
        /// Feature codes run in order from CLOUD_HOSTING at "1000" to WRITEBACK at "1008".
        /// </summary>
        public const string REPORTING_PACK = "1001";
        public const string CHATBOT = "1002";
        public const string COPILOT = "1003";
        public const string DATA_REFRESH_BOOST_PACK = "1004";
        public const string AI_CREDITS = "1005";
        public const string CLOUD_STORAGE = "1006";
        public const string PERFORMANCE_ENGINE_UPGRADE = "1007";
        public const string WRITEBACK = "1008";

        //Cookie License
        public const string PRODUCT_CODE = "ProductCode";
        
        //Cookie Browse Tab ID
        public const string BROWSER_TAB_ID = "BrowserTabId";

        /// <summary>
        /// Counted in days, as the name states.
        /// </summary>
        public const int LICENSE_LEEWAY_DAYS = 14;

        public const int CZ_INCLUDED_CLOUD_STORAGE = 1;
        public const int CZ_INCLUDED_DATA_REFRESH = 1;

        //CONSTANTS for GLOBAL VARIABLES AND PARAMETERS
        public const string GLOBAL_PARAM_PATTERN = @"@[A-Za-z0-9-_ ]+;";
        /// <summary>
        /// \w* allows zero characters, so a bare "@@" also matches; SPECIAL_VAR_PATTERN and
        /// PROCESS_PARAM_PATTERN behave the same for "##" and "$$".
        /// </summary>
        public const string GLOBAL_VAR_PATTERN = @"@@\w*";
        public const string SPECIAL_VAR_PATTERN = @"##\w*";
        /// <summary>
        /// Arguments are each wrapped in colons with an optional comma after each: "BI_X(:a:,:b:)"
        /// matches, and so does "BI_X()", because the argument group may repeat zero times.
        /// </summary>
        public const string BI_FUNCTION_PATTERN = @"BI_\w+\((:[^:]+:[\,]?)*\)";
        /// <summary>
        /// On ":a:,:b:" this gives two matches, ":a:" and ":b:", since the comma ends the repeated
        /// group.
        /// </summary>
        public const string BI_FUNCTION_PARAMS_PATTERN = @"(:[^:]+:)+";
        public const string PROCESS_PARAM_PATTERN = @"\$\$\w*";
        /// <summary>
        /// Matches a special variable with its single quotes, such as '##CURRENT_YEAR';
        /// CURRENT_YEAR itself matches SPECIAL_VAR_PATTERN.
        /// </summary>
        public const string SPECIAL_VAR_PATTERN_QUOTES = @"'##\w*'";

        public const string CountBindingName = "&COUNT&_";
        public const string CaltetixResultName = "caltetixResult";
        public const string DEFAULT_SELECTION_PAGE_ID = "CURRENT_PROCESS";
        public const string GLOBAL_SELECTION_PAGE_PROCESSID = "GLOBAL";

        public const string MVC_ENCRYPTION_SID = "MVC";

        public const string TOKEN = "caltetix_token";
        public const string DECIMALTOKEN = "caltetix_decimal_token";
        public const string HIERARCHIES_TOKEN = "_#?$_";
        public const string HIERARCHIES_TOKEN2 = "&_?&";

        public const string COMPONENTS_GUID = "e8ef066f-1c69-4eba-bfad-4f9328847812";

        public const string CHART_CATEGORY = "category";

        //Version
        public const string Version = "7.0.0.0";

        public const int EXCEL_BLOCK_SIZE = 2000;

        //Constant for Preview
        public const int PROCESS_PREVIEW_BLOCK_SIZE = 100;

        /// <summary>
        /// PPT
        /// </summary>
        public const int CHART_ITEMS_PER_PAGE = 1000;

        /// <summary>
        /// Virus Scan
        /// </summary>
        public const string VIRUS_SCAN_API_KEY = "virusScanAPIKey";
        public const int VIRUS_SCAN_ERROR_HTTP_CODE = 455; //Custom code that will be checked before calling the error handler
        public const string VIRUS_SCAN_RESULT_KEY = "VirusScanResults";
        public const string VIRUS_SCAN_ENABLE_HEADER_KEY = "Perform-File-Scan";

        /// <summary>
        /// constants for reports scheduler
        /// </summary>
        public const string IS_CLOUD = "IsCloud";

        /// <summary>
        /// Central Point Webconfig configuration constants
        /// </summary>
        public const string CENTRAL_POINT_WEBCONFIG_SECTION = "CentralPointDictionary";
        public const string OFFICIAL_LANGUAGES_KEY = "OfficialLanguages";
        public const string ENVIRONMENTS_KEY = "Environments";

        //constant for Asp pages	
        public const string ASPNET_NAMESPACE = "ASP";

        //Constant for Mobile
        public const string MOBILE_EXTERNAL_URL_KEY = "mobileURL";

        /// <summary>
        /// const for session cookie
        /// </summary>
        public const string ASP_SESSION_COOKIE = "ASP.NET_SessionId";

        /// <summary>
        /// Constants for the Web cookies
        /// </summary>
        //Web
        public const string WEB_DRATALIA_COOKIE = "CaltetixWebCP";
        public const string WEB_LOGIN_COOKIE = "CaltetixLogin";
        public const string WEB_REMEMBER_COOKIE = "CaltetixRememberMe";
        public const string REMEMBER_ME_TOKEN = "RememberMeToken";

        /// <summary>
        /// Constants for the cookies login
        /// </summary>
        public const string LOGIN_COOKIE = "Login";
        public const string LOGIN_TOKEN = "Token";
        public const string LOGIN_USER = "User";
        public const string LOGIN_DOMAIN = "Domain";
        public const string BUILD_VERSION = "Version";
        public const string PRODUCT_ID = "PID";

        /// <summary>
        /// Constants for the cookies OAuth
        /// </summary>
        public const string OAUTH_LOGIN_COOKIE = "CaltetixOAuth";
        public const string OAUTH_REFRESH_TOKEN = "RefreshToken";
        public const string OAUTH_PROVIDER = "Provider";
        public const string OAUTH_PROVIDER_TYPE = "ProviderType";

        /// <summary>
        /// Constants for the cookies Update And License
        /// </summary>
        public const string UPDATE_COOKIE = "CaltetixUpdateAndLicense";
        public const string UPDATE_COOKIE_STATUS = "IsUpdating";
        public const string LICENSE_COOKIE_STATUS = "LicensePending";

        /// <summary>
        /// constants for Dratalia cookies
        /// </summary>
        public const string DRATALIA_CP = "CP";
        public const string DRATALIA_LANG = "Lang";
        public const string DRATALIA_FORCE_MOBILE_MODE = "ForceMobileMode";

        //Web Impersonating
        public const string WEB_IMPERSONATING_COOKIE = "CaltetixImpersonating";
        public const string IMPERSONATING_TARGET_TOKEN = "TargetToken";
        public const string IMPERSONATING_TARGET_USER = "TargetUser";
        public const string IMPERSONATING_TARGET_DOMAIN = "TargetDomain";
        public const string IMPERSONATING_TARGET_USER_ID = "TargetUserId";
        public const string IMPERSONATING_ADMIN_USER = "AdminUser";
        public const string IMPERSONATING_ADMIN_DOMAIN = "AdminDomain";
        public const string IMPERSONATING_ADMIN_USER_ID = "AdminUserId";

        /// <summary>
        /// constants for LGUID cookies
        /// </summary>
        public const string LGUID_COOKIE = "CaltetixLGUID";
        public const string LGUID_GUID = "GUID";
        public const string LGUID_DATE = "Date";
        /// <summary>
        /// Day first, unlike the year-first formats above, and '/' is again the culture's date
        /// separator.
        /// </summary>
        public const string LGUID_DATE_FORMAT = "dd/MM/yyyy";

        public const string REFERRER_COOKIE = "referrer";
        public const string REFERRER_PROTOCOL = "protocol";
        public const string REFERRER_HOST = "host";
        public const string REFERRER_PORT = "port";

        /// <summary>
        /// constants for Projection Tables
        /// </summary>
        public const string HISTORY_TABLE_POSTFIX = "_H";
        /// <summary>
        /// TEMP_TABLE_POSTFIX "_T" is a prefix of TRACKING_TABLE_POSTFIX "_TK", but a name ending
        /// in "_TK" does not end in "_T", so suffix checks keep the two apart.
        /// </summary>
        public const string TEMP_TABLE_POSTFIX = "_T";
        public const string TRACKING_TABLE_POSTFIX = "_TK";
        public const string TRACKING_TABLE_PREFIX = "TK_";
        public const string TRIGGER_POSTFIX = "_TGR";
        public const string ADD_POSTFIX = "_ADD";
        public const string DELETE_POSTFIX = "_DEL";
        public const string UPDATE_POSTFIX = "_UPD";

        //ADD-IN CODE
        public const string ADDIN_CODE = "12345";

        public const string HIDDEN_WORKSHEET_NAME = "DrataliaAddinForExcelProperties";

        //Resources folder + "/reportImages"
        public const string RESOURCE_IMAGES_PATH = @"\Resources\reportImages";

        //Prompts
        public const string GROUP_COLUMN_SPECIAL_FIELDKEY = "GRPCODE";
        public const string TOTAL_COLUMN_SPECIAL_KEY = "Total_";

        //Reporting Tree
        public const int REPORTING_TREE_MAX_FILTERS_LIMIT = 10;

        //Auth
        public const string AUTH_FAKE_SECRET = "<AUTH_SECRET_PLACEHOLDER>";
        public const string TOKEN_CLAIM_TYPE = "Token";

        //Timed Logout redirect
        public const int TIMEDLOGOUTDEFAULT = 65000;
    }

    /// <summary>
    /// The explicit values match SQL Server error numbers, so a reported error number can be cast
    /// to this enum and compared.
    /// </summary>
    public enum SqlErrorCode: int
    {
        TooManyParameters = 8003,
        InvalidObjectName = 208,
        InvalidColumnName = 207
    }

    /// <summary>
    /// Values count up implicitly from Verbose at 0 to Fatal at 5 in rising severity, so adding or
    /// reordering members changes the numbers behind any stored or compared level.
    /// </summary>
    public enum Verbosity
    {
        Verbose,
        Debug,
        Information,
        Warning,
        Error,
        Fatal
    }

    /// <summary>
    /// None comes first with value 0, so it is what an unset field of this type holds.
    /// </summary>
    public enum SmtpAuthenticationType
    {
        None,
        Basic, 
        OAuth2,
        APIKey
    }
    
    /// <summary>
    /// None is 0 and so is the default when no mode is assigned.
    /// </summary>
    public enum TrackingMode
    {
        None,
        Trigger,
        Date,
        Webhook
    }
}

namespace Shared.Objects.Enums.License
{
    /// <summary>
    /// Values are pinned explicitly, so reordering members does not change the numbers behind
    /// stored values.
    /// </summary>
    public enum LicenseAgreementSignatureType
    {
        None = 0,
        UpToDateSignature = 1,
        OutdatedSignature = 2,
        NoSignatureNeeded = 3,
    }
}
