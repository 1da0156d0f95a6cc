/*
 * A process definition: identity and versioning, audit fields, option flags held as ints, settings
 * objects, and the tables, fields, joins, triggers, app links, variables, selection pages and
 * subgroups that make it up. GetSqlStatement and GetProcessFrom build SQL text from a data source
 * type and a field delimiter. ReorderAllJoins takes no arguments and returns nothing, so it works
 * on the process's own state.
 */
namespace BICoreModels.Interfaces
{
    using System;
    using System.Collections.Generic;

    public interface IProcess : IEntity, ICloneable
    {
        string ProcessId { get; set; }

        string BaseOnProcessId { get; set; }

        string CopiedFromProcessId { get; set; }

        string DataSourceId { get; set; }

        string Owner { get; set; }

        string PromptNick { get; set; }

        string DrataliaVersion { get; set; }

        int ProcessVersion { get; set; }

        string CreatedBy { get; set; }

        DateTime CreatedDate { get; set; }

        string LastUpdatedBy { get; set; }

        DateTime LastUpdatedDate { get; set; }

        DateTime LastAccessedDate { get; set; }

        string LastAccessedBy { get; set; }

        /// <summary>
        /// These option flags are ints, not bools, so the type does not limit them to 0 and 1.
        /// </summary>
        int DistinctSelection { get; set; }

        int GroupBySelection { get; set; }

        int UpdateableWorksheet { get; set; }

        int OnOpenSelectionPage { get; set; }

        int RoundOnDataLen { get; set; }

        int CustomGraphColors { get; set; }

        int UseCache { get; set; }

        IProcessOnOpen OnOpen { get; set; }

        IProcessMatrixHeader MatrixHeader { get; set; }

        IProcessPerformance Performance { get; set; }

        IProcessOlap Olap { get; set; }

        IProcessAddInForExcel AddInForExcel { get; set; }

        List<IProcessVariable> Variables { get; set; }

        IProcessLayout Layout { get; set; }

        string ProcessWhere { get; set; }

        /// <summary>
        /// ProcessOrderBy is get-only while ProcessWhere is settable, so the order-by text comes
        /// from the implementation.
        /// </summary>
        string ProcessOrderBy { get; }

        string ReturnFieldForPrompt { get; set; }

        double TableZoomPourcent { get; set; }

        string FactTableName { get; set; }

        string FactTableAlias { get; set; }

        List<IProcessTable> Tables { get; set; }

        double FieldZoomPercent { get; set; }

        List<IProcessField> Fields { get; set; }

        List<string> MandatoryNavLinkParameters { get; set; }

        List<IProcessJoin> Joins { get; set; }

        List<IProcessTrigger> Triggers { get; set; }

        List<IProcessAppLink> AppLinks { get; set; }

        /// <summary>
        /// Returns the field for a given field key; what happens when no field matches is left to
        /// the implementation.
        /// </summary>
        IProcessField GetField(string fieldKey);

        DateTime CachedTime { get; set; }

        string Restrictions { get; set; }

        string GetSqlStatement(DataSourceType dataSourceType, FieldDelimiter delimiter);

        /// <summary>
        /// bestSliceTable defaults to an empty string and allProcessJoins to null, so callers may
        /// pass only the type and delimiter.
        /// </summary>
        string GetProcessFrom(DataSourceType type, FieldDelimiter fieldDelimiter, string bestSliceTable = "", List<IProcessJoin> allProcessJoins = null);

        void ReorderAllJoins();

        List<IProcessSelectionPage> SelectionPages { get; set; }

        List<string> ProcessScripts { get; set; }

        /// <summary>
        /// Measure, dimension and description subgroups are three separate lists of the same
        /// IDimMeasSubGroup type.
        /// </summary>
        List<IDimMeasSubGroup> MeasureSubGroups { get; set; }

        List<IDimMeasSubGroup> DimensionSubGroups { get; set; }

        List<IDimMeasSubGroup> DescriptionSubGroups { get; set; }

        IProcessStoredProcedure StoredProcedure { get; set; }

        IProcessParametersPage ParametersPage { get; set; }
    }
}
