/*
 * Holds a concrete copy of a process definition and all its parts, built by converting from the
 * IProcess interface family. Each class has an empty constructor for building by hand and a
 * constructor that copies from its matching interface. The BIProcess copy constructor calls the
 * nested ones, so the whole tree is converted in one pass, with lists rebuilt element by element
 * through LINQ Select. Beyond copying, BIProcess can put join objects into a chain that starts
 * from one table alias, and can produce a minimal view that lists the field keys. Only
 * ProcessField's copy constructor checks its source for null, so a null nested object or converted
 * list stops the conversion with an exception.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using BICoreModels.DomainModel;
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities;



/// <summary>
/// The parameterless constructor leaves every list and nested object null. GetBasicView tolerates a
/// null Fields, but every other list has to be set before anything enumerates it.
/// </summary>
public class BIProcess
{
    public string Description { get; set; }
    public string ID { get; set; }
    public string ProcessId { get; set; }
    public string BaseOnProcessId { get; set; }
    public string CopiedFromProcessId { get; set; }
    public string DataSourceId { get; set; }
    public string Owner { get; set; }
    public string PromptNick { get; set; }
    public string DrataliaVersion { get; set; }
    public int ProcessVersion { get; set; }
    public string CreatedBy { get; set; }
    public DateTime CreatedDate { get; set; }
    public string LastUpdatedBy { get; set; }
    public DateTime LastUpdatedDate { get; set; }
    public DateTime LastAccessedDate { get; set; }
    public string LastAccessedBy { get; set; }
    /// <summary>
    /// These flags stay int, like the IProcess members they copy; ProcessEntity.GetSqlStatement
    /// adds distinct or group by only when DistinctSelection or GroupBySelection is exactly 1.
    /// </summary>
    public int DistinctSelection { get; set; }
    public int GroupBySelection { get; set; }
    public int UpdateableWorksheet { get; set; }
    public int OnOpenSelectionPage { get; set; }
    public int RoundOnDataLen { get; set; }
    public int CustomGraphColors { get; set; }
    public int UseCache { get; set; }
    public DateTime CachedTime { get; set; }
    public string ProcessWhere { get; set; }
    public ProcessOnOpen OnOpen { get; set; }
    public ProcessMatrixHeader MatrixHeader { get; set; }
    public ProcessPerformance Performance { get; set; }
    public ProcessOlap Olap { get; set; }
    public ProcessAddInForExcel AddInForExcel { get; set; }
    public List<ProcessVariable> Variables { get; set; }
    public ProcessLayout Layout { get; set; }
    public string ReturnFieldForPrompt { get; set; }
    public double TableZoomPourcent { get; set; }
    public string FactTableName { get; set; }
    public string FactTableAlias { get; set; }
    public List<ProcessTable> Tables { get; set; }
    public double FieldZoomPercent { get; set; }
    public List<ProcessField> Fields { get; set; }
    public List<string> MandatoryNavLinkParameters { get; set; }
    public List<ProcessJoin> Joins { get; set; }
    public List<ProcessTrigger> Triggers { get; set; }
    public List<ProcessAppLink> AppLinks { get; set; }
    public string Restrictions { get; set; }
    public bool SaveCalculatedField { get; set; }
    public bool IsDb2 { get; set; }
    public DataSourceType DataSourceType { get; set; }
    public List<ProcessSelectionPageEntity> SelectionPages { get; set; }
    public ProcessStoredProcedureEntity StoredProcedure { get; set; }
    public ProcessParametersPageEntity ParametersPage { get; set; }

    public List<DimMeasSubGroupEntity> MeasureSubGroups { get; set; }
    public List<DimMeasSubGroupEntity> DimensionSubGroups { get; set; }
    public List<DimMeasSubGroupEntity> DescriptionSubGroups { get; set; }
    public List<String> ProcessScripts { get; set; }
    public BIProcess()
    {

    }
    /// <summary>
    /// Scalars are copied directly, and each nested object and list is converted into the concrete
    /// classes below. Every list except MandatoryNavLinkParameters and ProcessScripts goes through
    /// Select, so each of those source lists must be non-null; a null one makes LINQ throw
    /// ArgumentNullException before the object is complete.
    /// </summary>
    public BIProcess(IProcess e)
    {
        CachedTime = e.CachedTime;
        Description = e.Description;
        ID = e.ID;
        ProcessId = e.ProcessId;
        BaseOnProcessId = e.BaseOnProcessId;
        CopiedFromProcessId = e.CopiedFromProcessId;
        DataSourceId = e.DataSourceId;
        Owner = e.Owner;
        PromptNick = e.PromptNick;
        DrataliaVersion = e.DrataliaVersion;
        ProcessVersion = e.ProcessVersion;
        CreatedBy = e.CreatedBy;
        CreatedDate = e.CreatedDate;
        LastUpdatedBy = e.LastUpdatedBy;
        LastUpdatedDate = e.LastUpdatedDate;
        LastAccessedDate = e.LastAccessedDate;
        LastAccessedBy = e.LastAccessedBy;
        DistinctSelection = e.DistinctSelection;
        GroupBySelection = e.GroupBySelection;
        UpdateableWorksheet = e.UpdateableWorksheet;
        OnOpenSelectionPage = e.OnOpenSelectionPage;
        RoundOnDataLen = e.RoundOnDataLen;
        CustomGraphColors = e.CustomGraphColors;
        UseCache = e.UseCache;
        ProcessWhere = e.ProcessWhere;
        // The nested constructors read their argument without a null check, so a null OnOpen,
        // MatrixHeader, Performance, Olap, AddInForExcel or Layout ends the copy with a
        // NullReferenceException.
        OnOpen = new ProcessOnOpen(e.OnOpen);
        MatrixHeader = new ProcessMatrixHeader(e.MatrixHeader);
        Performance = new ProcessPerformance(e.Performance);
        Olap = new ProcessOlap(e.Olap);
        AddInForExcel = new ProcessAddInForExcel(e.AddInForExcel);
        // ToList materialises the projection at once, so later additions to or removals from
        // e.Variables are not seen here; each element becomes a new ProcessVariable.
        Variables = e.Variables.Select(el => new ProcessVariable(el)).ToList();
        Layout = new ProcessLayout(e.Layout);
        ReturnFieldForPrompt = e.ReturnFieldForPrompt;
        TableZoomPourcent = e.TableZoomPourcent;
        FactTableName = e.FactTableName;
        FactTableAlias = e.FactTableAlias;
        Tables = e.Tables.Select(el => new ProcessTable(el)).ToList();
        FieldZoomPercent = e.FieldZoomPercent;
        Fields = e.Fields.Select(el => new ProcessField(el)).ToList();
        // The same List<string> instance is assigned, not a copy, so adding to
        // MandatoryNavLinkParameters here also changes the source's list. ProcessScripts below is
        // shared the same way, and both simply stay null when the source's are null.
        MandatoryNavLinkParameters = e.MandatoryNavLinkParameters;
        Joins = e.Joins.Select(el => new ProcessJoin(el)).ToList();
        Triggers = e.Triggers.Select(el => new ProcessTrigger(el)).ToList();
        AppLinks = e.AppLinks.Select(el => new ProcessAppLink(el)).ToList();
        Restrictions = e.Restrictions;
        SelectionPages = e.SelectionPages.Select(el => new ProcessSelectionPageEntity(el)).ToList();
        // A cast, not a conversion: the source's StoredProcedure and ParametersPage must actually
        // be ProcessStoredProcedureEntity and ProcessParametersPageEntity, or InvalidCastException
        // is thrown. ProcessEntity.Initialize assigns exactly these types.
        StoredProcedure = (ProcessStoredProcedureEntity)e.StoredProcedure;
        ParametersPage = (ProcessParametersPageEntity)e.ParametersPage;
        ProcessScripts = e.ProcessScripts;
        // The three sub-group lists all go through the DimMeasSubGroupEntity constructor; they
        // differ only in which source list they come from.
        DimensionSubGroups = e.DimensionSubGroups.Select(el => new DimMeasSubGroupEntity(el)).ToList();
        MeasureSubGroups = e.MeasureSubGroups.Select(el => new DimMeasSubGroupEntity(el)).ToList();
        DescriptionSubGroups = e.DescriptionSubGroups.Select(el => new DimMeasSubGroupEntity(el)).ToList();


    }
    // Recursive function to reorder JoinEntities based on nested JoinLineEntities
    public void ReorderProcessJoinsRecursive(List<ProcessJoin> joins, List<ProcessJoin> orderedJoins, string fromTable)
    {
        // Every pass scans the whole list from the start; joins already in the ordered list are
        // skipped, so each join is added at most once and a cycle between aliases ends.
        foreach (var item in joins)
        {
            // The method reads only its arguments, never this instance's Joins. The caller passes
            // the list to order, a target list that may start empty, and the alias to start from;
            // a join already in the target is treated as placed. A join with a null or empty
            // JoinLines can never be reached, so it is skipped without an error.
            if (item.JoinLines != null && item.JoinLines.Count > 0)
            {
                // The match is on the FromTableAlias of any of the join's lines, not on the join's
                // own FromTableAlias. Contains compares references, since ProcessJoin does not
                // override Equals, so a separate object with equal values counts as not yet
                // placed.
                if (!orderedJoins.Contains(item) && item.JoinLines.Any(j => j.FromTableAlias == fromTable))
                {
                    // Found a join with the specified FromTableAlias, add it to the ordered list
                    orderedJoins.Add(item);

                    // The order is depth first: joins that hang off the new join's alias are
                    // appended before the loop moves on to the next join from the current alias.
                    // Example: joins A (a line from F to D1), B (a line from D1 to D2) and C (a
                    // line from F to D3), called with "F". A is added, the call on D1 adds B, the
                    // call on D2 finds nothing, and back at F the loop adds C, giving A, B, C.
                    // Joins never chained from the starting alias stay out of orderedJoins.
                    ReorderProcessJoinsRecursive(joins, orderedJoins, item.JoinTableAlias);
                }
            }
        }
    }

    /// <summary>
    /// Builds a ViewEntity keyed by ID (not ProcessId) with one column per field, in Fields order,
    /// each carrying only the FieldKey. When Fields is null, Columns is left as ViewEntity
    /// initialises it; an empty Fields gives an empty list, and duplicate keys give duplicate
    /// columns.
    /// </summary>
    public ViewEntity GetBasicView()
    {
        ViewEntity view = new ViewEntity() { ProcessId = this.ID };
        if (Fields!=null)
        {
            // ToList takes a snapshot, so fields added to Fields afterwards do not appear in this
            // view.
            view.Columns = Fields.Select(field => new ViewColumnEntity() { FieldKey = field.FieldKey }).ToList();
        }
        return view;

    }
}

public class ProcessAddInForExcel
{
    public int Published { get; set; }
    public int DynamicOlap { get; set; }
    public ProcessTimeOut TimeOut { get; set; }
    public ProcessCache Cache { get; set; }
    public ProcessAddInForExcel()
    {

    }
    /// <summary>
    /// TimeOut and Cache are converted into new objects, so the source must have both set; a null
    /// one throws NullReferenceException inside the nested constructor.
    /// </summary>
    public ProcessAddInForExcel(IProcessAddInForExcel e)
    {
        Published = e.Published;
        DynamicOlap = e.DynamicOlap;
        TimeOut = new ProcessTimeOut(e.TimeOut);
        Cache = new ProcessCache(e.Cache);
    }
}

/// <summary>
/// One application link of a process; BIProcess builds one for each entry of IProcess.AppLinks.
/// </summary>
public class ProcessAppLink
{
    public string AppLinkId { get; set; }
    public AppLinkType AppLinkType { get; set; }
    public string LinkFields { get; set; }
    public string AppLinkFileId { get; set; }
    public string AppLinkDescription { get; set; }
    public ProcessAppLink()
    {

    }
    public ProcessAppLink(IProcessAppLink e)
    {
        AppLinkId = e.AppLinkId;
        AppLinkType = e.AppLinkType;
        LinkFields = e.LinkFields;
        AppLinkFileId = e.AppLinkFileId;
    }
}
/// <summary>
/// Cache schedule settings under ProcessAddInForExcel.Cache. The copy constructor takes each member
/// as it is, with no range check on values such as DayInMonth, DayInWeek, WeekInMonth or Minute.
/// </summary>
public class ProcessCache
{
    public IntervalType Interval { get; set; }
    public DateTime Time { get; set; }
    public string Days { get; set; }
    public int DayInMonth { get; set; }
    public int DayInWeek { get; set; }
    public int WeekInMonth { get; set; }
    public int Minute { get; set; }
    public DateTime Date { get; set; }
    public ProcessCache()
    {

    }
    public ProcessCache(IProcessCache e)
    {
        Interval = e.Interval;
        Time = e.Time;
        Days = e.Days;
        DayInMonth = e.DayInMonth;
        DayInWeek = e.DayInWeek;
        WeekInMonth = e.WeekInMonth;
        Minute = e.Minute;
        Date = e.Date;
    }
}


/// <summary>
/// ProcessField implements IProcessField itself, so one ProcessField can be the source for
/// another's copy constructor and can be passed wherever an IProcessField is expected.
/// </summary>
public class ProcessField : IProcessField
{
    public string FieldKey { get; set; }
    public string FieldKeyBinding { get; set; }
    public string FieldKeyInScript { get; set; }
    public string FieldName { get; set; }
    public string TableAlias { get; set; }
    public string TableName { get; set; }
    public string ColumnGroupNameBinding { get; set; }
    public int Order { get; set; }
    public string Version { get; set; }
    public string AfterEditEvent { get; set; }
    public string Format { get; set; }
    public string FormatDisplay { get; set; }
    public FieldGlobalFormatEntity GlobalFormat { get; set; }
    public string ColumnGroupHeading { get; set; }
    public int DataFieldType { get; set; }
    public DataFieldTypeGroup DataFieldTypeGroup { get; set; }
    public string ColumnHeading { get; set; }
    public int Groupable { get; set; }
    public SubTotalTypes SubTotal { get; set; }
    public bool HideHeader { get; set; }
    public string Calculation { get; set; }
    public WindowFunctionEntity WindowFunction { get; set; }
    public JScriptCalculationEntity JScriptCalculation { get; set; }
    public EditCalculationEntity EditCalculation { get; set; }
    public string OnCalculationEvent { get; set; }
    public string OnValidationEvent { get; set; }
    public string EditableAdvanced { get; set; }
    public int AddRequired { get; set; }
    public string SplitByRationOn { get; set; }
    public string DefaultValue { get; set; }
    public int IsCalculatable { get; set; }
    public int IsUpdatable { get; set; }
    public string VisibleAdvanced { get; set; }
    public int EditableLevel { get; set; }
    public int VisibleLevel { get; set; }
    public string FullTypeName { get; set; }
    public DrataliaDataTypes DataType { get; set; }
    public int Datalength { get; set; }
    public string DescriptionFormat { get; set; }
    public string DescriptionField { get; set; }
    public string DescriptionSource { get; set; }
    public string DimensionTitle { get; set; }
    public string Definition { get; set; }
    public string ParameterName { get; set; }
    public int CubeDimensionOrder { get; set; }
    public string SubTotalRestrictions { get; set; }
    public string SubTotalExceptions { get; set; }
    public string MatrixHeaderValue { get; set; }
    public string PromptOption { get; set; }
    public int PromptRestricted { get; set; }
    public string PromptProcessId { get; set; }
    public SortOrder SortOrderForPrompt { get; set; }
    public string FilterForPrompt { get; set; }
    public int WidthInFieldArea { get; set; }
    public string RelatedFields { get; set; }
    public bool ValidateAgainstPrompt { get; set; }
    /// <summary>
    /// ProcessEntity.ReplaceReservedWords quotes these two separately only when the WithAlias text
    /// starts with TableAliasDotFieldNameOrCalculation. It then quotes that prefix and appends the
    /// remaining alias text as given; otherwise it quotes the WithAlias text as a whole.
    /// </summary>
    public string TableAliasDotFieldNameOrCalculationWithAlias { get; set; }
    public string TableAliasDotFieldNameOrCalculation { get; set; }
    public string ColumnGroupAndHeading { get; set; }
    public string ColumnGroupHeadingResolved { get; set; }
    public string ColumnHeadingResolved { get; set; }
    public string SubGroupId { get; set; }
    public int IndexInGroup { get; set; }

    public ProcessField()
    {

    }
    public ProcessField(IProcessField e)
    {
        // This is the one copy constructor that rejects a null source with ArgumentNullException,
        // instead of failing with NullReferenceException on the first member it reads.
        if (e == null)
        {
            throw new ArgumentNullException(nameof(e));
        }

        FieldKey = e.FieldKey;
        FieldKeyBinding = e.FieldKeyBinding;
        FieldKeyInScript = e.FieldKeyInScript;
        FieldName = e.FieldName;
        TableAlias = e.TableAlias;
        TableName = e.TableName;
        ColumnGroupNameBinding = e.ColumnGroupNameBinding;
        Order = e.Order;
        Version = e.Version;
        AfterEditEvent = e.AfterEditEvent;
        Format = e.Format;
        FormatDisplay = e.FormatDisplay;
        // GlobalFormat, WindowFunction, JScriptCalculation and EditCalculation are assigned
        // straight from the source, not rebuilt through a constructor as BIProcess does for its
        // nested objects.
        GlobalFormat = e.GlobalFormat;
        ColumnGroupHeading = e.ColumnGroupHeading;
        DataFieldType = e.DataFieldType;
        DataFieldTypeGroup = e.DataFieldTypeGroup;
        ColumnHeading = e.ColumnHeading;
        HideHeader = e.HideHeader;
        Groupable = e.Groupable;
        SubTotal = e.SubTotal;
        Calculation = e.Calculation;
        WindowFunction = e.WindowFunction;
        JScriptCalculation = e.JScriptCalculation;
        EditCalculation = e.EditCalculation;
        OnCalculationEvent = e.OnCalculationEvent;
        OnValidationEvent = e.OnValidationEvent;
        EditableAdvanced = e.EditableAdvanced;
        AddRequired = e.AddRequired;
        SplitByRationOn = e.SplitByRationOn;
        DefaultValue = e.DefaultValue;
        IsCalculatable = e.IsCalculatable;
        IsUpdatable = e.IsUpdatable;
        VisibleAdvanced = e.VisibleAdvanced;
        EditableLevel = e.EditableLevel;
        VisibleLevel = e.VisibleLevel;
        FullTypeName = e.FullTypeName;
        DataType = e.DataType;
        Datalength = e.Datalength;
        DescriptionFormat = e.DescriptionFormat;
        DescriptionField = e.DescriptionField;
        DescriptionSource = e.DescriptionSource;
        DimensionTitle = e.DimensionTitle;
        Definition = e.Definition;
        ParameterName = e.ParameterName;
        CubeDimensionOrder = e.CubeDimensionOrder;
        SubTotalRestrictions = e.SubTotalRestrictions;
        SubTotalExceptions = e.SubTotalExceptions;
        MatrixHeaderValue = e.MatrixHeaderValue;
        PromptOption = e.PromptOption;
        PromptRestricted = e.PromptRestricted;
        PromptProcessId = e.PromptProcessId;
        SortOrderForPrompt = e.SortOrderForPrompt;
        FilterForPrompt = e.FilterForPrompt;
        WidthInFieldArea = e.WidthInFieldArea;
        RelatedFields = e.RelatedFields;
        ValidateAgainstPrompt = e.ValidateAgainstPrompt;
        TableAliasDotFieldNameOrCalculationWithAlias = e.TableAliasDotFieldNameOrCalculationWithAlias;
        TableAliasDotFieldNameOrCalculation = e.TableAliasDotFieldNameOrCalculation;
        ColumnGroupAndHeading = e.ColumnGroupAndHeading;
        ColumnGroupHeadingResolved = e.ColumnGroupHeadingResolved;
        ColumnHeadingResolved = e.ColumnHeadingResolved;
        IndexInGroup = e.IndexInGroup;
        SubGroupId = e.SubGroupId;
    }
}
public class ProcessFieldArea
{
    public int Height { get; set; }
    public int Width { get; set; }
    public string FontName { get; set; }
    public double FontSize { get; set; }
    public int RowHeight { get; set; }
    public int PropCaptionColWidth { get; set; }
    public ProcessFieldArea()
    {

    }
    public ProcessFieldArea(IProcessFieldArea e)
    {
        Height = e.Height;
        Width = e.Width;
        FontName = e.FontName;
        FontSize = e.FontSize;
        RowHeight = e.RowHeight;
        PropCaptionColWidth = e.PropCaptionColWidth;
    }
}
public class ProcessJoin
{
    public JOIN_TYPE JoinType { get; set; }
    public string JoinTableName { get; set; }
    public string JoinTableAlias { get; set; }
    public string FromTableName { get; set; }
    public string FromTableAlias { get; set; }
    /// <summary>
    /// Both lists start empty, so a join built with the parameterless constructor can be enumerated
    /// at once. The copy constructor replaces them with converted lists, which requires the
    /// source's JoinLines and SpecificValues to be non-null.
    /// </summary>
    public List<ProcessJoinLine> JoinLines { get; set; } = [];
    public List<SpecificValueJoinEntity> SpecificValues { get; set; } = [];
    public ProcessJoin()
    {

    }
    public ProcessJoin(IProcessJoin e)
    {
        JoinType = e.JoinType;
        JoinTableName = e.JoinTableName;
        JoinTableAlias = e.JoinTableAlias;
        FromTableName = e.FromTableName;
        FromTableAlias = e.FromTableAlias;
        JoinLines = e.JoinLines.Select(el => new ProcessJoinLine(el)).ToList();
        SpecificValues = e.SpecificValues.Select(el => new SpecificValueJoinEntity(el)).ToList();
    }
}
/// <summary>
/// One equality condition of a join, FromTableAlias.FromField against ToTableAlias.ToField.
/// ReorderProcessJoinsRecursive chains joins through these lines' FromTableAlias values.
/// </summary>
public class ProcessJoinLine
{
    public string FromTableAlias { get; set; }
    public string FromField { get; set; }
    public string ToTableAlias { get; set; }
    public string ToField { get; set; }
    public ProcessJoinLine()
    {

    }
    public ProcessJoinLine(IProcessJoinLine e)
    {
        FromTableAlias = e.FromTableAlias;
        FromField = e.FromField;
        ToTableAlias = e.ToTableAlias;
        ToField = e.ToField;
    }
}
public class ProcessLayout
{
    public ProcessFieldArea FieldArea { get; set; }
    public ProcessTableArea TableArea { get; set; }
    public ProcessLayout()
    {

    }
    /// <summary>
    /// Both areas are converted, so the source must supply FieldArea and TableArea; a null one
    /// throws NullReferenceException in the nested constructor.
    /// </summary>
    public ProcessLayout(IProcessLayout e)
    {
        FieldArea = new ProcessFieldArea(e.FieldArea);
        TableArea = new ProcessTableArea(e.TableArea);
    }
}
public class ProcessMatrixHeader
{
    public int DisplayOnTopRow { get; set; }
    public string KeyField { get; set; }
    public ProcessMatrixHeader()
    {

    }
    public ProcessMatrixHeader(IProcessMatrixHeader e)
    {
        DisplayOnTopRow = e.DisplayOnTopRow;
        KeyField = e.KeyField;
    }
}
public class ProcessOlap
{
    public string CubeGuid { get; set; }
    public string SliceField { get; set; }
    public int EnableScenarios { get; set; }
    public int EnableDynamicNavigation { get; set; }
    public int Version { get; set; }
    public ProcessOlap()
    {

    }
    public ProcessOlap(IProcessOlap e)
    {
        CubeGuid = e.CubeGuid;
        SliceField = e.SliceField;
        EnableScenarios = e.EnableScenarios;
        EnableDynamicNavigation = e.EnableDynamicNavigation;
        Version = e.Version;
    }
}
public class ProcessOnOpen
{
    public string Prompt { get; set; }
    public int Action { get; set; }
    public ProcessOnOpen()
    {

    }
    public ProcessOnOpen(IProcessOnOpen e)
    {
        Prompt = e.Prompt;
        Action = e.Action;
    }
}
public class ProcessPerformance
{
    public int QueryTimeout { get; set; }
    public int MaximumRecords { get; set; }
    public int OptimizeForRecords { get; set; }
    public ProcessPerformance()
    {

    }
    public ProcessPerformance(IProcessPerformance e)
    {
        QueryTimeout = e.QueryTimeout;
        MaximumRecords = e.MaximumRecords;
        OptimizeForRecords = e.OptimizeForRecords;
    }
}

/// <summary>
/// This class has only the parameterless constructor, so EnvId, ProcessId and StoredProcedure all
/// start null and must be set through their properties.
/// </summary>
public class ProcessStoredProcedureExecutionInformation
{
    public string EnvId { get; set; }
    public string ProcessId { get; set; }
    public ProcessStoredProcedureEntity StoredProcedure { get; set; }
    public ProcessStoredProcedureExecutionInformation()
    {

    }
}

// table entity that describes a table in the model that is portrayed on the modeler as a table object
public class ProcessTable
{
    public string TableName { get; set; }
    public string TableAlias { get; set; }
    public int Height { get; set; }
    public int Width { get; set; }
    public int Left { get; set; }
    public int Top { get; set; }
    public string FontName { get; set; }
    public double FontSize { get; set; }
    public int RowHeight { get; set; }
    public string TableNameWithAtLibAndAlias { get; set; }
    public ProcessTable()
    {

    }
    /// <summary>
    /// TableNameWithAtLibAndAlias is copied as stored text and is not derived from TableName and
    /// TableAlias, so changing either of them later leaves it unchanged.
    /// </summary>
    public ProcessTable(IProcessTable e)
    {
        TableName = e.TableName;
        TableAlias = e.TableAlias;
        Height = e.Height;
        Width = e.Width;
        Left = e.Left;
        Top = e.Top;
        FontName = e.FontName;
        FontSize = e.FontSize;
        RowHeight = e.RowHeight;
        TableNameWithAtLibAndAlias = e.TableNameWithAtLibAndAlias;
    }
}
public class ProcessTableArea
{
    public int Height { get; set; }
    public int Width { get; set; }
    public ProcessTableArea()
    {

    }
    public ProcessTableArea(IProcessTableArea e)
    {
        Height = e.Height;
        Width = e.Width;
    }
}
public class ProcessTimeOut
{
    public int Threshold { get; set; }
    public int CacheFill { get; set; }
    public int SelectGroupBy { get; set; }
    public int SelectWhere { get; set; }
    public ProcessTimeOut()
    {

    }
    public ProcessTimeOut(IProcessTimeOut e)
    {
        Threshold = e.Threshold;
        CacheFill = e.CacheFill;
        SelectGroupBy = e.SelectGroupBy;
        SelectWhere = e.SelectWhere;
    }
}
public class ProcessTrigger
{
    public TriggerType TriggerType { get; set; }
    public string Description { get; set; }
    public string ScriptID { get; set; }
    public ProcessTrigger()
    {

    }
    public ProcessTrigger(IProcessTrigger e)
    {
        TriggerType = e.TriggerType;
        Description = e.Description;
        ScriptID = e.ScriptID;
    }
}
