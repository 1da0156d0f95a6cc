/*
 * Holds one report and builds a separate copy of it under a new id. The long constructor sets the
 * new id first. It then rebuilds the page setup, header properties, titles, custom calculations
 * and title translations as new objects that carry that id. It passes the old report id down so
 * that child translations can swap it out of their text. The parameterless constructor leaves
 * every field at its initializer, so the collections start empty and the two settings objects
 * start as default instances.
 */
using System;
using System.Collections.Generic;
using BICoreModels;
using BICoreModels.BusinessEntities;
using BICoreModels.DomainModel;
using Insight.Database;
using Shared.Objects;

namespace ORMModels.DomainModels;

public class Report : Entity<string>, IAggregateRoot
{
    private OnOpenType onOpen;

    private int version;

    private bool isLocked;

    private int sequence;

    private bool freezeGroupColumn;

    private bool splitGroupDescription;

    private string description = string.Empty;

    private string onOpenId = string.Empty;

    private string parentId = string.Empty;

    private string owner = string.Empty;

    /// <summary>
    /// Only a report built with the parameterless constructor keeps this value; every other string
    /// field starts empty instead.
    /// </summary>
    private string publishForGroup = "*PUBLIC";

    private string reportingTreeId = string.Empty;

    private Dictionary<string, int> order = new Dictionary<string, int>();

    private Dictionary<string, ReportView> views = new Dictionary<string, ReportView>();

    private Dictionary<string, ReportCustomCalcul> customCalculations = new Dictionary<string, ReportCustomCalcul>();

    private Dictionary<string, ReportTitle> titles = new Dictionary<string, ReportTitle>();

    /// <summary>
    /// Starts as a default instance rather than null, but the nullable PageSetup setter can still
    /// store null.
    /// </summary>
    private ReportPageSetup pageSetup = new ReportPageSetup();

    private ReportHeaderProperties headerProperties = new ReportHeaderProperties();

    /// <summary>
    /// Per-language report title text; the copying constructor fills it with new entries that point
    /// at the new report id.
    /// </summary>
    private List<MultilangResourceEntity> reportTitle = new List<MultilangResourceEntity>();

    private List<ReportImage> reportImage = new List<ReportImage>();

    public Report()
    {
    }

    /// <summary>
    /// Field initializers have already run, so Titles, CustomCalculations and ReportTitle are empty
    /// and ready to be filled. pageSetup and headerProperties are read member by member with no
    /// null check, so they must not be null.
    /// </summary>
    public Report(string id, string oldReportId, string description, OnOpenType onOpenType, string onOpenId, int version, string parentId, int sequence, string owner, string publishForGroup, bool isLocked, bool freezeGroupColumn, bool splitGroupDescription, string reportingTreeId, ReportPageSetup pageSetup, Dictionary<string, ReportCustomCalcul> customCalcs, Dictionary<string, ReportTitle> titles, List<MultilangResourceEntity> reportTitle, List<ReportImage> reportImage, ReportHeaderProperties headerProperties)
    {
        // This must come first, because the page setup, header, title and calculation copies below
        // all read base.Id as their report id.
        base.Id = id;
        Description = description;
        OnOpen = onOpenType;
        OnOpenId = onOpenId;
        Version = version;
        ParentId = parentId;
        Sequence = sequence;
        Owner = owner;
        PublishForGroup = publishForGroup;
        IsLocked = isLocked;
        FreezeGroupColumn = freezeGroupColumn;
        SplitGroupDescription = splitGroupDescription;
        ReportingTreeId = reportingTreeId;
        // Builds a new ReportPageSetup with the given one's ID and every setting, passing this
        // report's Id, so the report does not hold the caller's instance.
        PageSetup = new ReportPageSetup(pageSetup.ID, base.Id, pageSetup.PaperOrientation, pageSetup.IndexOfTypePapers, pageSetup.Height, pageSetup.Width, pageSetup.TopMargin, pageSetup.LeftMargin, pageSetup.RightMargin, pageSetup.BottomMargin, pageSetup.HeaderMargin, pageSetup.FooterMargin, pageSetup.RepeatColumns, pageSetup.ColumnToRepeat, pageSetup.ShowTitle, pageSetup.RepeatTitleOnPages, pageSetup.ShowColumnsHeader, pageSetup.RepeatColumnsHeaderOnPages, pageSetup.Units, pageSetup.FitTo, pageSetup.Zoom, pageSetup.HeaderLeftSection, pageSetup.HeaderMiddleSection, pageSetup.HeaderRightSection, pageSetup.FooterLeftSection, pageSetup.FooterMiddleSection, pageSetup.FooterRightSection, pageSetup.ExcelHeaderCustomText, pageSetup.ShowDataModelNameForExcel, pageSetup.ShowViewDashboardReportNameForExcel, pageSetup.ExcelFilterDesc, pageSetup.ExcelFooterCustomText, pageSetup.ShowDateTimeForExcel, pageSetup.EnableAutoOutlineForExcel);
        // Keeps the header's ID but re-parents it, because the second argument becomes
        // ReportHeaderProperties.ReportId, its ParentRecordId.
        HeaderProperties = new ReportHeaderProperties(headerProperties.ID, base.Id, headerProperties.BackgroundColor, headerProperties.ForegroundColor, headerProperties.FontSize, headerProperties.FontWeight);
        // Each title is rebuilt with this report's id and oldReportId, so the ReportItem
        // constructor rewrites its translations. The key is value.ID, not the source key, and
        // Dictionary.Add throws ArgumentException if two titles share an ID.
        foreach (KeyValuePair<string, ReportTitle> item in titles.OrEmptyIfNull())
        {
            ReportTitle value = item.Value;
            Titles.Add(value.ID, new ReportTitle(value.ID, base.Id, oldReportId, value.Height, value.Description, value.ItemOrder, value.TopMargin, value.IsBreakPage, value.ItemType, value.MultiLangResources));
        }
        foreach (KeyValuePair<string, ReportCustomCalcul> item2 in customCalcs.OrEmptyIfNull())
        {
            ReportCustomCalcul value2 = item2.Value;
            // The ReportCustomCalcul constructor also rebuilds each of its fields and their
            // formats with this report's id and the calculation's id.
            CustomCalculations.Add(value2.ID, new ReportCustomCalcul(value2.BackgroundColor, value2.Height, value2.ForegroundColor, value2.FontSize, value2.FontFamily, value2.FontWeight, value2.FontStyle, value2.HorizontalLine, value2.VerticalLine, value2.HorizontalThickness, value2.VerticalThickness, value2.BorderColor, value2.Underline, value2.Fields, value2.ID, base.Id, oldReportId, value2.Description, value2.ItemOrder, value2.TopMargin, value2.IsBreakPage, value2.ItemType, value2.MultiLangResources));
        }
        // Title translations get fresh GUIDs. Every occurrence of the old key in the text is
        // replaced, e.g. "R1 total" becomes "R2 total" when copying R1 to R2. A null Description
        // stays null, as in ReportItem.
        foreach (MultilangResourceEntity item3 in reportTitle.OrEmptyIfNull())
        {
            // ProcessId and RefId both take the new report id, because these translations belong
            // to the report itself and not to an item. If oldReportId is null or empty,
            // String.Replace throws for any entry whose Description is not null.
            MultilangResourceEntity item4 = new MultilangResourceEntity
            {
                ID = Guid.NewGuid().ToString(),
                Description = item3.Description?.Replace(oldReportId, ID),
                LanguageId = item3.LanguageId,
                ProcessId = id,
                RefId = id,
                ResourceType = item3.ResourceType
            };
            ReportTitle.Add(item4);
        }
    }

    /// <summary>
    /// Marked as the Insight.Database record id and backed by the Entity base id; unlike
    /// ReportItem.ID, this setter stores the value without an assertion.
    /// </summary>
    [RecordId]
    public string ID
    {
        get
        {
            return base.Id;
        }
        set
        {
            base.Id = value;
        }
    }

    /// <summary>
    /// The field starts empty, but the nullable property lets null be stored.
    /// </summary>
    public string? Description
    {
        get
        {
            return description;
        }
        set
        {
            description = value;
        }
    }

    public OnOpenType OnOpen
    {
        get
        {
            return onOpen;
        }
        set
        {
            onOpen = value;
        }
    }

    public string? OnOpenId
    {
        get
        {
            return onOpenId;
        }
        set
        {
            onOpenId = value;
        }
    }

    public int Version
    {
        get
        {
            return version;
        }
        set
        {
            version = value;
        }
    }

    public string? ParentId
    {
        get
        {
            return parentId;
        }
        set
        {
            parentId = value;
        }
    }

    public string? Owner
    {
        get
        {
            return owner;
        }
        set
        {
            owner = value;
        }
    }

    public string? PublishForGroup
    {
        get
        {
            return publishForGroup;
        }
        set
        {
            publishForGroup = value;
        }
    }

    public bool IsLocked
    {
        get
        {
            return isLocked;
        }
        set
        {
            isLocked = value;
        }
    }

    public int Sequence
    {
        get
        {
            return sequence;
        }
        set
        {
            sequence = value;
        }
    }

    public bool FreezeGroupColumn
    {
        get
        {
            return freezeGroupColumn;
        }
        set
        {
            freezeGroupColumn = value;
        }
    }

    public string? ReportingTreeId
    {
        get
        {
            return reportingTreeId;
        }
        set
        {
            reportingTreeId = value;
        }
    }

    public bool SplitGroupDescription
    {
        get
        {
            return splitGroupDescription;
        }
        set
        {
            splitGroupDescription = value;
        }
    }

    public Dictionary<string, int> Order
    {
        get
        {
            return order;
        }
        set
        {
            order = value;
        }
    }

    public Dictionary<string, ReportView> Views
    {
        get
        {
            return views;
        }
        set
        {
            views = value;
        }
    }

    public Dictionary<string, ReportCustomCalcul> CustomCalculations
    {
        get
        {
            return customCalculations;
        }
        set
        {
            customCalculations = value;
        }
    }

    public Dictionary<string, ReportTitle> Titles
    {
        get
        {
            return titles;
        }
        set
        {
            titles = value;
        }
    }

    /// <summary>
    /// Exposed as nullable even though it starts non-null; any value later passed into the copying
    /// constructor must not be null, because its members are read directly.
    /// </summary>
    public ReportPageSetup? PageSetup
    {
        get
        {
            return pageSetup;
        }
        set
        {
            pageSetup = value;
        }
    }

    public ReportHeaderProperties? HeaderProperties
    {
        get
        {
            return headerProperties;
        }
        set
        {
            headerProperties = value;
        }
    }

    /// <summary>
    /// This property shares its name with the ReportTitle class. A member access such as
    /// ReportTitle.Add refers to this list, while new ReportTitle(...) refers to the type.
    /// </summary>
    public List<MultilangResourceEntity> ReportTitle
    {
        get
        {
            return reportTitle;
        }
        set
        {
            reportTitle = value;
        }
    }

    public List<ReportImage> ReportImage
    {
        get
        {
            return reportImage;
        }
        set
        {
            reportImage = value;
        }
    }
}
