/*
 * Builds a fixed catalogue of permissions. Each PermissionInfo pairs a name string with a
 * description, and each PermissionCategoryInfo holds an ordered list of them. Two public
 * dictionaries in Permissions map category enum values to those groups: eight general categories
 * and four process categories. Static field initializers create everything, and C# runs them in
 * textual order before the class is first used. So each permission has to be declared above the
 * category that lists it, and each category above the dictionary that holds it. A permission is
 * identified by its name string, which comes either from a literal or from a GeneralPermissions
 * member turned into text, and not by the field that holds it.
 */
using BICoreModels.DomainModel;
using System;
using System.Collections.Generic;

namespace ORMModels.DomainModels
{
    /// <summary>
    /// Only the two dictionaries are public; every PermissionInfo and PermissionCategoryInfo field
    /// is private, so outside code reaches a permission by looking up a category by its enum key
    /// and then walking that category's ListOfPermissions. Inside this class the simple names
    /// GeneralPermissionCategories and ProcessPermissionCategories bind to the dictionary fields,
    /// not to the enums of the same name. That is why the dictionary keys spell the enums out with
    /// their full namespace; shortened, the compiler would look for a member such as ADMINISTRATION
    /// on the Dictionary type and fail.
    /// </summary>
    public static class Permissions
    {
        /// <summary>
        ///     Permission info "Manage security"
        /// </summary>
        // Administration
        private static PermissionInfo ManageSecurity = new PermissionInfo(
            name: "MANAGE_SECURITY",
            description: "");

        /// <summary>
        ///     Permission info processes "Manage Selection pages"
        /// </summary>
        private static PermissionInfo ManageGlobalSelectionPages = new PermissionInfo(
            name: "MANAGE_GLOBAL_SELECTION_PAGES",
            description: "");

        /// <summary>
        ///     Permission info processes "Manage global parameters"
        /// </summary>
        private static PermissionInfo ManageGlobParams = new PermissionInfo(
            name: "MANAGE_GLOB_PARAMS",
            description: "");

        /// <summary>
        ///     Permission info processes "Manage global variables"
        /// </summary>
        private static PermissionInfo ManageGlobVars = new PermissionInfo(
            name: "MANAGE_GLOB_VARS",
            description: "");

        /// <summary>
        ///     Permission info processes "Manage scheduler"
        /// </summary>
        private static PermissionInfo ManageScheduler = new PermissionInfo(
            name: "MANAGE_SCHEDULER",
            description: "");

        /// <summary>
        ///     Permission info processes "Manage external locations"
        /// </summary>
        private static PermissionInfo ManageExternalLocations = new PermissionInfo(
            name: "MANAGE_EXTERNAL_LOCATIONS",
            description: "");

        /// <summary>
        ///     Permission info processes "Manage environment datasources"
        /// </summary>
        private static PermissionInfo ManageEnvDatasources = new PermissionInfo(
            name: "MANAGE_ENV_DATASOURCES",
            description: "");

        /// <summary>
        ///     Permission info processes "Manage global scripts"
        /// </summary>
        private static PermissionInfo ManageGlobScripts = new PermissionInfo(
            name: "MANAGE_GLOB_SCRIPTS",
            description: "");

        /// <summary>
        ///     Permission info processes "Manage application links"
        /// </summary>
        private static PermissionInfo ManageApplinks = new PermissionInfo(
            name: "MANAGE_APPLINKS",
            description: "");

        /// <summary>
        /// Permission info for License Information management
        /// </summary>
        private static PermissionInfo ManageLicensInfos = new PermissionInfo(
            name: "MANAGE_LICENSE_INFOS",
            description: "");

        /// <summary>
        /// Permission info for Dictionnary management
        /// </summary>
        private static PermissionInfo ManageDictionary = new PermissionInfo(
            name: "MANAGE_DICTIONNARY",
            description: "");

        /// <summary>
        /// Permission info for language profile management
        /// </summary>
        private static PermissionInfo ManageLanguage = new PermissionInfo(
            name: "MANAGE_LANGUAGE",
            description: "");

        /// <summary>
        /// Permission info for publication report management
        /// </summary>
        private static PermissionInfo ManageExcelPublish = new PermissionInfo(
            name: "MANAGE_EXCEL_PUBLISH",
            description: "");

        /// <summary>
        /// Permission info for access to BI Cube Manager
        /// </summary>
        private static PermissionInfo ManageOlap = new PermissionInfo(
            name: "MANAGE_OLAP_MANAGER",
            description: "");

        /// <summary>
        /// Permission info for Create Installation Template
        /// </summary>
        private static PermissionInfo CreateInstallationTemplate = new PermissionInfo(
            name:"CREATE_INSTALLATION_TEMPLATE",
            description: "");
        /// <summary>
        /// Permission info for Manage Installation Template
        /// </summary>
        private static PermissionInfo ManageInstallationTemplate = new PermissionInfo(
            name: "MANAGE_INSTALLATION_TEMPLATE",
            description: "");
        /// <summary>
        /// Permission info for Import Installation Template
        /// </summary>
        private static PermissionInfo ImportInstallationTemplate = new PermissionInfo(
            name: "IMPORT_INSTALLATION_TEMPLATE",
            description: "");

        /// <summary>
        /// Permission info for datawarehouse management
        /// </summary>
        private static PermissionInfo ManageDataWareHouse = new PermissionInfo(
            name: "MANAGE_DATA_WAREHOUSE",
            description: "");


        /// <summary>
        /// Permission info for reporting tree management
        /// </summary>
        private static PermissionInfo ManageReportingTrees = new PermissionInfo(
            name: GeneralPermissions.MANAGE_REPORTING_TREES.ToString(),
            description: "");
        /// <summary>
        /// Permission info for ai management
        /// </summary>
        private static PermissionInfo ManageAiManagement = new PermissionInfo(
            name: GeneralPermissions.MANAGE_AI_MANAGEMENT.ToString(),
            description: "");
        /// <summary>
        /// Permission info for Datasync
        /// </summary>
        private static PermissionInfo ManageDatasyncAccess = new PermissionInfo(
            name: GeneralPermissions.MANAGE_DATASYNCACCESS.ToString(),
            description: "");
        /// <summary>
        /// The name comes from GeneralPermissions.MANAGE_SETTINGS.ToString(). For a defined enum
        /// member, Enum.ToString returns the member's identifier, so renaming that enum member also
        /// renames the permission. If two members of that enum ever share one underlying value,
        /// ToString may return either identifier. The same applies to every field here built from
        /// GeneralPermissions.
        /// </summary>
        private static PermissionInfo ManageSettings = new PermissionInfo(
            name: GeneralPermissions.MANAGE_SETTINGS.ToString(),
            description: "");
        /// <summary>
        /// Declared above AdministrationCategory, as it must be. The category's array is built from
        /// the field values as they stand at that moment, and a field declared further down would
        /// still be null then. It would be copied into ListOfPermissions as a null entry with no
        /// error raised.
        /// </summary>
        private static PermissionInfo ManageSmtp = new PermissionInfo(
            name: GeneralPermissions.MANAGE_SMTP.ToString(),
            description: "");

        /// <summary>
        ///     Permission info category "Administration"
        /// </summary>
        private static PermissionCategoryInfo AdministrationCategory = new PermissionCategoryInfo(
            name: "ADMINISTRATION",
            description: "Administration category",
            category: null,
            permissions: new PermissionInfo[] {
                                                            ManageSecurity,                                            
                                                            ManageGlobParams,
                                                            ManageGlobVars,
                                                            ManageScheduler,
                                                            ManageExternalLocations,
                                                            ManageEnvDatasources,
                                                            ManageGlobScripts,
                                                            ManageApplinks,
                                                            ManageGlobalSelectionPages,
                                                            ManageLicensInfos,
                                                            ManageDictionary,
                                                            ManageLanguage,
                                                            ManageExcelPublish,
                                                            ManageOlap,
                                                            CreateInstallationTemplate,
                                                            ManageInstallationTemplate,
                                                            ImportInstallationTemplate,
                                                            ManageDataWareHouse,
                                                            ManageReportingTrees,
                                                            ManageAiManagement,
                                                            ManageDatasyncAccess,
                                                            ManageSettings,
                                                            ManageSmtp }
        );

        /// <summary>
        /// First of the three permissions CommandCenterCategory groups. The category keeps them in
        /// array order (OrganizeProcessCmdCenter, OrganizeViewCmdCenter, CreateProcess) because the
        /// List built from the array preserves its order.
        /// </summary>
        private static PermissionInfo OrganizeProcessCmdCenter = new PermissionInfo(
            name: "ORGANIZE_PROCESS_CMD_CENTER",
            description: "");

        /// <summary>
        /// A PermissionInfo carries only the string ORGANIZE_VIEW_CMD_CENTER; the C# field name
        /// never reaches it. The field exists so the category below can refer to this one instance.
        /// </summary>
        private static PermissionInfo OrganizeViewCmdCenter = new PermissionInfo(
            name: "ORGANIZE_VIEW_CMD_CENTER",
            description: "");

        /// <summary>
        /// Grouped in the general COMMAND_CENTER category rather than in ProcessCategory.
        /// Process-level permissions such as DesignProcess and CopyProcess are reached through
        /// ProcessPermissionCategories instead, so moving this field between categories changes
        /// which dictionary exposes it.
        /// </summary>
        private static PermissionInfo CreateProcess = new PermissionInfo(
            name: "CREATE_PROCESS",
            description: "");

        /// <summary>
        /// Passes category: null, as every category in this class does, so Categories stays null
        /// rather than becoming an empty list. Code that walks sub-categories has to test for null
        /// first. The constructor copies the permissions array into a new List, so the array
        /// literal itself is not kept.
        /// </summary>
        private static PermissionCategoryInfo CommandCenterCategory = new PermissionCategoryInfo(
            name: "COMMAND_CENTER",
            description: "Command Center category",
            category: null,
            permissions: new PermissionInfo[] {
                                                              OrganizeProcessCmdCenter,
                                                              OrganizeViewCmdCenter,
                                                              CreateProcess }
        );

        // Folder

        /// <summary>
        ///     Permission info folder "Create"
        /// </summary>
        private static PermissionInfo CreateFolder = new PermissionInfo(
            name: "CREATE_FOLDER",
            description: "");

        /// <summary>
        ///     Permission info folder "Rename"
        /// </summary>
        private static PermissionInfo RenameFolder = new PermissionInfo(
            name: "RENAME_FOLDER",
            description: "");

        /// <summary>
        ///     Permission info folder "Delete"
        /// </summary>
        private static PermissionInfo DeleteFolder = new PermissionInfo(
            name: "DELETE_FOLDER",
            description: "");

        /// <summary>
        ///     Permission info category "Folder"
        /// </summary>
        private static PermissionCategoryInfo FolderCategory = new PermissionCategoryInfo(
            name: "FOLDER",
            description: "Folder category",
            category: null,
            permissions: new PermissionInfo[] { CreateFolder,
                                                          RenameFolder,
                                                          DeleteFolder }
        );

        // Dashboard
        private static PermissionInfo RenameDashboard = new PermissionInfo(
            name: "RENAME_DASHBOARD",
            description: "");

        /// <summary>
        /// Listed second in DashboardCategory, right after RenameDashboard. The dashboard, report
        /// and view categories open with the same Rename, Publish, Edit Owner and Lock/Unlock
        /// sequence, each with its own instance and its own suffixed name string.
        /// </summary>
        private static PermissionInfo PublishForDashboard = new PermissionInfo(
            name: "PUBLISH_FOR_DASHBOARD",
            description: "");

        /// <summary>
        ///     Permission info dashboard "Edit Owner"
        /// </summary>
        private static PermissionInfo EditOwnerDashboard = new PermissionInfo(
            name: "EDIT_OWNER_DASHBOARD",
            description: "");

        /// <summary>
        ///     Permission info dashboard "Lock/Unlock"
        /// </summary>
        private static PermissionInfo LockUnlockDashboard = new PermissionInfo(
            name: "LOCK_UNLOCK_DASHBOARD",
            description: "");
        /// <summary>
        ///     Permission info dashboard "Open"
        /// </summary>
        private static PermissionInfo OpenDashboard = new PermissionInfo(
            name: "OPEN_DASHBOARD",
            description: "");

        /// <summary>
        ///     Permission info dashboard "Create"
        /// </summary>
        private static PermissionInfo CreateDashboard = new PermissionInfo(
            name: "CREATE_DASHBOARD",
            description: "");

        /// <summary>
        ///     Permission info dashboard "Design"
        /// </summary>
        private static PermissionInfo DesignDashboard = new PermissionInfo(
            name: "DESIGN_DASHBOARD",
            description: "");

        /// <summary>
        ///     Permission info dashboard "Save As"
        /// </summary>
        private static PermissionInfo SaveAsDashboard = new PermissionInfo(
            name: "SAVEAS_DASHBOARD",
            description: "");

        /// <summary>
        ///     Permission info dashboard "Delete"
        /// </summary>
        private static PermissionInfo DeleteDashboard = new PermissionInfo(
            name: "DELETE_DASHBOARD",
            description: "");

        /// <summary>
        ///     Permission info dashboard "Subscribe"
        /// </summary>
        private static PermissionInfo SubscribeDashboard = new PermissionInfo(
            name: "SUBSCRIBE_DASHBOARD",
            description: "");

        /// <summary>
        /// The name string reads EMAILS while the field reads Email. Only the string reaches
        /// PermissionInfo.Name, so the string is what any comparison has to match.
        /// </summary>
        private static PermissionInfo SubscribeOtherEmailDashboard = new PermissionInfo(
            name: "SUBSCRIBE_OTHER_EMAILS_DASHBOARD",
            description: "");

        /// <summary>
        ///     Permission info dashboard "Edit Comment"
        /// </summary>
        private static PermissionInfo EditCommentDashboard = new PermissionInfo(
            name: "EDIT_COMMENT_DASHBOARD",
            description: "");

        /// <summary>
        ///     Permission info dashboard "Export"
        /// </summary>
        private static PermissionInfo ExportDashboard = new PermissionInfo(
            name: "EXPORT_DASHBOARD",
            description: "");

        /// <summary>
        ///     Permission info dashboard "Print"
        /// </summary>
        private static PermissionInfo PrintDashboard = new PermissionInfo(
            name: "PRINT_DASHBOARD",
            description: "");

        /// <summary>
        ///     Permission info dashboard "Use Filtering Functions"
        /// </summary>
        private static PermissionInfo UseFilteringFunctions = new PermissionInfo(
            name: "USE_FILTERING_FUNCTIONS",
            description: "");

        /// <summary>
        /// Carries the name REMOVE_FILTER, the same string as RemoveFilter in the process FILTER
        /// category. Likewise UseFilteringFunctions here and UseFilteringFunctionsForProcess there
        /// share USE_FILTERING_FUNCTIONS. The objects are separate instances, so a search by name
        /// alone finds a match in both a general and a process category; only the dictionary and
        /// the category an entry came from tell the two apart.
        /// </summary>
        private static PermissionInfo RemoveFilterForDashboard = new PermissionInfo(
            name: "REMOVE_FILTER",
            description: "");

        /// <summary>
        ///     Permission info category "Dashboard"
        /// </summary>
        private static PermissionCategoryInfo DashboardCategory = new PermissionCategoryInfo(
            name: "DASHBOARD",
            description: "Dashboard category",
            category: null,
            permissions: new PermissionInfo[] { RenameDashboard,
                                                         PublishForDashboard,
                                                         EditOwnerDashboard,
                                                         LockUnlockDashboard,
                                                         OpenDashboard,
                                                         CreateDashboard,
                                                         DesignDashboard,
                                                         SaveAsDashboard,
                                                         DeleteDashboard,
                                                         SubscribeDashboard,
                                                         SubscribeOtherEmailDashboard,
                                                         EditCommentDashboard,
                                                         ExportDashboard,
                                                         PrintDashboard,
                                                         UseFilteringFunctions,
                                                         RemoveFilterForDashboard }
        );

        // Report
        private static PermissionInfo RenameReport = new PermissionInfo(
            name: "RENAME_REPORT",
            description: "");

        /// <summary>
        /// Report permissions mirror the dashboard ones with a REPORT suffix, with two exceptions:
        /// the create permission is named CREATE_NEW_REPORT, and the filtering one is
        /// USE_FILTERING_FUNCTIONS_REPORT. So a report name cannot be built by adding the suffix to
        /// the dashboard verb.
        /// </summary>
        private static PermissionInfo PublishForReport = new PermissionInfo(
            name: "PUBLISH_FOR_REPORT",
            description: "");

        /// <summary>
        ///     Permission info report "Edit Owner"
        /// </summary>
        private static PermissionInfo EditOwnerReport = new PermissionInfo(
            name: "EDIT_OWNER_REPORT",
            description: "");

        /// <summary>
        ///     Permission info report "Lock/Unlock"
        /// </summary>
        private static PermissionInfo LockUnlockReport = new PermissionInfo(
            name: "LOCK_UNLOCK_REPORT",
            description: "");
        /// <summary>
        ///     Permission info report "Open"
        /// </summary>
        private static PermissionInfo OpenReport = new PermissionInfo(
            name: "OPEN_REPORT",
            description: "");

        /// <summary>
        ///     Permission info report "Create"
        /// </summary>
        private static PermissionInfo CreateReport = new PermissionInfo(
            name: "CREATE_NEW_REPORT",
            description: "");

        /// <summary>
        ///     Permission info report "Design"
        /// </summary>
        private static PermissionInfo DesignReport = new PermissionInfo(
            name: "DESIGN_REPORT",
            description: "");

        /// <summary>
        ///     Permission info report "Save As"
        /// </summary>
        private static PermissionInfo SaveAsReport = new PermissionInfo(
            name: "SAVEAS_REPORT",
            description: "");

        /// <summary>
        ///     Permission info report "Delete"
        /// </summary>
        private static PermissionInfo DeleteReport = new PermissionInfo(
            name: "DELETE_REPORT",
            description: "");

        /// <summary>
        ///     Permission info report "Subscribe"
        /// </summary>
        private static PermissionInfo SubscribeReport = new PermissionInfo(
            name: "SUBSCRIBE_REPORT",
            description: "");

        /// <summary>
        /// Listed between SubscribeReport and EditCommentReport in ReportCategory.
        /// ListOfPermissions keeps that array order, so readers see the permissions in the array's
        /// sequence, whatever order the fields are declared in.
        /// </summary>
        private static PermissionInfo SubscribeOtherEmailsReport = new PermissionInfo(
            name: "SUBSCRIBE_OTHER_EMAILS_REPORT",
            description: "");

        /// <summary>
        ///     Permission info report "Edit Comment"
        /// </summary>
        private static PermissionInfo EditCommentReport = new PermissionInfo(
            name: "EDIT_COMMENT_REPORT",
            description: "");

        /// <summary>
        ///     Permission info report "Export"
        /// </summary>
        private static PermissionInfo ExportReport = new PermissionInfo(
            name: "EXPORT_REPORT",
            description: "");

        /// <summary>
        ///     Permission info report "Print"
        /// </summary>
        private static PermissionInfo PrintReport = new PermissionInfo(
            name: "PRINT_REPORT",
            description: "");

        /// <summary>
        ///     Permission info multicube report "Use Filtering Functions"
        /// </summary>
        private static PermissionInfo UseFilteringFunctionsReport = new PermissionInfo(
            name: "USE_FILTERING_FUNCTIONS_REPORT",
            description: "");

        /// <summary>
        ///     Permission info category "Report"
        /// </summary>
        private static PermissionCategoryInfo ReportCategory = new PermissionCategoryInfo(
                                                         name: "REPORT",
                                                         description: "Report category",
                                                         category: null,
                                                         permissions: new PermissionInfo[] {
                                                         RenameReport,
                                                         PublishForReport,
                                                         EditOwnerReport,
                                                         LockUnlockReport,
                                                         OpenReport,
                                                         CreateReport,
                                                         DesignReport,
                                                         SaveAsReport,
                                                         DeleteReport,
                                                         SubscribeReport,
                                                         SubscribeOtherEmailsReport,
                                                         EditCommentReport,
                                                         ExportReport,
                                                         PrintReport,
                                                         UseFilteringFunctionsReport }
                                                      );

        /// <summary>
        /// One of only three readonly fields in the class, so it cannot be reassigned once the type
        /// initializer has run. The other private static fields could be reassigned from inside
        /// Permissions. Its name comes from GeneralPermissions.REPORTING_TREE_SELECTOR.
        /// </summary>
        private static readonly PermissionInfo ReportingTreeSelector = new PermissionInfo(
            name: GeneralPermissions.REPORTING_TREE_SELECTOR.ToString(),
            description: "");

        /// <summary>
        /// Like ManageReportingTrees in the administration list, this takes its name from the
        /// GeneralPermissions enum. Yet the three reporting tree selector and duplicator
        /// permissions are grouped in ExcelAddInCategory, where they sit as the last three entries.
        /// </summary>
        private static readonly PermissionInfo ReportingTreeNodeSelector = new PermissionInfo(
            name: GeneralPermissions.REPORTING_TREE_NODE_SELECTOR.ToString(),
            description: "");

        /// <summary>
        /// Declared above the Excel add-in block so that its value already exists when
        /// ExcelAddInCategory's array is built further down. Placed below that category, these
        /// three would end up as null entries at the end of its list.
        /// </summary>
        private static readonly PermissionInfo ReportingTreeDuplicator = new PermissionInfo(
            name: GeneralPermissions.REPORTING_TREE_DUPLICATOR.ToString(),
            description: "");

        // ExcelAddIn
        // Display excel Formula wizard = open data selector
        private static PermissionInfo FormulaWizard = new PermissionInfo(
             name: "FORMULA_WIZARD",
             description: "");

        /// <summary>
        ///     Permission info Excel Add-in "Formula drill down" = display selector
        /// </summary>
        private static PermissionInfo FormulaDrillDown = new PermissionInfo(
            name: "FORMULA_DRILL_DOWN",
            description: "");

        /// <summary>
        /// Data entry from add-in
        /// </summary>
        private static PermissionInfo DataEntryFromAddIn = new PermissionInfo(
            name:"DATA_ENTRY_FROM_ADDIN",
            description: "");

        /// <summary>
        /// link to formula
        /// </summary>
        private static PermissionInfo LinkToFormula = new PermissionInfo(
            name: "LINK_TO_FORMULA",
            description: "");

        /// <summary>
        ///     Permission info Excel Add-in "Pivot Table"
        /// </summary>
        private static PermissionInfo PivotTable = new PermissionInfo(
           name: "PIVOT_TABLE",
           description: "");

        /// <summary>
        ///     Permission info Excel Add-in "Pivot Table Refresh"
        /// </summary>
        private static PermissionInfo PivotTableRefresh = new PermissionInfo(
            name: "EXCEL_ADDIN_PIVOT_TABLE_REFRESH",
            description: "");

        /// <summary>
        ///     Permission info Excel Add-in "Duplicator"
        /// </summary>
        private static PermissionInfo Duplicator = new PermissionInfo(
            name: "DUPLICATOR",
            description: "");

        /// <summary>
        ///     Permission info Excel Add-in "Data extraction" = button Data Extraction
        /// </summary>
        private static PermissionInfo DataExtraction = new PermissionInfo(
            name: "DATA_EXTRACTION",
            description: "");

        /// <summary>
        ///     Permission info Excel Add-in "Data Extraction Refresh" = button Refresh on Sheet with data extraction
        /// </summary>
        private static PermissionInfo DataExtractionRefresh = new PermissionInfo(
            name: "EXCEL_ADDIN_DATA_EXTRACTION_REFRESH",
            description: "");

        /// <summary>
        ///     Permission info Excel Add-in "Define, manage and apply prompt"
        /// </summary>
        private static PermissionInfo Prompt = new PermissionInfo(
            name: "PROMPT_ADDIN",
            description: "");

        /// <summary>
        ///     Permission info Excel Add-in "Quick prompt"
        /// </summary>
        private static PermissionInfo QuickPrompt = new PermissionInfo(
            name: "QUICK_PROMPT",
            description: "");

        /// <summary>
        ///     Permission info Excel Add-in "Static copy" = Create static copy
        /// </summary>
        private static PermissionInfo CreateStaticCopy = new PermissionInfo(
            name: "EXCEL_ADDIN_STATIC_COPY",
            description: "");

        /// <summary>
        ///     Permission info Excel Add-in "Modify referencie" = button session configuration
        /// </summary>
        private static PermissionInfo ReferenceConfiguration = new PermissionInfo(
            name: "REFERENCE_CONFIGURATION",
            description: "");

        /// <summary>
        ///     Permission info Excel Add-in "Change password"
        /// </summary>
        private static PermissionInfo ChangePassword = new PermissionInfo(
           name: "EXCEL_ADDIN_CHANGE_PASSWORD",
           description: "");

        /// <summary>
        ///     Permission info Excel Add-in "Launch a CDE or CVE"
        /// </summary>
        private static PermissionInfo OpenViewFromAddIn = new PermissionInfo(
            name: "OPEN_VIEW_FROM_ADDIN",
            description: "");

        /// <summary>
        ///     Permission info Excel Add-in "Refresh formulas" = button refresh current sheet
        /// </summary>
        private static PermissionInfo RefreshFormulas = new PermissionInfo(
           name: "REFRESH_FORMULAS",
           description: "");

        /// <summary>
        ///     Permission info Excel Add-in "Process configuration"
        /// </summary>
        private static PermissionInfo ProcessConfiguration = new PermissionInfo(
            name: "PROCESS_CONFIGURATION",
            description: "");

        /// <summary>
        ///     Permission info Excel Add-in "Environment configuration"
        /// </summary>
        private static PermissionInfo EnvironmentConfiguration = new PermissionInfo(
            name: "ENVIRONMENT_CONFIGURATION",
            description: "");


        /// <summary>
        ///     Permission info category "Excel Add-in"
        /// </summary>
        private static PermissionCategoryInfo ExcelAddInCategory = new PermissionCategoryInfo(
          name: "EXCELADDIN",
          description: "Excel Add-in category",
          category: null,
          permissions: new PermissionInfo[] { FormulaWizard,
                       FormulaDrillDown,
                       DataEntryFromAddIn,
                       LinkToFormula,
                       PivotTable,
                       PivotTableRefresh,
                       Duplicator,
                       DataExtraction,
                       DataExtractionRefresh,
                       Prompt,
                       QuickPrompt,
                       CreateStaticCopy,
                       ReferenceConfiguration,
                       ChangePassword,
                       OpenViewFromAddIn,
                       RefreshFormulas,
                       ProcessConfiguration,
                       EnvironmentConfiguration,
                       ReportingTreeSelector,
                       ReportingTreeNodeSelector,
                       ReportingTreeDuplicator }
       );

        /// <summary>
        ///     Permission info workbook "Rename"
        /// </summary>
        private static PermissionInfo RenameWorkbook = new PermissionInfo(
            name: "RENAME_WORKBOOK",
            description: "");

        /// <summary>
        /// Workbook permissions follow the dashboard naming with a WORKBOOK suffix.
        /// WorkbookCategory lists its own set of seven, which begins with CopyWorkbook rather than
        /// RenameWorkbook, so its order does not follow the order of these declarations.
        /// </summary>
        private static PermissionInfo PublishForWorkbook = new PermissionInfo(
            name: "PUBLISH_FOR_WORKBOOK",
            description: "");

        /// <summary>
        ///     Permission info workbook "Edit Owner"
        /// </summary>
        private static PermissionInfo EditOwnerWorkbook = new PermissionInfo(
            name: "EDIT_OWNER_WORKBOOK",
            description: "");

        /// <summary>
        ///     Permission info workbook "Lock/Unlock"
        /// </summary>
        private static PermissionInfo LockUnlockWorkbook = new PermissionInfo(
            name: "LOCK_UNLOCK_WORKBOOK",
            description: "");

        /// <summary>
        /// Named CREATE_NEW_WORKBOOK, like CREATE_NEW_REPORT and unlike CREATE_DASHBOARD or
        /// CREATE_VIEW. In the category array it comes third, after CopyWorkbook and
        /// RenameWorkbook.
        /// </summary>
        private static PermissionInfo CreateNewWorkbook = new PermissionInfo(
            name: "CREATE_NEW_WORKBOOK",
            description: "");

        /// <summary>
        ///     Permission info workbook "Copy"
        /// </summary>
        private static PermissionInfo CopyWorkbook = new PermissionInfo(
            name: "COPY_WORKBOOK",
            description: "");

        /// <summary>
        ///     Permission info workbook "Navigation Toolbar Visible"
        /// </summary>
        private static PermissionInfo ToolbarVisibleWorkbook = new PermissionInfo(
            name: "TOOLBAR_VISIBLE_WORKBOOK",
            description: "");

        /// <summary>
        ///     Permission info workbook "Save As"
        /// </summary>
        private static PermissionInfo SaveAsWorkbook = new PermissionInfo(
            name: "SAVEAS_WORKBOOK",
            description: "");

        /// <summary>
        ///     Permission info workbook "Writeback"
        /// </summary>
        private static PermissionInfo WritebackWorkbook = new PermissionInfo(
            name: "WRITEBACK_WORKBOOK",
            description: "");
        /// <summary>
        ///     Permission info workbook "Delete"
        /// </summary>
        private static PermissionInfo DeleteWorkbook = new PermissionInfo(
            name: "DELETE_WORKBOOK",
            description: "");

        /// <summary>
        ///     Permission info workbook "Subscribe"
        /// </summary>
        private static PermissionInfo SubscribeWorkbook = new PermissionInfo(
            name: "SUBSCRIBE_WORKBOOK",
            description: "");

        /// <summary>
        /// Declared between SubscribeWorkbook and EditCommentWorkbook, the same spot its report and
        /// dashboard counterparts hold, with the suffixed name SUBSCRIBE_OTHER_EMAILS_WORKBOOK.
        /// </summary>
        private static PermissionInfo SubscribeOtherEmailsWorkbook = new PermissionInfo(
            name: "SUBSCRIBE_OTHER_EMAILS_WORKBOOK",
            description: "");

        /// <summary>
        ///     Permission info workbook "Edit Comment"
        /// </summary>
        private static PermissionInfo EditCommentWorkbook = new PermissionInfo(
            name: "EDIT_COMMENT_WORKBOOK",
            description: "");

        /// <summary>
        ///     Permission info workbook "Export"
        /// </summary>
        private static PermissionInfo ExportWorkbook = new PermissionInfo(
            name: "EXPORT_WORKBOOK",
            description: "");

        /// <summary>
        ///     Permission info workbook "Send Email"
        /// </summary>
        private static PermissionInfo SendEmailWorkbook = new PermissionInfo(
            name: "SEND_EMAIL_WORKBOOK",
            description: "");

        /// <summary>
        ///     Permission info workbook "Print"
        /// </summary>
        private static PermissionInfo PrintWorkbook = new PermissionInfo(
            name: "PRINT_WORKBOOK",
            description: "");

        /// <summary>
        ///     Permission info workbook "Page Setup"
        /// </summary>
        private static PermissionInfo PageSetupWorkbook = new PermissionInfo(
            name: "PAGE_SETUP_WORKBOOK",
            description: "");

        /// <summary>
        ///     Permission info category "Workbook"
        /// </summary>
        private static PermissionCategoryInfo WorkbookCategory = new PermissionCategoryInfo(
            name:"WORKBOOK",
            description: "Workbook category",
            category:null,
            permissions: new PermissionInfo[] { CopyWorkbook,
                                                         RenameWorkbook,
                                                         CreateNewWorkbook,
                                                         SaveAsWorkbook,
                                                         WritebackWorkbook,
                                                         DeleteWorkbook,
                                                         ToolbarVisibleWorkbook }
        );

        /// <summary>
        /// These OLAP Manager permissions are separate from ManageOlap in the administration
        /// category, whose name is MANAGE_OLAP_MANAGER. All six names here start with OLAP_, and
        /// they form their own OLAP_MANAGER category.
        /// </summary>
        private static PermissionInfo OlapAddCubeAndSaveCube = new PermissionInfo(
            name: "OLAP_ADD_CUBE_AND_SAVE_CUBE",
            description: "");

        /// <summary>
        /// Declared second but listed third in OlapManagerCategory, after OlapCopyAndDeleteCube.
        /// The category's order comes from its array, not from declaration order.
        /// </summary>
        private static PermissionInfo OlapNavigation = new PermissionInfo(
            name: "OLAP_NAVIGATION",
            description: "");

        /// <summary>
        /// One name grants copy and delete together, just as OlapAddCubeAndSaveCube grants add and
        /// save under a single name. Splitting either pair would mean a new PermissionInfo and a
        /// new array entry.
        /// </summary>
        private static PermissionInfo OlapCopyAndDeleteCube = new PermissionInfo(
            name: "OLAP_COPY_AND_DELETE_CUBE",
            description: "");

        /// <summary>
        /// Build, load all and refresh are declared and listed in the same order at the end of
        /// OlapManagerCategory.
        /// </summary>
        private static PermissionInfo OlapManageBuild = new PermissionInfo(
            name: "OLAP_MANAGE_BUILD",
            description: "");

        /// <summary>
        /// All three manage permissions sit above OlapManagerCategory and must stay there so the
        /// array picks up their values instead of nulls.
        /// </summary>
        private static PermissionInfo OlapManageLoadAll = new PermissionInfo(
            name: "OLAP_MANAGE_LOAD_ALL",
            description: "");

        /// <summary>
        /// The last field the OLAP category reads. The GeneralPermissionCategories dictionary is
        /// initialised right after it, so all eight general categories exist by then, while
        /// ProcessCategory and the other process categories are built only afterwards. The general
        /// dictionary refers to none of them, so that order is enough.
        /// </summary>
        private static PermissionInfo OlapManageRefresh = new PermissionInfo(
            name: "OLAP_MANAGE_REFRESH",
            description: "");

        /// <summary>
        ///     Permission info category "OLAP Manager"
        /// </summary>
        private static PermissionCategoryInfo OlapManagerCategory = new PermissionCategoryInfo(
            name:"OLAP_MANAGER",
            description: "OLAP Manager category",
            category: null,
            permissions: new PermissionInfo[] { OlapAddCubeAndSaveCube,                            
                                                            OlapCopyAndDeleteCube,
                                                            OlapNavigation,
                                                            OlapManageBuild,
                                                            OlapManageLoadAll,
                                                            OlapManageRefresh }
        );

        /// <summary>
        ///     Dictionary of general permission categories
        /// </summary>
        public static Dictionary<GeneralPermissionCategories, PermissionCategoryInfo> GeneralPermissionCategories = new Dictionary<GeneralPermissionCategories, PermissionCategoryInfo>()
        {
           { ORMModels.DomainModels.GeneralPermissionCategories.ADMINISTRATION, AdministrationCategory },
           { ORMModels.DomainModels.GeneralPermissionCategories.COMMAND_CENTER, CommandCenterCategory },
           { ORMModels.DomainModels.GeneralPermissionCategories.FOLDER, FolderCategory  },
           { ORMModels.DomainModels.GeneralPermissionCategories.DASHBOARD, DashboardCategory  },
           { ORMModels.DomainModels.GeneralPermissionCategories.REPORT, ReportCategory  },
           { ORMModels.DomainModels.GeneralPermissionCategories.EXCEL_ADD_IN, ExcelAddInCategory  },
           { ORMModels.DomainModels.GeneralPermissionCategories.WORKBOOK, WorkbookCategory  },
           { ORMModels.DomainModels.GeneralPermissionCategories.OLAP_MANAGER, OlapManagerCategory  }
        };
        // Process
        private static PermissionInfo DesignProcess = new PermissionInfo(
            name: "DESIGN_PROCESS",
            description: "");

        /// <summary>
        /// Process-level permissions start here. They are reached through
        /// ProcessPermissionCategories, whose initializer is the last one in the class, after all
        /// four process categories it holds.
        /// </summary>
        private static PermissionInfo CopyProcess = new PermissionInfo(
            name: "COPY_PROCESS",
            description: "");

        /// <summary>
        /// Third in ProcessCategory. That array swaps ManageProcessParameters ahead of
        /// ManageStoredProcedure, the reverse of their declaration order.
        /// </summary>
        private static PermissionInfo OverwriteProcess = new PermissionInfo(
            name: "OVERWRITE_PROCESS",
            description: "");
        /// <summary>
        ///     Permission info process "Manage Selection Pages"
        /// </summary>
        private static PermissionInfo ManageSelectionPage = new PermissionInfo(
            name: "MANAGE_SELECTION_PAGES",
            description: "");

        /// <summary>
        ///     Permission info process "Manage Stored Procedure"
        /// </summary>
        private static PermissionInfo ManageStoredProcedure = new PermissionInfo(
            name: "MANAGE_STORED_PROCEDURE",
            description: "");

        /// <summary>
        ///     Permission info process "Manage Process Parameters"
        /// </summary>
        private static PermissionInfo ManageProcessParameters = new PermissionInfo(
            name: "MANAGE_PROCESS_PARAMETERS",
            description: "");

        /// <summary>
        ///     Permission info process "Translate Process"
        /// </summary>
        private static PermissionInfo TranslateProcess = new PermissionInfo(
            name: "TRANSLATE_PROCESS",
            description: "");

        /// <summary>
        ///     Permission info process "Manage Info"
        /// </summary>
        private static PermissionInfo ManageInfoPage = new PermissionInfo(
            name: "MANAGE_INFO_PAGES",
            description: "");

        /// <summary>
        ///     Permission info process "View Info"
        /// </summary>
        private static PermissionInfo ViewInfoPage = new PermissionInfo(
            name: "VIEW_INFO_PAGES",
            description: "");

        /// <summary>
        ///     Permission info process "Create Process Doc"
        /// </summary>
        private static PermissionInfo CreateProcessDoc = new PermissionInfo(
            name: "CREATE_PROCESS_DOC",
            description: "");

        /// <summary>
        ///     Permission info process "View Process Doc"
        /// </summary>
        private static PermissionInfo ViewProcessDoc = new PermissionInfo(
            name: "VIEW_PROCESS_DOC",
            description: "");

        /// <summary>
        ///     Permission info process "Rename"
        /// </summary>
        private static PermissionInfo RenameProcess = new PermissionInfo(
            name: "RENAME_PROCESS",
            description: "");

        /// <summary>
        ///     Permission info process "Delete"
        /// </summary>
        private static PermissionInfo DeleteProcess = new PermissionInfo(
            name: "DELETE_PROCESS",
            description: "");

        /// <summary>
        ///     Permission info category "Process"
        /// </summary>
        private static PermissionCategoryInfo ProcessCategory = new PermissionCategoryInfo(
            name: "PROCESS",
            description: "Process category",
            category: null,
            permissions: new PermissionInfo[] {
                                                            DesignProcess,
                                                            CopyProcess,
                                                            OverwriteProcess,
                                                            ManageSelectionPage,                                           
                                                            ManageProcessParameters,
                                                            ManageStoredProcedure,
                                                            TranslateProcess,
                                                            ManageInfoPage,
                                                            ViewInfoPage,
                                                            CreateProcessDoc,
                                                            ViewProcessDoc,
                                                            RenameProcess,
                                                            DeleteProcess }
        );


        // View
        private static PermissionInfo RenameView = new PermissionInfo(
            name: "RENAME_VIEW",
            description: "");

        /// <summary>
        /// View permissions add EditPromptSelectionPageOnOpen between LockUnlockView and OpenView,
        /// and a SaveView next to SaveAsView. Save-as is named SAVE_AS_VIEW with an underscore,
        /// while the dashboard, report and workbook versions use SAVEAS_.
        /// </summary>
        private static PermissionInfo PublishForView = new PermissionInfo(
            name: "PUBLISH_FOR_VIEW",
            description: "");

        /// <summary>
        ///     Permission info view "Edit Owner"
        /// </summary>
        private static PermissionInfo EditOwnerView = new PermissionInfo(
            name: "EDIT_OWNER_VIEW",
            description: "");

        /// <summary>
        ///     Permission info view "Lock/Unlock"
        /// </summary>
        private static PermissionInfo LockUnlockView = new PermissionInfo(
            name: "LOCK_UNLOCK_VIEW",
            description: "");

        /// <summary>
        ///     Permission info view "Ouvrir la page de sélection des invites" When open view show the PromptSelectionPage
        /// </summary>
        private static PermissionInfo EditPromptSelectionPageOnOpen = new PermissionInfo(
            name: "EDIT_PROMPT_SELECTION_PAGE_ON_OPEN",
            description: "");

        /// <summary>
        ///     Permission info view "Open"
        /// </summary>
        private static PermissionInfo OpenView = new PermissionInfo(
            name: "OPEN_VIEW",
            description: "");

        /// <summary>
        ///     Permission info view "Save"
        /// </summary>
        private static PermissionInfo SaveView = new PermissionInfo(
            name: "SAVE_VIEW",
            description: "");

        /// <summary>
        ///     Permission info view "Create"
        /// </summary>
        private static PermissionInfo CreateView = new PermissionInfo(
            name: "CREATE_VIEW",
            description: "");

        /// <summary>
        ///     Permission info view "Save As"
        /// </summary>
        private static PermissionInfo SaveAsView = new PermissionInfo(
            name: "SAVE_AS_VIEW",
            description: "");

        /// <summary>
        ///     Permission info view "Delete"
        /// </summary>
        private static PermissionInfo DeleteView = new PermissionInfo(
            name: "DELETE_VIEW",
            description: "");

        /// <summary>
        ///     Permission info view "Subscribe"
        /// </summary>
        private static PermissionInfo SubscribeView = new PermissionInfo(
            name: "SUBSCRIBE_VIEW",
            description: "");

        /// <summary>
        /// The name is SUBSCRIBE_OTHER_EMAILS with no VIEW suffix, unlike the dashboard, report and
        /// workbook versions, so suffix-based matching misses it. In ViewCategory it sits between
        /// SubscribeView and EditCommentView.
        /// </summary>
        private static PermissionInfo SubscribeOtherEmails = new PermissionInfo(
            name: "SUBSCRIBE_OTHER_EMAILS",
            description: "");

        /// <summary>
        ///     Permission info view "Edit Comment"
        /// </summary>
        private static PermissionInfo EditCommentView = new PermissionInfo(
            name: "EDIT_COMMENT_VIEW",
            description: "");

        /// <summary>
        ///     Permission info view "Export"
        /// </summary>
        private static PermissionInfo ExportView = new PermissionInfo(
            name: "EXPORT_VIEW",
            description: "");

        /// <summary>
        ///     Permission info view "Print"
        /// </summary>
        private static PermissionInfo PrintView = new PermissionInfo(
            name: "PRINT_VIEW",
            description: "");

        /// <summary>
        ///     Permission info view "Force DataEntry" Authorized datasources for upload will be display
        /// </summary>
        private static PermissionInfo UseDataEntry = new PermissionInfo(
            name: "USE_DATA_ENTRY",
            description: "");

        /// <summary>
        ///     Permission info category "View"
        /// </summary>
        private static PermissionCategoryInfo ViewCategory = new PermissionCategoryInfo(
            name: "VIEW",
            description: "View category",
            category: null,
            permissions: new PermissionInfo[] { RenameView,
                                                         PublishForView,
                                                         EditOwnerView,
                                                         LockUnlockView,
                                                         EditPromptSelectionPageOnOpen,
                                                         OpenView,
                                                         SaveView,
                                                         CreateView,
                                                         SaveAsView,
                                                         DeleteView,
                                                         SubscribeView,
                                                         SubscribeOtherEmails,
                                                         EditCommentView,
                                                         ExportView,
                                                         PrintView,
                                                         UseDataEntry }
        );

        /// <summary>
        /// The calculated column category's Name is CALCULATEDCOLUMN, while its dictionary key is
        /// CALCULATED_COLUMN. The enum key and the category Name are separate strings and need not
        /// agree.
        /// </summary>
        private static PermissionInfo CreateCalculatedColumns = new PermissionInfo(
            name: "CREATE_CALCULATED_COLUMNS",
            description: "");

        /// <summary>
        /// Create, edit and delete appear in CalculatedColumnCategory in the same order they are
        /// declared.
        /// </summary>
        private static PermissionInfo EditCalculatedColumns = new PermissionInfo(
            name: "EDIT_CALCULATED_COLUMNS",
            description: "");

        /// <summary>
        /// Declared last before CalculatedColumnCategory, which reads all three values when its
        /// array is built.
        /// </summary>
        private static PermissionInfo DeleteCalculatedColumns = new PermissionInfo(
            name: "DELETE_CALCULATED_COLUMNS",
            description: "");

        /// <summary>
        ///     Permission info category "Calculated Column"
        /// </summary>
        private static PermissionCategoryInfo CalculatedColumnCategory = new PermissionCategoryInfo(
            name: "CALCULATEDCOLUMN",
            description: "Calculated column category",
            category: null,
            permissions: new PermissionInfo[] { CreateCalculatedColumns,
                                                          EditCalculatedColumns,
                                                          DeleteCalculatedColumns }
        );

        /// <summary>
        /// The first seven filter permissions follow the object pattern (create, save, rename,
        /// publish, edit owner, lock/unlock, delete) with a FILTER_ITEM suffix. The rest (apply
        /// predefined, filtering functions, advanced filter, remove) carry no such suffix.
        /// </summary>
        private static PermissionInfo CreateFilterItem = new PermissionInfo(
            name: "CREATE_FILTER_ITEM",
            description: "");

        /// <summary>
        /// Second in FilterCategory; its array keeps the same order as these declarations.
        /// </summary>
        private static PermissionInfo SaveFilterItem = new PermissionInfo(
            name: "SAVE_FILTER_ITEM",
            description: "");

        /// <summary>
        /// Rename, publish, edit owner and lock/unlock follow here in the same order FilterCategory
        /// lists them.
        /// </summary>
        private static PermissionInfo RenameFilterItem = new PermissionInfo(
            name: "RENAME_FILTER_ITEM",
            description: "");

        /// <summary>
        /// Uses the same PUBLISH_FOR_ prefix as the dashboard, report, workbook and view
        /// permissions, with FILTER_ITEM as the object part.
        /// </summary>
        private static PermissionInfo PublishForFilterItem = new PermissionInfo(
            name: "PUBLISH_FOR_FILTER_ITEM",
            description: "");

        /// <summary>
        ///     Permission info filter "Edit Owner"
        /// </summary>
        private static PermissionInfo EditOwnerFilterItem = new PermissionInfo(
            name: "EDIT_OWNER_FILTER_ITEM",
            description: "");

        /// <summary>
        ///     Permission info filter "Lock/Unlock"
        /// </summary>
        private static PermissionInfo LockUnlockFilterItem = new PermissionInfo(
            name: "LOCK_UNLOCK_FILTER_ITEM",
            description: "");

        /// <summary>
        /// Listed between LockUnlockFilterItem and DeleteFilterItem, matching its declaration
        /// position.
        /// </summary>
        private static PermissionInfo ApplyPredefinedFilters = new PermissionInfo(
            name: "APPLY_PREDEFINED_FILTERS",
            description: "");

        /// <summary>
        /// Comes after ApplyPredefinedFilters here, whereas the delete permissions of the other
        /// object categories follow save-as.
        /// </summary>
        private static PermissionInfo DeleteFilterItem = new PermissionInfo(
            name: "DELETE_FILTER_ITEM",
            description: "");

        /// <summary>
        /// Has the same name string, USE_FILTERING_FUNCTIONS, as UseFilteringFunctions in
        /// DashboardCategory, but it is a separate instance. The ForProcess suffix exists only on
        /// the field, so a name alone cannot show which of the two a grant refers to.
        /// </summary>
        private static PermissionInfo UseFilteringFunctionsForProcess = new PermissionInfo(
            name: "USE_FILTERING_FUNCTIONS",
            description: "");

        /// <summary>
        /// Declared and listed tenth of eleven in FilterCategory, just before RemoveFilter.
        /// </summary>
        private static PermissionInfo EditAdvancedFilter = new PermissionInfo(
            name: "EDIT_ADVANCED_FILTER",
            description: "");

        /// <summary>
        /// Same REMOVE_FILTER name as RemoveFilterForDashboard. It is the last entry of
        /// FilterCategory and is declared above that category so the array reads a non-null value.
        /// </summary>
        private static PermissionInfo RemoveFilter = new PermissionInfo(
            name: "REMOVE_FILTER",
            description: "");

        /// <summary>
        ///     Permission info category "Filter"
        /// </summary>
        private static PermissionCategoryInfo FilterCategory = new PermissionCategoryInfo(
            name: "FILTER",
            description: "Filter category",
            category: null,
            permissions: new PermissionInfo[] { CreateFilterItem,
                                                         SaveFilterItem,
                                                         RenameFilterItem,
                                                         PublishForFilterItem,
                                                         EditOwnerFilterItem,
                                                         LockUnlockFilterItem,
                                                         ApplyPredefinedFilters,
                                                         DeleteFilterItem,
                                                         UseFilteringFunctionsForProcess,
                                                         EditAdvancedFilter,
                                                         RemoveFilter }
        );

        /// <summary>
        ///     Dictionary of process permission categories
        /// </summary>
        public static Dictionary<ProcessPermissionCategories, PermissionCategoryInfo> ProcessPermissionCategories = new Dictionary<ProcessPermissionCategories, PermissionCategoryInfo>()
        {
           { ORMModels.DomainModels.ProcessPermissionCategories.PROCESS, ProcessCategory },
           { ORMModels.DomainModels.ProcessPermissionCategories.VIEW, ViewCategory },
           { ORMModels.DomainModels.ProcessPermissionCategories.CALCULATED_COLUMN, CalculatedColumnCategory },
           { ORMModels.DomainModels.ProcessPermissionCategories.FILTER, FilterCategory }
        };
    }

    /// <summary>
    /// The constructor fixes Name and Description, and the private setters stop outside code from
    /// reassigning them. One instance can therefore sit in a category list while readers only read
    /// it.
    /// </summary>
    public class PermissionInfo
    {
        /// <summary>
        /// Stores both arguments as given without any check, so a null name is accepted and kept.
        /// </summary>
        public PermissionInfo(string name, string description)
        {
            Name = name;
            Description = description;
        }

        /// <summary>
        /// The permission's identity as text. In Permissions two separate instances can carry equal
        /// Name values (REMOVE_FILTER and USE_FILTERING_FUNCTIONS). PermissionInfo does not
        /// override Equals, so comparing instances and comparing names give different answers for
        /// those pairs.
        /// </summary>
        public string Name { get; private set; }
        /// <summary>
        /// Stored as passed; the constructor applies no default or check.
        /// </summary>
        public string Description { get; private set; }
    }

    /// <summary>
    /// Groups permissions under a name. Categories has room for nested categories, although the
    /// constructor only keeps the reference it is given.
    /// </summary>
    public class PermissionCategoryInfo
    {
        /// <summary>
        /// Because permissions is a params array, callers may pass an array, as Permissions does,
        /// or the PermissionInfo values one by one. Passing none gives an empty array and so an
        /// empty list.
        /// </summary>
        public PermissionCategoryInfo(string name, string description, List<PermissionCategoryInfo> category, params PermissionInfo[] permissions)
        {
            Name = name;
            Description = description;
            // Stored as passed, with no copy and no null check. Every category built in
            // Permissions passes null here, so Categories is null for all of them.
            Categories = category;
            // Copies the array into a new List, so later changes to the caller's array do not show
            // up in the category. A null array, which arrives only when a caller passes null
            // explicitly, gives an empty list instead of null. The order and any duplicates are
            // kept as given.
            ListOfPermissions = permissions != null ? new List<PermissionInfo>(permissions) : new List<PermissionInfo>();
        }

        /// <summary>
        /// Need not match the enum key that points to this category in Permissions: EXCEL_ADD_IN
        /// maps to a category named EXCELADDIN, and CALCULATED_COLUMN to CALCULATEDCOLUMN.
        /// </summary>
        public string Name { get; private set; }
        public string Description { get; private set; }

        /// <summary>
        /// Holds nested categories, but nothing here links a child back to its parent or fills this
        /// list.
        /// </summary>
        public List<PermissionCategoryInfo> Categories { get; private set; }

        /// <summary>
        /// The setter is private, yet the getter returns the list object itself. Add or Remove
        /// through it changes the category for every holder of the same PermissionCategoryInfo,
        /// including the instances held in the Permissions dictionaries.
        /// </summary>
        public List<PermissionInfo> ListOfPermissions { get; private set; }
    }
}
