/*
 * Names and fixed values shared across the code. The control-name strings are compared by value.
 * The string fragments are joined in order to build a Quill delta JSON document. The separators,
 * sentinel strings, languages, storage names, limits and timeouts are read by other code, and the
 * cache folder path is computed from the machine's Program Files location.
 */
using System;
using System.IO;

namespace BICoreModels
{
    public class BIConstants
    {
        #region Public Constructor
        /// <summary>
        /// The class keeps only const and static members, so an instance holds no state.
        /// </summary>
        public BIConstants()
        {
        }
        #endregion

        #region Public Properties

        public const string SERVER_CREDENTIALSCONTROL = "CredentialsControl";
        public const string CENTRAL_POINT_LOGINCONTROL = "LoginControl";
        public const string CENTRAL_POINT_CHANGEPASSWORDCONTROL = "ChangePasswordControl";
        public const string PROCESS_CONTROL = "ProcessControl";
        /// <summary>
        /// Holds the same text as CENTRAL_POINT_LOGINCONTROL, so code comparing control names by
        /// value cannot tell these two apart.
        /// </summary>
        public const string LOGIN_CONTROL = "LoginControl";
        public const string CUBE_LISTCONTROL = "CubeListControl";
        public const string INFO_LISTCONTROL = "InfoListControl";
        public const string QUERY_REQUEST = "QueryRequestControl";
        public const string QUERY_REQUEST_FILENAME = "QueryRequestFileNameControl";
        public const string PROCESS_TRIGGERS = "ProcessTriggersControl";
        public const string PROCESS_APPLINKS = "ProcessAppLinksControl";
        public const string INFO_PAGE_DESIGNER = "InfoDesigner";
        public const string ENVIRONMENT_DEFINITION = "EnvironmentDefinitionControl";
        public const string DATASOURCE_DEFINITION = "DataSourceDefinitionControl";
        public const string ENV_DS_MANAGEMENT = "EnvDsManagementControl";
        public const string DRATALIA_VIEW_AUDIT = "DrataliaViewAuditControl";
        public const string DRATALIA_PROCESS_AUDIT = "DrataliaProcessAuditControl";
        /// <summary>
        /// Quill delta pieces are concatenated by callers; for example QUILL_INSERT_START + "Title"
        /// + QUILL_INSERT_END gives "insert":"Title\n"}, and the escaped \\n keeps a literal
        /// backslash-n inside the JSON string.
        /// </summary>
        public const string QUILL_OPS = "{\"ops\":[";
        public const string QUILL_INSERT_START = "\"insert\":\"";
        public const string QUILL_INSERT_END = "\\n\"},";
        public const string QUILL_OPS_END = "\"}]}";
        public const string QUILL_ATTRIBUTES_START = "{\"attributes\":{";
        /// <summary>
        /// The {0} placeholder is filled with string.Format, so "12px" gives "size":"12px".
        /// </summary>
        public const string QUILL_ATTRIBUTES_SIZE = "\"size\":\"{0}\"";
        public const string QUILL_ATTRIBUTES_BOLD = "\"bold\":\"true\"";
        public const string QUILL_ATTRIBUTES_END = "},";


        /// <summary>
        /// Unlike the const fields above, these static readonly values are read at run time rather
        /// than copied into each referencing assembly.
        /// </summary>
        public static readonly string FILE_CACHE_STORAGE = "File Cache Storage";
        public static readonly char PIPE_SEPARATOR = '|';
        public static readonly char PERCENT_SEPARATOR = '%';
        /// <summary>
        /// The declaration text itself names utf-8 as the encoding.
        /// </summary>
        public static readonly string XmlIso8859 = "<?xml version='1.0' encoding='utf-8' ?>";
        /// <summary>
        /// Comma-separated with no spaces, so callers split on ',' to get the codes.
        /// </summary>
        public static readonly string LanguageAbbrevList = "EN,FR,DE,ES,ZH,ZH-HK,PT-PT,TR-TR,IT,CA-ES";
        public static readonly string LanguageList = "English,French";
        public static readonly string LanguageInstrList = "Calsadex language,Langage du logiciel Dratalia";
        public static readonly string DefaultLanguage = "EN";
        /// <summary>
        /// Verbatim string, so each backslash is kept as a single backslash in the registry path.
        /// </summary>
        public static readonly string UserRegistrySettingKey = @"SOFTWARE\Cyrino";
        public static readonly string CentralPointXMLFile = "caltetix-centralpoints.xml";
        /// <summary>
        /// The Unicode NOT sign (U+00AC), used as the symbol for logical negation.
        /// </summary>
        public static readonly string NotLogicalOperatorSymbol = "\u00AC";
        public static readonly string BlankIndicator = "*BLANK";
        public static readonly string NullIndicator = "*NULL";
        public static readonly string STORAGE_CACHE_MANAGER = "Storage Cache Manager";
        public static readonly string DB_NAME = "Drataliadb";
        public static readonly int CALTETIX_COMMAND_TIMEOUT = 300;
        public static readonly int CALTETIX_CONNECTION_TIMEOUT = 300;
        public static readonly int CALTETIX_CDATA_CONNECTION_TIMEOUT = 60;
        public static readonly int CALTETIX_QUERY_MAX_RECORDS_LIMIT = 500000;
        public static readonly int CALTETIX_BATCH_SIZE = 50000;
        public static readonly int CALTETIX_SYSTEM_MANAGER_QUERY_LIMIT = 5;



        /// <summary>
        /// Computed on each read. A 64-bit process gets the plain Program Files folder, so " (x86)"
        /// is appended, e.g. C:\Program Files becomes C:\Program Files (x86). A 32-bit process
        /// keeps the path unchanged. The fixed subfolder keeps its trailing backslash, so the
        /// result ends with a separator.
        /// </summary>
        public static string DRATALIA_CACHE_PATH
        {
            get
            {
                string path = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFiles);
                if (IntPtr.Size == 8 && !path.Contains("x86")) //64 bit machine
                    path = path + " (x86)";
                return System.IO.Path.Combine(path, $@"Cyrino\DrataliaCache\");
            }
        }
        #endregion
    }
}
