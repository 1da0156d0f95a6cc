/*
 * Describes one field of a process: its key forms, table and column naming, headings and
 * formatting, data type and length, aggregation and subtotal, calculations in several forms, edit
 * and visibility rules, prompt settings and subgroup placement. Several members are get-only and
 * come from implementations, such as the key variants, DataFieldTypeGroup and the combined
 * alias-and-name strings. Many flags are ints, not bools.
 */
namespace BICoreModels.Interfaces
{
    using BICoreModels.BusinessEntities;
    using System.ComponentModel.DataAnnotations;
    using System.ComponentModel;
    using System;
    using System.Text.Json.Serialization;
    using Newtonsoft.Json;
     public interface IProcessField
     {
        /// <summary>
        /// FieldKey, FieldKeyBinding and FieldKeyInScript are get-only, so callers cannot assign
        /// them; an implementation builds them.
        /// </summary>
        public string FieldKey { get; }

        public string FieldKeyBinding { get; }

        public string FieldKeyInScript { get; }

        public string FieldName { get; set; }

        public string TableAlias { get; set; }

        public string TableName { get; set; }

        public string ColumnGroupNameBinding { get; set; }

        public int Order { get; set; }

        public string Version { get; set; }

        public string AfterEditEvent { get; set; }

        public string Format { get; set; }

        public string FormatDisplay { get; set; }

        /// <summary>
        /// GlobalFormat, like WindowFunction, JScriptCalculation and EditCalculation below, is a
        /// concrete BusinessEntities type, not an interface.
        /// </summary>
        public FieldGlobalFormatEntity GlobalFormat { get; set; }

        public string ColumnGroupHeading { get; set; }

        public int DataFieldType { get; set; }

        /// <summary>
        /// Get-only; an implementation supplies the group while DataFieldType above stays a raw
        /// settable int.
        /// </summary>
        public DataFieldTypeGroup DataFieldTypeGroup { get;}

        public string ColumnHeading { get; set; }

        /// <summary>
        /// Groupable is a plain int, not backed by an enum.
        /// </summary>
        public int Groupable { get; set; }
        //0 - None
        //1 - Avg
        //2 - Count
        //3 - Max
        //4 - Min
        //5 - Sum
        //6 - over cols
        //7 - vertical concat
        //8 - Corr
        //9 - CovarPop
        //10 - CovarSamp
        //11 - Distinct Count
        //12 - Dist Avg
        //13 - Dist Max
        //14 - Dist Min
        //15 - Dist Sum
        //16 - StDevP
        //17 - StDevS
        //18 - VarP
        //19 - VarS
        //20 - Group by
        public SubTotalTypes SubTotal { get; set; }

        /// <summary>
        /// Calculation, WindowFunction, JScriptCalculation and EditCalculation are independent
        /// slots; nothing in this contract ties them together.
        /// </summary>
        public string Calculation { get; set; }

        public WindowFunctionEntity WindowFunction { get; set; }

        public JScriptCalculationEntity JScriptCalculation { get; set; }

        public EditCalculationEntity
            EditCalculation
        {
            get;
            set;
        }

        public string OnCalculationEvent { get; set; }

        public string OnValidationEvent { get; set; }

        public string EditableAdvanced { get; set; }

        public int AddRequired { get; set; }

        public string SplitByRationOn { get; set; }

        public string DefaultValue { get; set; }

        public int IsCalculatable { get; set; }

        public int IsUpdatable { get; set; }

        public string VisibleAdvanced { get; set; }

        /// <summary>
        /// EditableLevel and VisibleLevel are ints, apart from the string EditableAdvanced and
        /// VisibleAdvanced settings.
        /// </summary>
        public int EditableLevel { get; set; }

        public int VisibleLevel { get; set; }

        public string FullTypeName { get; set; }

        /// <summary>
        /// DataType is a DrataliaDataTypes enum, and Datalength below holds its length as an int.
        /// </summary>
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

        public string
            PromptOption
        {
            get;
            set;
        }

        /// <summary>
        /// PromptRestricted is an int flag alongside the other prompt settings: PromptOption,
        /// PromptProcessId, SortOrderForPrompt and FilterForPrompt.
        /// </summary>
        public int PromptRestricted { get; set; }

        public string
            PromptProcessId
        {
            get;
            set;
        }

        public SortOrder
            SortOrderForPrompt
        {
            get;
            set;
        }

        public string FilterForPrompt { get; set; }

        public int WidthInFieldArea { get; set; }

        public string RelatedFields
        {
            get;
            set;
        }

        /// <summary>
        /// Both are get-only, so these combined alias-and-field or calculation strings come from
        /// the implementation and cannot be assigned.
        /// </summary>
        public string TableAliasDotFieldNameOrCalculationWithAlias { get; }

        public string TableAliasDotFieldNameOrCalculation { get; }

        public string ColumnGroupAndHeading
        {
            get;
            set;
        }

        /// <summary>
        /// The resolved headings are separate settable values; nothing here keeps them in step with
        /// ColumnGroupHeading and ColumnHeading.
        /// </summary>
        public string ColumnGroupHeadingResolved { get; set; }

        public string ColumnHeadingResolved { get; set; }

        /// <summary>
        /// SubGroupId is a string, matching the string ID of IDimMeasSubGroup; IndexInGroup is an
        /// int position.
        /// </summary>
        public string SubGroupId { get; set; }

        public int IndexInGroup { get; set; }

        /// <summary>
        /// ValidateAgainstPrompt and HideHeader are real bools, unlike the int flags above.
        /// </summary>
        public bool ValidateAgainstPrompt { get; set; }

        public bool HideHeader { get; set; }
    }
}
