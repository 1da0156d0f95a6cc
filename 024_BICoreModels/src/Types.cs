/*
 * Declares the shared enumerations and one constant for chart and map kinds, filter and
 * restriction operators, data source and column types, scheduling day masks, installation template
 * options and display settings. No logic runs here. Each type is a plain value set, so the number
 * behind each member is its contract. Members without an explicit value are numbered from zero in
 * declaration order, so inserting or reordering one shifts every later value and changes the
 * meaning of any number already stored or exchanged. Several enums describe the same concept in a
 * different order, so converting between them must go by name rather than by numeric cast.
 */
using System;
using System.Linq;
using System.Text.Json.Serialization;
using Newtonsoft.Json;
using System.Globalization;

namespace BICoreModels
{
	/// <summary>
	/// Member names are lowercase, so ToString and a case-sensitive Enum.Parse use exactly these
	/// spellings. normal is 0, so a field that was never set holds it.
	/// </summary>
	public enum ComplexSparklineStyle
	{
		normal,
		smooth,
		step
	}
	public enum ComplexSparklineType
	{
		line,
		area,
		column,
		bar,
	}
	public enum ComplexSparklineMarkerType
	{
		circle,
		square,
		triangle
	}
	/// <summary>
	/// Values follow position, solid 0 through longdashdotdot 6.
	/// </summary>
	public enum ComplexSparklineDashType
	{
		solid,
		dot,
		dash,
		longdash,
		dashdot,
		longdashdot,
		longdashdotdot
	}

	/// <summary>
	/// Undefined is 0, so a default-initialized field reads as Undefined. Later members follow by
	/// position, for example Workbook is 17 and WorkbookDatasourceWriteback is 20.
	/// </summary>
	public enum InstallationObjectType {
		Undefined, Process, 	Prompt, DashBoard, GlobalVariable, GlobalParameter, SQLScript,	AppLink, 			MappingLanguageDictionary,	View, Folder, 	DashBoardFolder, Report, Cube, OlapDataSource, ReportFolder, GlobalSelectionPage, Workbook, WorkbookFolder, WorkbookDrillDownProfile, WorkbookDatasourceWriteback,
	}

	/// <summary>
	/// INVALID is 0, OLDER 1, VALID 2 and NEWER 3, so an unset value reads as INVALID.
	/// </summary>
	public enum ImportTemplateStructureVersionValidity
	{
		INVALID, OLDER, VALID,	NEWER
	}

	/// <summary>
	/// GuidNotAvailableInCP is 0 and is what an unset field holds. ScriptExecution is 5.
	/// </summary>
	public enum InstallationObjectImportType
	{
		GuidNotAvailableInCP,	UpdateOrAddNewID,	AddNewID,	Update,	VersionMigration, ScriptExecution
	}
	/// <summary>
	/// This is not a flags enum: values run by position from SAME 0 to AUTL 10, across both source
	/// lines. RWX is its own value 2, not R | W | X, which would be 6 | 7 | 8 = 15.
	/// </summary>
	public enum ISeriesDataAuthorities {	SAME, NONE, RWX,	RX	, RW,	WX	,R
		,W	,X	,EXCLUDE	,AUTL
	}

	/// <summary>
	/// Pdf is 0, so an unset value means Pdf, not None, which is 11. Jpg and Jpeg are distinct
	/// members, 14 and 15.
	/// </summary>
	public enum FormatType
	{
		Pdf, Html, Excel, Excel_xls, Word, Pptx, Link, Csv, Png, ExcelAddin, Xml, None, Excel_xlsm, ExternalLink, Jpg,Jpeg,Gif
	}

	/// <summary>
	/// By position, None is 0 and Trillion is 4. No multiplier is stored on the members, so the
	/// scale factor belongs to whatever code reads them.
	/// </summary>
	public enum DisplayUnits { None, Thousands, Millions, Billions, Trillion }

	/// <summary>
	/// NoError is -1 and GenericError is 0, so a default ErrorCode reads as GenericError, not
	/// NoError. Codes are spaced by tens, so Enum.IsDefined rejects in-between numbers such as 15.
	/// </summary>
	public enum ErrorCode
	{
		NoError = -1, GenericError = 0, WorkSheetNotFound = 10, CellOutsiderange = 20, LoginError = 30, DirectoryMissing = 40, FileNotFound = 50
	}

	/// <summary>
	/// XSmall 0 through XLarge 4 ascend in declaration order, so numeric comparison follows the
	/// size order.
	/// </summary>
	public enum FontSize { XSmall, Small, Medium, Large, XLarge }

	public enum FeatureType
	{
		landscape, road, water
	}

	/// <summary>
	/// The explicit Int32 base is the same as the default. Members are numbered by position across
	/// all the following source lines, and the line breaks have no effect. Appending keeps every
	/// existing number, while inserting shifts all later ones.
	/// </summary>
	public enum FeatureEnum : Int32
	{
		GLOBAL_PARAMETERS, SUGGESTED_LINKS, IMPORT_V2, OLAP_MANAGER_2_0, SECURITY_AND_LICENCE, CALTETIX_JOBS_UPDATE, LOGGING, LOGGING_ALTER_TABLE, EXCEL_PUBLISH, REPORT_DESIGNER, SEC_GROUPS_UPDATE,
		CHANGE_BIP43_BIP44_LANGUAGE_FIELD, MULTILANG, ADD_SUBTYPE_COLUMN_IN_BIP14, INSERT_SUBTYPE_INTO_BIP14, DASHBOARD, REPORTV2, CONVERT_OLD_REPORTS, VIEWER_ONLY,
		UPDATE_FAVORITES_SUBTYPES, DISTR_EXCEL_ADDIN_UPDATE, PROCESS_DOCUMENTATION, INCREASE_MULTILANG_DESCRIPTION_LENGTH, CREATE_NOTIFICATIONS_STRUCTURE, PROCESS_SELECTION_PAGES, GLOBAL_SP_PROMPTS,
		RESAVE_ALL_PROCESSES, ADD_INSTALLED_VERSION_IN_ID_TO_GUID_MAPPING, PROCESS_PARAMETERS, AUDIT_TABLES, USER_LAST_UPDATE, FIX_MULTILANG_TABLE, UPDATE_DASHBOARD_FILTERING_TILE, UPGRADE_DASHBOARD_DESIGNER,
		ADD_CALTETIX_ADDINEXCEL_FILE_PROTECTION, ADD_ENV_ID_AND_ID_TO_LOGGING_TABLES, UPGRADE_DASHBOARD_DOCKABLE_FILTER, SCHEDULER_CC_BCC_EMAILS, ADD_SEC_USERS_DOMAIN_ID, 
		INCREASE_MULTLANG_PROCESSID_COLUMN_SIZE, OLAP_DATE_TRACKING, EXCEL_DISTRIBUTION_TIMEOUT, SCHEDULER_REPORT_CONSOLIDATION, OLAP_DATASOURCE_GROUP_BY, UPDATE_MISSING_OWNER, REPORT_FREEZE_GROUP_COLUMN,
		REPORT_SPLIT_GROUP_DESCRIPTION, ADD_ADMIN_USER_TYPE_COLUMN, ADD_REPORT_NEGATIVE_FORMAT, ADD_APPLY_RESTRICTION_ON_FILTERING_PANEL, REPORTING_TREE, NEW_PAGE_SETUP,
		UPGRADE_BIP10_OWNER10_MAX_LENGTH, UPGRADE_REPORTING_TREE_NODE_VALUE_MAX_LENGTH, UPGRADE_BIP14_COLUMNS_MAX_LENGTH, UPDATE_OLAP_JOB_CRONS_EXPRESSION_FIELD, MODIFY_INTERVAL_60_CRONS_EXPRESSION, ADD_REPORTING_TREE_COMMENT, USE_HASHING_FOR_PASSWORD, AUTH, ADD_IS_NOT_CONTAINING_NULL_IN_CUBE,
		ADD_USE_COLUMN_STORE_IN_CUBE, ADD_DASHBOARD_FILTERING_PANEL_LOCATION, WORKBOOK_ITEM, ADDITIONAL_OLAP_MANAGER_PERMISSIONS, CONVERT_LASTCALL_TO_TIMESTAMP_FOR_ORACLE, ADD_DISABLE_INDEX_DURING_REFRESH_IN_CUBE,
		FIX_REPORTING_TREE_COMMENT_COLUMN, ADD_DETAILED_DISTRIBUTION_LOGS, ADD_EDIT_ADVANCED_FILTER_ROLE, WORKBOOK_FOLDER_OWNERSHIP, WORKBOOK_RIBBON_PERMISSION, WORKBOOK_SJS, ADD_JOBVIEW_CUSTOM_NAME, WORKBOOK_DRILLDOWN,
		ADD_JOBADDIN_CUSTOM_NAME, WORKBOOK_DATA_EXTRACTION, FIX_GLOBAL_PARAMETERS_IMPORT, ADD_DASHBOARD_FILTERING_TILE_MULTISELECT, DRATALIA_LITE, WORKBOOK_DISTRIBUTION, ADD_JOBVIEW_EXECUTE_STORED_PROCEDURES, AUTH_INDEX_UPDATE, EXTERNAL_LOCATIONS,
		OLAP_AUTODEACTIVATE_ON_FAILURE, WORKBOOK_DUPLICATOR, OLAP_JOB_MACHINE_IDENTIFICATION, REMOVE_FILTER_PERMISSION, CHATBOT, PROFILE_PICTURE, ENVIRONMENT_PROPERTIES, CHATBOT_DASHBOARD, NEW_DASHBOARD_SIZE, DASHBOARD_TILE_SIZE,DASHBOARD_TILE_TITLE, CHATBOT_USER_MANAGEMENT, DASHBOARD_ADVANCED_STYLE ,BILICENSE_MIGRATION, CHANGE_USER_TYPE_HANDLING, LICENSE_AGREEMENT,
		CLEANUP_MULTLANGRESOURCES_DUPLICATES, TABLE_FOR_CP_CONFIG, CONCURRENT_USERS_RECONNECT, IMPERSONATED_BY_COLUMN, DISTRIBUTION_SCHEDULER_SCHEDULE_STORAGE,CONCURRENT_USERS_LOGIN_GATING
	}

	/// <summary>
	/// None is 0 and Date is 1.
	/// </summary>
	public enum GlobalParameterDataType { None, Date }
	/// <summary>
	/// Integer is 0, so an unset data type reads as Integer.
	/// </summary>
	public enum GlobalVariableDataType
	{
		Integer,			Decimal,			Boolean,			Text,			DateTime,			Date
	}

	/// <summary>
	/// Each filter variant is a separate member, not a flag added to its base kind. Report is 0 and
	/// SparklineFilter is 18.
	/// </summary>
	public enum RestrictionType { Report, Worksheet, Chart, Gauge, Map, VectorMap, WorksheetFilter, ChartFilter, ReportFilter, GaugeFilter, MapFilter, VectorMapFilter, DynamicLabel_Filter, DynamicLabel, TreeMap, TreeMapFilter, ControlFilter, Sparkline, SparklineFilter }
	/// <summary>
	/// The implicit values 0 to 13 line up with the explicit numbers of OperatorsGlobal and the
	/// other operator enums, for example NotContaining is 9, like NOT_CONTAIN_9.
	/// </summary>
	public enum GlobalRestrictionOperator
	{
		EqualTo,			NotEqualTo,			GreaterThan,			GreaterThanOrEqualTo,			LessThan,			LessThanOrEqualTo,			Between,			NotBetween,			Containing,
		NotContaining,			BeginningWith,			EndingWith,			In,			NotIn
	}
	/// <summary>
	/// Only none is given an explicit 0. The rest continue by position, minute 1 through year 5.
	/// </summary>
	public enum IntervalType
	{
		none = 0,
		minute,
		day,
		week,
		month,
		year
	}
	/// <summary>
	/// This is a bit mask of days one to thirty-one plus DLast. D1 through D31 occupy bits 0 to 30,
	/// each double the previous, so Dn equals 1 &lt;&lt; (n - 1), for example D10 = 1 &lt;&lt; 9 =
	/// 512.
	/// </summary>
	[Flags]
	public enum Days
	{
		/// <summary>
		/// HasFlag(Days.None) returns true for any value, so test for an empty mask by comparing
		/// with None instead.
		/// </summary>
		None = 0,
		D1 = 1,
		D2 = 2,
		D3 = 4,
		D4 = 8,
		D5 = 16,
		D6 = 32,
		D7 = 64,
		D8 = 128,
		D9 = 256,
		D10 = 512,
		D11 = 1024,
		D12 = 2048,
		D13 = 4096,
		D14 = 8192,
		D15 = 16384,
		D16 = 32768,
		D17 = 65536,
		D18 = 131072,
		D19 = 262144,
		D20 = 524288,
		D21 = 1048576,
		D22 = 2097152,
		D23 = 4194304,
		D24 = 8388608,
		D25 = 16777216,
		D26 = 33554432,
		D27 = 67108864,
		D28 = 134217728,
		D29 = 268435456,
		D30 = 536870912,
		D31 = 1073741824,
		/// <summary>
		/// DLast is int.MinValue, the sign bit, so any mask containing it is negative and a test
		/// such as value &gt; 0 does not detect that bits are set. Example: D1 | D15 | DLast = 1 +
		/// 16384 + int.MinValue = -2147467263.
		/// </summary>
		DLast = int.MinValue,
		/// <summary>
		/// -1 sets all 32 bits, which is exactly D1 through D31 together with DLast, so All equals
		/// the union of every named member.
		/// </summary>
		All = -1
	}

	/// <summary>
	/// First through Fourth use bits 0 to 3 and Last uses bit 4.
	/// </summary>
	[Flags]
	public enum DaysOrdinal
	{
		None = 0,
		First = 1,
		Second = 2,
		Third = 4,
		Fourth = 8,
		Last = 16,
		/// <summary>
		/// -1 also sets every bit above Last, so All is not equal to First | Second | Third |
		/// Fourth | Last, which is 31. An equality test against All matches only -1, while masking
		/// a value with All keeps all of its bits.
		/// </summary>
		All = -1
	}

	/// <summary>
	/// Its single member INNER is 0, the same number as JOIN_TYPE.INNER.
	/// </summary>
	public enum INNER_JOIN
	{
		INNER = 0
	}
	/// <summary>
	/// LEFT 1 and LEFT_OUTER 4 are distinct values, and likewise RIGHT and FULL against their
	/// _OUTER forms, so code that treats them alike must check both.
	/// </summary>
	public enum JOIN_TYPE
	{
		INNER,
		LEFT,
		RIGHT,
		FULL,
		LEFT_OUTER,
		RIGHT_OUTER,
		FULL_OUTER
	}
	/// <summary>
	/// Numbering starts at 1 and no member has 0, so default(DataSourceType) is an unnamed value:
	/// Enum.IsDefined returns false for it and ToString gives "0".
	/// </summary>
	public enum DataSourceType
	{
		ISERIES = 1,
		ACCESS = 2,
		SQLSERVER = 3,
		ORACLE = 4,
		SNOWFLAKE = 5,
		OLEDB = 6,
		ODBCSQLSERVER = 7,
		ODBCORACLE = 8,
		ODBCJET = 9,
		ODBC_MYSQL = 10,
		ODBC_ACCESS = 11,
		ODBC_EXCEL = 12,
		ODBC_PERVASIVE = 13,
		ODBC_POSTGRESQL = 14,
		DSN = 15,
		MYSQL = 16,
		ANALYSISSERVICES = 17,
		ODBC_TERADATA = 18,
		ODBC_NETSUITE = 19,
		ACUMATICA = 20,
		SAGE_INTACCT = 21,
		ODOO = 22,
		AZURE_SQL_DATA_WAREHOUSE = 23
	}

	/// <summary>
	/// Numbered from 0, so SQLSERVER is the default and UNKNOWN is 5. Numbers do not match
	/// DataSourceType, where SQLSERVER is 3.
	/// </summary>
	public enum DatabaseType
	{
		SQLSERVER,
		DB2,
		ACCESS,
		ORACLE,
		SNOWFLAKE,
		UNKNOWN,
		ACUMATICA,
		SAGE_INTACCT
	}

	/// <summary>
	/// The order differs from DotNetDataTypes: Int64 is 0 here but 2 there. CharArray and Xml have
	/// no counterpart there, so conversion has to go by name and handle unmatched members.
	/// </summary>
	public enum DotNet4DataType
	{
		Int64,
		Int32,
		Int16,
		ByteArray,
		Boolean,
		String,
		CharArray,
		DateTime,
		Decimal,
		Double,
		Single,
		Object,
		Byte,
		Guid,
		Xml,
		TimeSpan,
		DateTimeOffset
	}
	/// <summary>
	/// IDENTITY is 0 and ROWGUID is 1.
	/// </summary>
	public enum IDENTITY_ROWGUID
	{
		IDENTITY,ROWGUID
	}

	/// <summary>
	/// LOOP is 0 and REMOTE is 3.
	/// </summary>
	public enum JOIN_HINT
	{
		LOOP,
		HASH,
		MERGE,
		REMOTE
	}
    /// <summary>
    /// Web is 0 and is the default. None is last, at 3.
    /// </summary>
    public enum EngineType
    {
        Web,
        Addin,
        StaticPage,
        None
    }

    #region DotNetDataTypes
    /// <summary>
    /// Same order as COLUMN_DATA_TYPE, so a numeric cast between them maps ByteArray 7 to Binary 7
    /// and every other member to its namesake.
    /// </summary>
    public enum DotNetDataTypes
    {
		Int16,
		Int32,
		Int64,
		Double,
		Decimal,
		Single,
		Byte,
		ByteArray,
		Boolean,
		String,
		DateTime,
		DateTimeOffset,
		TimeSpan,
		Guid,
		Object,	
    }
    #endregion

	/// <summary>
	/// NONE is 0, so an unset field type reads as NONE.
	/// </summary>
	public enum CustomCalculFieldType
	{
		NONE,
		NUMERIC,
		INTEGER,
		DATE,
		TIME,
		DATETIME,
		CHAR
	}

	/// <summary>
	/// Update is 0, so an unset operation reads as Update, not Skip, which is 2.
	/// </summary>
	public enum InstallationTemplateOperations
	{
		Update,
		Add,
		Skip
	}

	/// <summary>
	/// BIP10 is 0 and WORKBOOK is 3.
	/// </summary>
	public enum InstallationTemplateMultiLangType
	{
		BIP10,
		BIP14,
		REPORT,
		WORKBOOK
	}
	/// <summary>
	/// TakeZip is 0 and is the default choice.
	/// </summary>
	public enum InstallationTemplateFolderImportOperation
	{
		TakeZip,
		TakeCP
	}

	/// <summary>
	/// As a const, the value is compiled into each assembly that references it, so those assemblies
	/// must be rebuilt to see a change.
	/// </summary>
	public static class InstallationTemplateSettings
	{
		/// <summary>
		/// Versionning of the installation template structure.
		/// </summary>
		public const int TemplateStructureVersion = 7;
	}

	/// <summary>
	/// None is 0 and Title is 3.
	/// </summary>
	public enum ContentType
	{
		None,
		Worksheet,
		CustomControl,
		Title
	}

	/// <summary>
	/// Declared out of numeric order: NormalContent is 0, so it is the default, and numeric order
	/// is Normal &lt; Small &lt; Large rather than size order.
	/// </summary>
	public enum ContentState
	{
		SmallContent = 1,
		NormalContent = 0,
		LargeContent = 2
	}

	/// <summary>
	/// Vertical is 0 and is the default. None is 2.
	/// </summary>
	public enum ContainerOrientation
	{
		Vertical, Horizontal, None
	}

	/// <summary>
	/// The explicit values 0, 1 and 2 match the implicit ones, so only renaming or reordering would
	/// change meaning.
	/// </summary>
	public enum HorizontalAlign
	{
		Left = 0,
		Center = 1,
		Right = 2
	}

	/// <summary>
	/// Bottom is 0 and is the default position.
	/// </summary>
	public enum LegendPosition
	{
		Bottom, Left, Right, Top
	}

	/// <summary>
	/// Each member carries a DescriptionAttribute with a hyphenated text that is separate from its
	/// number. Series kinds use 0 to 64, vector maps use 90 to 126 and 150, and gauges use 151 to
	/// 153. Numbers in the gaps 65 to 89 and 127 to 149 have no member.
	/// </summary>
	public enum CommandCenterTypeViewSubType
	{
		[System.ComponentModel.Description("none")] None = 0,
		[System.ComponentModel.Description("stacked-bar-series-definition")]  StackedBarSeriesDefinition = 1,
		[System.ComponentModel.Description("stacked-bar-100-series-definition")]  StackedBar100SeriesDefinition =2,
		[System.ComponentModel.Description("horizontal-bar-series-definition")]  HorizontalBarSeriesDefinition =3,
		[System.ComponentModel.Description("horizontal-stacked-bar-series-definition")]  HorizontalStackedBarSeriesDefinition=4,
		[System.ComponentModel.Description("horizontal-stacked-bar-100-series-definition")]  HorizontalStackedBar100SeriesDefinition=5,
		[System.ComponentModel.Description("line-series-definition")]  LineSeriesDefinition=6,
		[System.ComponentModel.Description("stacked-line-series-definition")]  StackedLineSeriesDefinition=7,
		[System.ComponentModel.Description("pie-series-definition")]  PieSeriesDefinition=8,
		[System.ComponentModel.Description("doughnut-series-definition")]  DoughnutSeriesDefinition=9,
		[System.ComponentModel.Description("spline-series-definition")] SplineSeriesDefinition=10,
		[System.ComponentModel.Description("spline-area-series-definition")] SplineAreaSeriesDefinition=11,
		[System.ComponentModel.Description("spline-range-series-definition")]  SplineRangeSeriesDefinition=12,
		[System.ComponentModel.Description("stacked-spline-area-series-definition")] StackedSplineAreaSeriesDefinition=13,
		[System.ComponentModel.Description("stacked-spline-area-100-series-definition")]  StackedSplineArea100SeriesDefinition=14,
		[System.ComponentModel.Description("scatter-series-definition")]  ScatterSeriesDefinition=15,
		[System.ComponentModel.Description("area-series-definition")]  AreaSeriesDefinition=16,
		[System.ComponentModel.Description("stacked-area-series-definition")]  StackedAreaSeriesDefinition=17,
		[System.ComponentModel.Description("stacked-area-100-series-definition")]  StackedArea100SeriesDefinition=18,
		[System.ComponentModel.Description("bubble-series-definition")]  BubbleSeriesDefinition=19,
		[System.ComponentModel.Description("candle-stick-series-definition")]  CandleStickSeriesDefinition=20,
		[System.ComponentModel.Description("range-series-definition")]  RangeSeriesDefinition=21,
		[System.ComponentModel.Description("range-bar-series-definition")] RangeBarSeriesDefinition=22,
		[System.ComponentModel.Description("horizontal-range-bar-series-definition")]  HorizontalRangeBarSeriesDefinition=23,
		[System.ComponentModel.Description("step-area-series-definition")] StepAreaSeriesDefinition=24,
		[System.ComponentModel.Description("step-line-series-definition")] StepLineSeriesDefinition=25,
		[System.ComponentModel.Description("stick-series-definition")]  StickSeriesDefinition=26,
		[System.ComponentModel.Description("bar-series-definition")]  BarSeriesDefinition=27,
		[System.ComponentModel.Description("funnel-series-definition")]  FunnelSeriesDefinition=28,
		[System.ComponentModel.Description("radar-line-series-definition")] RadarLineSeriesDefinition=29,
		[System.ComponentModel.Description("radar-spline-series-definition")]  RadarSplineSeriesDefinition=30,
		[System.ComponentModel.Description("radar-area-series-definition")]  RadarAreaSeriesDefinition=31,
		[System.ComponentModel.Description("radar-column-series-definition")]  RadarColumnSeriesDefinition=32,
		[System.ComponentModel.Description("polar-line-series-definition")]  PolarLineSeriesDefinition=33,
		[System.ComponentModel.Description("polar-spline-series-definition")] PolarSplineSeriesDefinition=34,
		[System.ComponentModel.Description("polar-area-series-definition")]  PolarAreaSeriesDefinition=35,
		[System.ComponentModel.Description("polar-scatter-series-definition")]  PolarScatterSeriesDefinition=36,
		[System.ComponentModel.Description("waterfall-series-definition")]  WaterfallSeriesDefinition=37,
		[System.ComponentModel.Description("radar-spline-area-series-definition")] RadarSplineAreaSeriesDefinition=38,
		[System.ComponentModel.Description("polar-spline-area-series-definition")] PolarSplineAreaSeriesDefinition=39,
		[System.ComponentModel.Description("horizontal-waterfall-series-definition")] HorizontalWaterfallSeriesDefinition=40,
		[System.ComponentModel.Description("stacked-line-100-series-definition")] StackedLine100SeriesDefinition=41,
		[System.ComponentModel.Description("stacked-spline-series-definition")] StackedSplineSeriesDefinition=42,
		[System.ComponentModel.Description("stacked-spline-100-series-definition")] StackedSpline100SeriesDefinition=43,
		[System.ComponentModel.Description("stacked-step-line-series-definition")] StackedStepLineSeriesDefinition=44,
		[System.ComponentModel.Description("stacked-step-line-100-series-definition")]  StackedStepLine100SeriesDefinition=45,
		[System.ComponentModel.Description("stacked-step-area-series-definition")] StackedStepAreaSeriesDefinition=46,
		[System.ComponentModel.Description("stacked-step-area-100-series-definition")]  StackedStepArea100SeriesDefinition=47,
		[System.ComponentModel.Description("stacked-radar-line-series-definition")] StackedRadarLineSeriesDefinition=48,
		[System.ComponentModel.Description("stacked-radar-line-100-series-definition")] StackedRadarLine100SeriesDefinition=49,
		[System.ComponentModel.Description("stacked-radar-spline-series-definition")] StackedRadarSplineSeriesDefinition=50,
		[System.ComponentModel.Description("stacked-radar-spline-100-series-definition")] StackedRadarSpline100SeriesDefinition=51,
		[System.ComponentModel.Description("stacked-radar-area-series-definition")] StackedRadarAreaSeriesDefinition=52,
		[System.ComponentModel.Description("stacked-radar-area-100-series-definition")] StackedRadarArea100SeriesDefinition=53,
		[System.ComponentModel.Description("stacked-radar-spline-area-series-definition")] StackedRadarSplineAreaSeriesDefinition=54,
		[System.ComponentModel.Description("stacked-radar-spline-area-100-series-definition")] StackedRadarSplineArea100SeriesDefinition=55,
		[System.ComponentModel.Description("stacked-radar-column-series-definition")] StackedRadarColumnSeriesDefinition=56,
		[System.ComponentModel.Description("stacked-radar-column-100-series-definition")] StackedRadarColumn100SeriesDefinition=57,
		[System.ComponentModel.Description("scatter-line-series-definition")] ScatterLineSeriesDefinition=58,
		[System.ComponentModel.Description("scatter-spline-series-definition")] ScatterSplineSeriesDefinition=59,
		[System.ComponentModel.Description("box-plot-series-definition")] BoxPlotSeriesDefinition=60,
		[System.ComponentModel.Description("stock-series-definition")] StockSeriesDefinition=61,
		[System.ComponentModel.Description("combo-series-definition")] ComboSeriesDefinition=62,
		[System.ComponentModel.Description("bullet-series-definition")] BulletSeriesDefinition=63,
		[System.ComponentModel.Description("horizontal-bullet-series-definition")] HorizontalBulletSeriesDefinition = 64,
		
		/// <summary>
		/// Vector maps restart at 90, leaving 65 to 89 unnamed.
		/// </summary>
		[System.ComponentModel.Description("vector-map-us")] VectorMapUS=90,
		[System.ComponentModel.Description("vector-map-ca")] VectorMapCA=91,
		[System.ComponentModel.Description("vector-map-in")] VectorMapIN=92,
		[System.ComponentModel.Description("vector-map-ar")] VectorMapAR=93,
		[System.ComponentModel.Description("vector-map-af")] VectorMapAF=94,
		[System.ComponentModel.Description("vector-map-as")] VectorMapAS=95,
		[System.ComponentModel.Description("vector-map-at")] VectorMapAT=96,
		[System.ComponentModel.Description("vector-map-au")] VectorMapAU=97,
		[System.ComponentModel.Description("vector-map-be")] VectorMapBE=98,
		[System.ComponentModel.Description("vector-map-ch")] VectorMapCH=99,
		[System.ComponentModel.Description("vector-map-cn")] VectorMapCN=100,
		[System.ComponentModel.Description("vector-map-co")] VectorMapCO=101,
		[System.ComponentModel.Description("vector-map-de")] VectorMapDE=102,
		[System.ComponentModel.Description("vector-map-dk")] VectorMapDK=103,
		[System.ComponentModel.Description("vector-map-es")] VectorMapES=104,
		[System.ComponentModel.Description("vector-map-eu")] VectorMapEU=105,
		[System.ComponentModel.Description("vector-map-fr")] VectorMapFR=106,
		[System.ComponentModel.Description("vector-map-it")] VectorMapIT=107,
		[System.ComponentModel.Description("vector-map-kr")]VectorMapKR=108,
		[System.ComponentModel.Description("vector-map-na")] VectorMapNA=109,
		[System.ComponentModel.Description("vector-map-nl")] VectorMapNL=110,
		[System.ComponentModel.Description("vector-map-no")] VectorMapNO=111,
		[System.ComponentModel.Description("vector-map-nz")] VectorMapNZ=112,
		[System.ComponentModel.Description("vector-map-oc")] VectorMapOC=113,
		[System.ComponentModel.Description("vector-map-pl")] VectorMapPL=114,
		[System.ComponentModel.Description("vector-map-pt")] VectorMapPT=115,
		[System.ComponentModel.Description("vector-map-ru")] VectorMapRU=116,
		[System.ComponentModel.Description("vector-map-sa")] VectorMapSA=117,
		[System.ComponentModel.Description("vector-map-se")] VectorMapSE=118,
		[System.ComponentModel.Description("vector-map-th")] VectorMapTH=119,
		[System.ComponentModel.Description("vector-map-uk")] VectorMapUK=120,
		[System.ComponentModel.Description("vector-map-ve")]VectorMapVE=121,
		[System.ComponentModel.Description("vector-map-wd")] VectorMapWD=122,
		[System.ComponentModel.Description("vector-map-it-r")] VectorMapItR=123,
		[System.ComponentModel.Description("vector-map-fr-r")] VectorMapFrR=124,
		[System.ComponentModel.Description("vector-map-uks")] VectorMapUKS=125,
		[System.ComponentModel.Description("vector-map-hk")] VectorMapHK=126,
		/// <summary>
		/// This member jumps from 126 to 150, and 127 to 149 are unnamed.
		/// </summary>
		[System.ComponentModel.Description("vector-map-za")] VectorMapZA=150,

		/// <summary>
		/// Gauge kinds continue directly after 150, at 151 to 153.
		/// </summary>
		[System.ComponentModel.Description("gauge-radial")]  GaugeRadial=151,
		[System.ComponentModel.Description("gauge-linear-horizontal")] GaugeLinearHorizontal=152,
		[System.ComponentModel.Description("gauge-linear-vertical")] GaugeLinearVertical=153
	}

	/// <summary>
	/// Implicit numbering that does not match CommandCenterTypeViewSubType: Line is 7 here while
	/// LineSeriesDefinition is 6, and VectorMapZA is 79 here against 150 there, so mapping between
	/// the two must go by name.
	/// </summary>
	public enum CommandCenterType
	{
		Default,
		MultiSeries,
		MultiSeriesKeys,
		MultiSeriesKeysStacked100Percent,
		MultiSeriesVertical,
		MultiSeriesKeysVertical,
		MultiSeriesKeysVerticalStacked100Percent,
		Line,
		Stacked,
		Pie,
		Doughnut,
		Spline,
		SplineArea,
		SplineRange,
		SplineAreaStacked,
		SplineAreaStacked100Percent,
		Scatter,
		Area,
		AreaStacked,
		AreaStacked100Percent,
		Bubble,
		CandleStick,
		Range,
		RangeBar,
		RangeBarVertical,
		StepArea,
		StepLine,
		Stick,
		Bar,
		Funnel,
		RadarLine,
		RadarSpline,
		RadarArea,
		RadarColumn,
		PolarLine,
		PolarSpline,
		PolarArea,
		PolarScatter,
		Waterfall,
		RadarSplineArea,
		WaterfallVertical,
		PolarSplineArea,
		VectorMapUS,
		VectorMapCA,
		VectorMapIN,
		VectorMapAR,
		VectorMapAF,
		VectorMapAS,
		VectorMapAT,
		VectorMapAU,
		VectorMapBE,
		VectorMapCH,
		VectorMapCN,
		VectorMapCO,
		VectorMapDE,
		VectorMapDK,
		VectorMapES,
		VectorMapEU,
		VectorMapFR,
		VectorMapIT,
		VectorMapKR,
		VectorMapNA,
		VectorMapNL,
		VectorMapNO,
		VectorMapNZ,
		VectorMapOC,
		VectorMapPL,
		VectorMapPT,
		VectorMapRU,
		VectorMapSA,
		VectorMapSE,
		VectorMapTH,
		VectorMapUK,
		VectorMapVE,
		VectorMapWD,
		VectorMapItR,
		VectorMapFrR,
		VectorMapUKS,
		VectorMapHK,

		/// <summary>
		/// By position this follows VectorMapHK with no gap, unlike the explicit 150 in the subtype
		/// enum.
		/// </summary>
		VectorMapZA,
		GaugeRadial,
		GaugeLinearHorizontal,
		GaugeLinearVertical,
		StackedLine100,
		StackedSpline,
		StackedSpline100,
		StackedStepLine,
		StackedStepLine100,
		StackedStepArea,
		StackedStepArea100,
		StackedRadarLine,
		StackedRadarLine100,
		StackedRadarSpline,
		StackedRadarSpline100,
		StackedRadarArea,
		StackedRadarArea100,
		StackedRadarSplineArea,
		StackedRadarSplineArea100,
		StackedRadarColumn,
		StackedRadarColumn100,
		ScatterLine,
		ScatterSpline,
		Box_Plot,
		Stock,
		Combo,
		Bullet,
		HorizontalBullet,
	}
	/// <summary>
	/// None is 0 and UnknownGauge is 6, so CCh_DotColor_SetN has the value N + 6, for example Set1
	/// is 7 and Set50 is 56.
	/// </summary>
	public enum CommandCenterSupplementaryType
	{
		None,
		RedIndicator,
		GreenIndicator,
		YellowIndicator,
		Linear,
		Radial,
        UnknownGauge,
		CCh_DotColor_Set1,
		CCh_DotColor_Set2,
		CCh_DotColor_Set3,
		CCh_DotColor_Set4,
		CCh_DotColor_Set5,
		CCh_DotColor_Set6,
		CCh_DotColor_Set7,
		CCh_DotColor_Set8,
		CCh_DotColor_Set9,
		CCh_DotColor_Set10,
		CCh_DotColor_Set11,
		CCh_DotColor_Set12,
		CCh_DotColor_Set13,
		CCh_DotColor_Set14,
		CCh_DotColor_Set15,
		CCh_DotColor_Set16,
		CCh_DotColor_Set17,
		CCh_DotColor_Set18,
		CCh_DotColor_Set19,
		CCh_DotColor_Set20,
		CCh_DotColor_Set21,
		CCh_DotColor_Set22,
		CCh_DotColor_Set23,
		CCh_DotColor_Set24,
		CCh_DotColor_Set25,
		CCh_DotColor_Set26,
		CCh_DotColor_Set27,
		CCh_DotColor_Set28,
		CCh_DotColor_Set29,
		CCh_DotColor_Set30,
		CCh_DotColor_Set31,
		CCh_DotColor_Set32,
		CCh_DotColor_Set33,
		CCh_DotColor_Set34,
		CCh_DotColor_Set35,
		CCh_DotColor_Set36,
		CCh_DotColor_Set37,
		CCh_DotColor_Set38,
		CCh_DotColor_Set39,
		CCh_DotColor_Set40,
		CCh_DotColor_Set41,
		CCh_DotColor_Set42,
		CCh_DotColor_Set43,
		CCh_DotColor_Set44,
		CCh_DotColor_Set45,
		CCh_DotColor_Set46,
		CCh_DotColor_Set47,
		CCh_DotColor_Set48,
		CCh_DotColor_Set49,
		CCh_DotColor_Set50,

	}
	/// <summary>
	/// STAR_DIM is 0 and STAR_ELEM is 1.
	/// </summary>
	public enum EbieGlobalDimensionTypes { STAR_DIM, STAR_ELEM }

	/// <summary>
	/// None is 0 and def is 1, so an unset theme reads as None.
	/// </summary>
	public enum KendoTheme
	{
		None, def, black, blueopal, bootstrap, fiori, flat, highcontrast, material, materialblack, metro, metroblack,
		moonlight, nova, office365, sage, silver, uniform, dratalia
	}
	/// <summary>
	/// User is 0 and Group is 1.
	/// </summary>
	public enum GlobalAuthorizationType { User, Group }
	/// <summary>
	/// Only Filter is given 0 explicitly. The others continue by position, FilterLock 1 through
	/// ReportingTreeFilter 4.
	/// </summary>
	public enum FilterArea { Filter = 0, FilterLock, MandatoryFilter, DashboardFilter, ReportingTreeFilter }

	/// <summary>
	/// View is 0 and Addin is 3.
	/// </summary>
	public enum DistributionConsolidationType {
		View,
		Dashboard,
		Report,
		Addin
	}
    /// <summary>
    /// None is 0 and Custom is 8.
    /// </summary>
    public enum GlobalFormatCategoryType {
		None,
		Number,
		Currency,
		Datetime,
		Percentage,
		Textrtf,
		Image,
		Hyperlink,
		Custom
	}

	/// <summary>
	/// Tile_24x24 is 0, so an unset size reads as Tile_24x24.
	/// </summary>
	public enum DashboardTileSize
	{
		Tile_24x24,
		Tile_192x96,
	}

	/// <summary>
	/// None is 0 and Title is 3.
	/// </summary>
	public enum DashboardTileType
	{
		None,
		View,
		DockableFiltering,
		Title
	}

	/// <summary>
	/// Explicit values 0, 1 and 2 with no Flags attribute, so Group and Filter are alternatives,
	/// not bits to combine.
	/// </summary>
	public enum FilterTypeEnum
	{
		None = 0,
		Group = 1,
		Filter = 2,
	}

	/// <summary>
	/// PRIMARY_KEY is 0 and FOREIGN_KEY is 1.
	/// </summary>
	public enum CONSTRAINT_TYPE
	{
		PRIMARY_KEY, FOREIGN_KEY
	}
	/// <summary>
	/// Binary sits at 7, matching DotNetDataTypes.ByteArray, with all other members in the same
	/// order.
	/// </summary>
	public enum COLUMN_DATA_TYPE
	{
		Int16,
		Int32,
		Int64,
		Double,
		Decimal,
		Single,
		Byte,
		Binary,
		Boolean,
		String,
		DateTime,
		DateTimeOffset,
		TimeSpan,
		Guid,
		Object,
	}


	/// <summary>
	/// The Description holds the SQL operator text or a display label, and the numbers 0 to 13 are
	/// shared with Operators, RestrictionOperatorsGPOnly and RestrictionWithParameterOperator. A
	/// numeric cast between these enums therefore lands on the member with the same name and
	/// description.
	/// </summary>
	public enum OperatorsGlobal
	{
		[System.ComponentModel.Description("=")] EQ_0 = 0,
		[System.ComponentModel.Description("<>")] NE_1 = 1,
		[System.ComponentModel.Description(">")] GT_2 = 2,
		[System.ComponentModel.Description(">=")] GE_3 = 3,
		[System.ComponentModel.Description("<")] LT_4 = 4,
		[System.ComponentModel.Description("<=")] LE_5 = 5,
		[System.ComponentModel.Description("BETWEEN")] BETWEEN_6 = 6,
		[System.ComponentModel.Description("NOT BETWEEN")] NOT_BETWEEN_7 = 7,
		/// <summary>
		/// when containing and not constaining are selected, this keyword is used to search the string indepedantly from its placement in the string . ie: HeLlO worlD contains "ello world" is not true, so "%ello world%" is should be used in the where clause.
		/// </summary>
		[System.ComponentModel.Description("Containing")] CONTAIN_8 = 8,
		/// <summary>
		/// Shares the Containing wildcard handling described on CONTAIN_8 for its negated form.
		/// </summary>
		[System.ComponentModel.Description("Not Containing")] NOT_CONTAIN_9 = 9,
		[System.ComponentModel.Description("Beginning with")] BEGIN_WITH_10 = 10,
		[System.ComponentModel.Description("Ending with")] END_WITH_11 = 11,
		/// <summary>
		/// The descriptions of IN_12 and NOT_IN_13 are the SQL keywords themselves, unlike the word
		/// labels used from Containing to Ending with.
		/// </summary>
		[System.ComponentModel.Description("IN")] IN_12 = 12,
		[System.ComponentModel.Description("NOT IN")] NOT_IN_13 = 13
	}
    /// <summary>
    /// This extends the shared 0 to 13 operator set with IN_WITH_USER_GROUPS_16. Values 14 and 15
    /// have no member here.
    /// </summary>
    public enum Operators
    {
        [System.ComponentModel.Description("=")]
        EQ_0 = 0,
        [System.ComponentModel.Description("<>")]
        NE_1 = 1,
        [System.ComponentModel.Description(">")]
        GT_2 = 2,
        [System.ComponentModel.Description(">=")]
        GE_3 = 3,
        [System.ComponentModel.Description("<")]
        LT_4 = 4,
        [System.ComponentModel.Description("<=")]
        LE_5 = 5,
        [System.ComponentModel.Description("BETWEEN")]
        BETWEEN_6 = 6,
        [System.ComponentModel.Description("NOT BETWEEN")]
        NOT_BETWEEN_7 = 7,
        /// <summary>
        /// when containing and not constaining are selected, this keyword is used to search the string indepedantly from its placement in the string . ie: HeLlO worlD contains "ello world" is not true, so "%ello world%" is should be used in the where clause.
        /// </summary>
        [System.ComponentModel.Description("Containing")]
        CONTAIN_8 = 8,
        [System.ComponentModel.Description("Not Containing")]
        NOT_CONTAIN_9 = 9,
        [System.ComponentModel.Description("Beginning with")]
        BEGIN_WITH_10 = 10,
        [System.ComponentModel.Description("Ending with")]
        END_WITH_11 = 11,
        [System.ComponentModel.Description("IN")]
        IN_12 = 12,
        [System.ComponentModel.Description("NOT IN")]
        NOT_IN_13 = 13,
        /// <summary>
        /// Value 16 has no member in the other operator enums, and
        /// RestrictionOperatorsGPOnly.REPLACE_GP_WITH (14) cast to Operators gives an unnamed
        /// value.
        /// </summary>
        [System.ComponentModel.Description("IN (USER'S GROUPS)")]
        IN_WITH_USER_GROUPS_16 = 16,
    }

	/// <summary>
	/// The shared 0 to 13 operators plus REPLACE_GP_WITH at 14. That number means nothing in
	/// Operators, which skips from 13 to 16.
	/// </summary>
	public enum RestrictionOperatorsGPOnly
	{
		[System.ComponentModel.Description("=")]
		EQ_0 = 0,
		[System.ComponentModel.Description("<>")]
		NE_1 = 1,
		[System.ComponentModel.Description(">")]
		GT_2 = 2,
		[System.ComponentModel.Description(">=")]
		GE_3 = 3,
		[System.ComponentModel.Description("<")]
		LT_4 = 4,
		[System.ComponentModel.Description("<=")]
		LE_5 = 5,
		[System.ComponentModel.Description("BETWEEN")]
		BETWEEN_6 = 6,
		[System.ComponentModel.Description("NOT BETWEEN")]
		NOT_BETWEEN_7 = 7,
		/// <summary>
		/// when containing and not constaining are selected, this keyword is used to search the string indepedantly from its placement in the string . ie: HeLlO worlD contains "ello world" is not true, so "%ello world%" is should be used in the where clause.
		/// </summary>
		[System.ComponentModel.Description("Containing")]
		CONTAIN_8 = 8,
		[System.ComponentModel.Description("Not Containing")]
		NOT_CONTAIN_9 = 9,
		[System.ComponentModel.Description("Beginning with")]
		BEGIN_WITH_10 = 10,
		[System.ComponentModel.Description("Ending with")]
		END_WITH_11 = 11,
		[System.ComponentModel.Description("IN")]
		IN_12 = 12,
		[System.ComponentModel.Description("NOT IN")]
		NOT_IN_13 = 13,
		/// <summary>
		/// The description text differs from the member name, so lookups by description and by name
		/// give different strings for this member.
		/// </summary>
		[System.ComponentModel.Description("Dynamic CASE SQL")]
		REPLACE_GP_WITH = 14
	}

	/// <summary>
	/// VIEW_PRIMARY is 0 and VIEW_REFERENCE is 1.
	/// </summary>
	public enum CUSTOM_CALCULATED_FIELD_SOURCE_OBJECT_TYPE
	{
		VIEW_PRIMARY,
		VIEW_REFERENCE

	}
	/// <summary>
	/// PROCESS_VIEW_PRIMARY is 0 and CUBE_QUERY is 2.
	/// </summary>
	public enum UDQ_SOURCE_OBJECT_TYPE
	{
		PROCESS_VIEW_PRIMARY,
		PROCESS_VIEW_REFERENCE,
		CUBE_QUERY
	}
	/// <summary>
	/// The same names, numbers and descriptions as OperatorsGlobal for 0 to 13, so numeric casts
	/// between the two keep meaning.
	/// </summary>
	public enum RestrictionWithParameterOperator
	{
		[System.ComponentModel.Description("=")]
		EQ_0 = 0,
		[System.ComponentModel.Description("<>")]
		NE_1 = 1,
		[System.ComponentModel.Description(">")]
		GT_2 = 2,
		[System.ComponentModel.Description(">=")]
		GE_3 = 3,
		[System.ComponentModel.Description("<")]
		LT_4 = 4,
		[System.ComponentModel.Description("<=")]
		LE_5 = 5,
		[System.ComponentModel.Description("BETWEEN")]
		BETWEEN_6 = 6,
		[System.ComponentModel.Description("NOT BETWEEN")]
		NOT_BETWEEN_7 = 7,
		[System.ComponentModel.Description("Containing")]
		CONTAIN_8 = 8,
		[System.ComponentModel.Description("Not Containing")]
		NOT_CONTAIN_9 = 9,
		[System.ComponentModel.Description("Beginning with")]
		BEGIN_WITH_10 = 10,
		[System.ComponentModel.Description("Ending with")]
		END_WITH_11 = 11,
		[System.ComponentModel.Description("IN")]
		IN_12 = 12,
		[System.ComponentModel.Description("NOT IN")]
		NOT_IN_13 = 13
	}

	/// <summary>
	/// Only Prompt is given 0 explicitly. FreeText, Calendar and Slider follow as 1, 2 and 3.
	/// </summary>
	public enum FilteringType {
		Prompt=0,
		FreeText,	Calendar,	Slider
	}
	/// <summary>
	/// GlobalParameter is 0 and ProcessParameter is 1.
	/// </summary>
	public enum FilteringTileType {
		GlobalParameter=0,
		ProcessParameter
	}

	/// <summary>
	/// WorkSheet is 0 and is the default, while None is last, at 30. A filter variant is not always
	/// its base value plus one: VectorMap is 15 but VectorMapFilter is 18.
	/// </summary>
	public enum FavTypeView
	{
		WorkSheet, WorksheetFilter, Chart, ChartFilter, Report, ReportFilter, Filter, WebPage, Dashboard, Gauge, GaugeFilter, SimpleGauge, SimpleGaugeFilter, Map, MapFilter, VectorMap, DynamicLabel, DynamicLabelFilter, VectorMapFilter,
		Title, FiltControl, FiltDynamicLabel, TreeMap, TreeMapFilter, Sparkline, SparklineFilter, ComplexSparkline, ComplexSparklineFilter, WordCloud, WordCloudFilter,None
	}
	/// <summary>
	/// Folder is 0 and Workbook is 4.
	/// </summary>
	public enum FavTypeItem
	{
		Folder,
		View,
		Dashboard,
		Report,
		Workbook
	}
	/// <summary>
	/// DashBoard is 0 and Folder is 1.
	/// </summary>
	public enum DashBoardTypeItem
	{
		DashBoard, Folder
	}
	/// <summary>
	/// circle_grey is 0, so an unset style reads as circle_grey rather than no_style, which is 4.
	/// </summary>
	public enum SimpleGaugeStyle { circle_grey, circle_dark, circle_darkgreen, circle_darkred, no_style, thermo_gold, thermo_silver, oil_flat, oil_glossy, lite }
	/// <summary>
	/// None is last, at 8. WorksheetDashCtrl is 0 and is the default.
	/// </summary>
	public enum DashBoardControlType { WorksheetDashCtrl, WorksheetFiltDashCtrl, ChartDashCtrl, ChartFiltDashCtrl, ReportDashCtrl, ReportFiltDashCtrl, GaugeDashCtrl, GaugeFiltDashCtrl, None }

	/// <summary>
	/// Process is 0 and Workbook is 4.
	/// </summary>
	public enum GenerateDocumentType
	{
		Process,
		View,
		Report,
		Dashboard,
		Workbook
	}

	/// <summary>
	/// DimensionKey is 0 and DescriptionData is 4.
	/// </summary>
	public enum DataFieldType
	{
		DimensionKey,
		DimensionData,
		MeasureData,
		MeasureCalculated,
		DescriptionData
	}

	/// <summary>
	/// None is 0, Raw 1 and Url 2.
	/// </summary>
	public enum ImageFormat
	{
		None, Raw, Url
	}

	/// <summary>
	/// Values 0 to 6 are consecutive, then the user-calculated kinds jump to 97, 98 and 99. A range
	/// check of 0 to 6 therefore excludes those three.
	/// </summary>
	public enum DataFieldTypeGroup
	{
		None = 0,
		Dimension = 1,
		Measure = 2,
		Description = 3,
		MeasureTotal = 4,
		UserCalculatedField = 5,
		SubGroup = 6,
		UserCalculatedDimension = 97,
		UserCalculatedMeasure = 98,
		UserCalculatedPivot = 99,
	}
	/// <summary>
	/// Explicit values 0 to 13 in declaration order, with Default at 0.
	/// </summary>
	public enum DescriptionFormat
	{
		Default = 0,
		TitleCodeDescription = 1,
		TitleDescriptionCode = 2,
		TitleCode = 3,
		TitleDescription = 4,
		CodeDescription = 5,
		Code = 6,
		Description = 7,
		DescriptionCode = 8,
		TitleCodeDescriptionWithDash = 9,
		TitleDescriptionCodeWithDash = 10,
		TitleDescriptionWithDash = 11,
		CodeDescriptionWithDash = 12,
		DescriptionCodeWithDash = 13
	}

	/// <summary>
	/// Declared order is not numeric order: GlobalLevel is -99, Both 0 and ProcessLevel 1, so Both
	/// is the default.
	/// </summary>
	public enum DetailLevel
	{
		GlobalLevel = -99,
		ProcessLevel = 1,
		Both = 0
	}

	/// <summary>
	/// Heading is -1 and Active_Inactive is 0, so a default value reads as Active_Inactive. Value 1
	/// has no member.
	/// </summary>
	public enum DetailType
	{
		Active_Inactive = 0,
		SecuriyLevel = 2,
		Heading = -1
	}

	/// <summary>
	/// Top is 0 and is the default placement.
	/// </summary>
	public enum DashboardFilteringPanelLocationEnum
	{
		Top = 0,
		Bottom = 1
	}

	/// <summary>
	/// None is 0 and Brackets is 3.
	/// </summary>
	public enum FieldDelimiter
	{
		None, SingleQuotes,	DoubleQuotes,Brackets
	}

	/// <summary>
	/// Unknown is 0, so an unset license type reads as Unknown. The rest follow by position through
	/// Add_Named at 10.
	/// </summary>
	public enum LicenseTypeEnum
	{
		Unknown,
		Concurrent,
		Named,
		Admin,
		Addin,
		New_Pro,
		New_Anl,
		New_Add,
		Anl_Named,
		Pro_Named,
		Add_Named
	}


	/// <summary>
	/// None is 0, the top positions are 1 to 3 and the bottom positions are 4 to 6, so a value
	/// above 3 is always a bottom placement.
	/// </summary>
	public enum ConsolidationPageNumberLocation
	{
		None=0,
		TopLeft = 1,
		TopCenter = 2,
		TopRight = 3,
		BottomLeft = 4,
		BottomCenter = 5,
		BottomRight = 6
	}

}
