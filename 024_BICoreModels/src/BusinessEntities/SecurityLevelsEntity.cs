/*
 * Carries one set of security settings as independent flags and levels, with no logic of its own.
 * The Is...Enabled booleans default to false and the three int levels to 0, and no value is
 * checked here. The flags fall into families: global maintenance, process, miscellaneous view
 * actions, per-object families (worksheet, chart, gauge, map, dynamic label, report), and filters.
 */
namespace BICoreModels.BusinessEntities
{
    public class SecurityLevelsEntity
    {
        /// <summary>
        /// GlobalLevel is a plain int, like ColumnDisplayLevel and ColumnEditableLevel, and no
        /// range is enforced here.
        /// </summary>
        public int GlobalLevel { get; set; }
        public bool IsMaintainGlobalAccessEnabled { get; set; }
        public bool IsMaintainedAuthLevelsEnabled { get; set; }
        public bool IsMaintainGlobalParamsEnabled { get; set; }
        public bool IsOrganizingProcInCmdCenterEnabled { get; set; }
        public bool IsMaintainDimensionColorEnabled { get; set; }
        public bool IsTranslateGlobalEnabled { get; set; }
        /// <summary>
        /// Process change, create, delete, import and export each have their own switch and are set
        /// independently here.
        /// </summary>
        public bool IsProcessChangeEnabled { get; set; }
        public bool IsProcessCreateEnabled { get; set; }
        public bool IsProcessDeleteEnabled { get; set; }
        public bool IsProcessImportEnabled { get; set; }
        public bool IsProcessExportEnabled { get; set; }
        public bool IsMaintaingAuthorizProcessEnabled { get; set; }

        public bool IsMaintainAllUsersInWorkFlowEnabled { get; set; }
        public bool IsTranslateProcessEnabled { get; set; }
        public bool IsProcessMaintainScriptEnabled { get; set; }
        public bool IsFullSecurityOverProcessViewsEnabled { get; set; }
        /// <summary>
        /// Two numeric column levels kept apart from GlobalLevel; nothing in this class relates
        /// their values.
        /// </summary>
        public int ColumnDisplayLevel { get; set; }
        public int ColumnEditableLevel { get; set; }
        /// <summary>
        /// The Misc flags switch individual view actions such as adding or removing columns,
        /// grouping, export, print, new records, recalculation and navigation links.
        /// </summary>
        public bool IsMiscAddRemoveColEnabled { get; set; }
        public bool IsMiscModifGroupingEnabled { get; set; }
        public bool IsMiscExportDataEnabled { get; set; }
        public bool IsMiscPrintEnabled { get; set; }
        public bool IsMiscAddNewRecordEnabled { get; set; }
        public bool IsMiscRefreshHistoryEnabled { get; set; }
        public bool IsMiscRecalculateEnabled { get; set; }
        public bool IsMiscEditNavLinkEnabled { get; set; }
        public bool IsMiscUseNavLinkEnabled { get; set; }
        public bool IsMiscOrganizeViewInCmdCenterEnabled { get; set; }
        /// <summary>
        /// The worksheet, chart, gauge, map, dynamic label and report families each repeat the same
        /// five flags: DisplProperties, Open, Change, Create and Delete. Keeping that pattern for
        /// another object type means adding all five.
        /// </summary>
        public bool IsWkSheetDisplPropertiesEnabled { get; set; }
        public bool IsWkSheetOpenEnabled { get; set; }
        public bool IsWkSheetChangeEnabled { get; set; }
        public bool IsWkSheetCreateEnabled { get; set; }
        public bool IsWkSheetDeleteEnabled { get; set; }
        public bool IsChartDisplPropertiesEnabled { get; set; }
        public bool IsChartOpenEnabled { get; set; }
        public bool IsChartChangeEnabled { get; set; }
        public bool IsChartCreateEnabled { get; set; }
        public bool IsChartDeleteEnabled { get; set; }
        public bool IsGaugeDisplPropertiesEnabled { get; set; }
        public bool IsGaugeOpenEnabled { get; set; }
        public bool IsGaugeChangeEnabled { get; set; }
        public bool IsGaugeCreateEnabled { get; set; }
        public bool IsGaugeDeleteEnabled { get; set; }
        public bool IsMapDisplPropertiesEnabled { get; set; }
        public bool IsMapOpenEnabled { get; set; }
        public bool IsMapChangeEnabled { get; set; }
        public bool IsMapCreateEnabled { get; set; }
        public bool IsMapDeleteEnabled { get; set; }
        public bool IsDynamicLabelDisplPropertiesEnabled { get; set; }
        public bool IsDynamicLabelOpenEnabled { get; set; }
        public bool IsDynamicLabelChangeEnabled { get; set; }
        public bool IsDynamicLabelCreateEnabled { get; set; }
        public bool IsDynamicLabelDeleteEnabled { get; set; }
        public bool IsReportDisplPropertiesEnabled { get; set; }
        public bool IsReportOpenEnabled { get; set; }
        public bool IsReportChangeEnabled { get; set; }
        public bool IsReportCreateEnabled { get; set; }
        public bool IsReportDeleteEnabled { get; set; }
        /// <summary>
        /// The filter family breaks that pattern. It has no Open flag, and applying predefined
        /// filters, prompting, the advanced filter window, context filters and locking each have
        /// their own switch.
        /// </summary>
        public bool IsFilterDisplPropertiesEnabled { get; set; }
        public bool IsFilterApplyPreDefinedFiltersEnabled { get; set; }
        public bool IsFilterChangeEnabled { get; set; }
        public bool IsFilterCreateEnabled { get; set; }
        public bool IsFilterDeleteEnabled { get; set; }
        public bool IsFilterPromptEnabled { get; set; }
        public bool IsFilterUseAdvancedFilterWindowEnabled { get; set; }
        public bool IsFilterUseContextFiltersEnabled { get; set; }
        public bool IsFilterLockUnlockFiltersEnabled { get; set; }
    }
}
