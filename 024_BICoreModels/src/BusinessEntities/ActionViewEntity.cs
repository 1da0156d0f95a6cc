/*
 * Describes one view that an action outputs, with its process, environment, format, restrictions
 * and translations, plus the parameters used when the file is generated. Each constructor builds
 * the entry from a different source object: command center view, dashboard, report tree item or
 * workbook view. Each fills a different subset of fields, so readers must expect nulls in the
 * rest.
 */
using System;
using System.Collections.Generic;
using BICoreModels.Views;

namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// Marked serializable so it can pass through binary or other serializer-based copying together
    /// with its parameter list.
    /// </summary>
    [Serializable]
    public class ActionViewParameters
    {
        public string ViewId { get; set; }
        public bool ProtectGeneratedFile { get; set; }
        public string PasswordGeneratedFile { get; set; }
        public List<string> AllSheetNames { get; set; }
        public bool AllSheet { get; set; }
        /// <summary>
        /// Starts as an empty list, so parameters can be added without a null check.
        /// </summary>
        public List<ParamValueEntity> ParamValues { get; set; } = new List<ParamValueEntity>();
        public bool EnableDuplicator { get; set; }
    }
    public class ActionViewEntity
    {
        public string Id { get; set; }
        public string ProcessId { get; set; }
        public string ViewId { get; set; }
        public string ProcessName { get; set; }
        public string CustomName { get; set; }
        public bool UseCustomName { get; set; }
        public bool ExecuteStoredProcedures { get; set; }
        public string ViewName { get; set; }
        public string ViewType { get; set; }
        public string DisplayViewType { get; set; }
        public FormatType Format { get; set; }
        public bool UseReportingTree { get; set; }
        public string FormatDisplay { get; set; }
        public string Environment { get; set; }
        public string EnvironmentDisplay { get; set; }
        public string Condition { get; set; }
        public List<string> RestrictionId { get; set; }
        public List<EnvironmentEntity> Environments { get; set; }
        public List<ActionViewRestriction> Restrictions { get; set; }
        public bool ApplyRestrictionsOnFilteringPanels { get; set; }
        public ActionViewParameters Parameters { get; set; }

        #region Translations
        /// <summary>
        /// These initializers run before any constructor body; the parameterless constructor then
        /// sets Translations back to null but leaves CustomTranslations as an empty list.
        /// </summary>
        public List<MultilangResourceEntity> Translations { get; set; } =new List<MultilangResourceEntity>();
        public List<MultilangResourceEntity> CustomTranslations { get; set; }=new List<MultilangResourceEntity>();
        #endregion

        #region Constructotrs
        /// <summary>
        /// Sets every listed field to null or false and picks Pdf as the format, so a new instance
        /// has no view and no translation list.
        /// </summary>
        public ActionViewEntity()
        {
            Id = null;
            ProcessId = null;
            ViewId = null;
            ProcessName = null;
            ViewName = null;
            UseCustomName = false;
            CustomName = null;
            DisplayViewType = null;
            Format = FormatType.Pdf;
            Translations = null;
            Environment = null;
            Condition = null;
            RestrictionId = null;
            Environments = null;
            Restrictions = null;
        }
        /// <summary>
        /// The Id is a fresh GUID in "N" form, 32 hex digits with no hyphens, so each call gives a
        /// new id even for the same view. ViewType and DisplayViewType both come from the view's
        /// type. Only FormatDisplay is set here; Format keeps its enum default.
        /// </summary>
        public ActionViewEntity(CommandCenterEntity view, string processDescription)
        {
            Id = Guid.NewGuid().ToString("N");
            ProcessId = view.ParentProcessId.ToString();
            ProcessName = processDescription;
            ViewId = view.ID_Item.ToString();
            ViewName = view.Desc_Item;
            ViewType = view.Type_View.ToString();
            DisplayViewType = view.Type_View.ToString();
            FormatDisplay = "Pdf";
        }
        /// <summary>
        /// The Id is a fresh "N"-form GUID. ViewType is always the literal "Dashboard", while
        /// DisplayViewType keeps the dashboard item type. ProcessId and ProcessName stay null.
        /// </summary>
        public ActionViewEntity(DashBoardEntity entity)
        {
            Id = Guid.NewGuid().ToString("N");
            ViewName = entity.DBoardDescription;
            ViewType = "Dashboard";
            DisplayViewType = entity.DBItemType.ToString();
            ViewId = entity.DBoardId.ToString();
            FormatDisplay = "Pdf";
        }
        /// <summary>
        /// Id and ViewId both come from the tree item's ID, so the entry id is tied to the item
        /// rather than freshly generated. A null ID throws when ToString is called on it.
        /// </summary>
        public ActionViewEntity(ReportTreeItemEntity entity)
        {
            Id = entity.ID.ToString();
            ViewName = entity.Description;
            ViewType = entity.Type.ToString();
            DisplayViewType = entity.Type.ToString();
            ViewId = entity.ID;
            FormatDisplay = "Pdf";
        }
        /// <summary>
        /// The only source constructor that checks its argument for null and sets Format itself, to
        /// Excel; Id and ViewId are the same workbook id.
        /// </summary>
        public ActionViewEntity(WorkbookView entity)
        {
            if (entity == null)
                throw new ArgumentNullException("entity");

            Id = entity.Id;
            ViewName = entity.Description;
            ViewType = entity.NavigatorElementType.ToString();
            DisplayViewType = entity.NavigatorElementType.ToString();
            ViewId = entity.Id;
            FormatDisplay = "Excel";
            Format = FormatType.Excel;
        }
        #endregion
    }
}
