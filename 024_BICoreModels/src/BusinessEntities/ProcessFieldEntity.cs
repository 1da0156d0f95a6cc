/*
 * Describes one process field: its table, alias and name, headings, calculations and scripts,
 * formats, prompt, subtotal and editing settings. From these it derives the keys and SQL fragments
 * that other code uses. FieldKey, FieldKeyBinding, FieldKeyInScript and the two
 * TableAliasDotFieldName properties are recomputed on every read, so they follow the current
 * TableAlias, TableName, FieldName and calculations. DataFieldTypeGroup has a private setter that
 * only the DataFieldType setter uses, which keeps the two in step. ColumnGroupAndHeading is built
 * from the resolved headings and ignores assignment.
 */
#region

using BICoreModels.Interfaces;
using Shared.Objects;
using Dratalia.DBProviders.Abstractions;
using System;
using Dratalia.Globals;
using BICoreModels.DomainModel;
using System.ComponentModel.DataAnnotations;
using Newtonsoft.Json;
using System.ComponentModel;

#endregion

namespace BICoreModels.BusinessEntities
{
    public class ProcessFieldEntity : IProcessField
    {
        /// <summary>
        /// Backing store for DataFieldType, written only through its setter so the derived group is
        /// recomputed on each change.
        /// </summary>
        private int _dataFieldType;

        /// <summary>
        /// Receives the value FieldKeyInScript computes, but the getter rebuilds it on every read,
        /// so it never serves as a cached result.
        /// </summary>
        private string _fieldKeyInScript = string.Empty;

        public ProcessFieldEntity()
        {
            //parameterless constructor is neccessary for Deserialization of XML
        }

        public string AfterEditEvent { get; set; } = string.Empty;

        public string Calculation { get; set; } = string.Empty;

        public string ColumnGroupHeading { get; set; } = string.Empty;
        public string ColumnHeading { get; set; } = string.Empty;

        public string FullTypeName { get; set; } = string.Empty;

        public string DefaultValue { get; set; } = string.Empty;

        public string Definition { get; set; } = string.Empty;
        public string ParameterName { get; set; } = string.Empty;

        public string DescriptionFormat { get; set; } = string.Empty;

        public string DescriptionField { get; set; } = string.Empty;


        public string DescriptionSource { get; set; } = string.Empty;

        public string DimensionTitle { get; set; } = string.Empty;

        public string EditableAdvanced { get; set; } = string.Empty;

        /// <summary>
        /// The Key attribute marks FieldName as the identifying member for tools that read data
        /// annotations.
        /// </summary>
        [Key]
        public string FieldName { get; set; } = string.Empty;

        public string FilterForPrompt { get; set; } = string.Empty;

        public string Format { get; set; } = string.Empty;

        public string FormatDisplay { get; set; } = string.Empty;

        public string MatrixHeaderValue { get; set; } = string.Empty;

        public string OnCalculationEvent { get; set; } = string.Empty;

        public string OnValidationEvent { get; set; } = string.Empty;

        public string SplitByRationOn { get; set; } = string.Empty;

        public string SubTotalRestrictions { get; set; } = string.Empty;

        public string SubTotalExceptions { get; set; } = string.Empty;

        public string TableAlias { get; set; } = string.Empty;


        public string Version { get; set; } = string.Empty;

        public string VisibleAdvanced { get; set; } = string.Empty;

        public string RelatedFields { get; set; } = string.Empty;


        public string TableName { get; set; } = string.Empty;

        public string ColumnGroupHeadingResolved { get; set; } = string.Empty;

        public string ColumnHeadingResolved { get; set; } = string.Empty;

        /// <summary>
        /// Alias-qualified name: TableAlias "T1" and FieldName "Amount" give "T1.Amount". An empty
        /// alias still leaves the dot, giving ".Amount".
        /// </summary>
        public string FieldKey => TableAlias + "." + FieldName;

        /// <summary>
        /// Both alias and field pass through SQLInfoColumnEntity.ReplaceSpecialCharactor before
        /// joining, so the result has the shape Binding_&lt;alias&gt;_&lt;field&gt; with whatever
        /// that helper returns for each part.
        /// </summary>
        public string FieldKeyBinding => "Binding_" + SQLInfoColumnEntity.ReplaceSpecialCharactor(TableAlias) + "_" +
                                         SQLInfoColumnEntity.ReplaceSpecialCharactor(FieldName);

        /// <summary>
        /// Builds a script identifier from table and field. A bracketed field name loses its
        /// brackets and has spaces turned into underscores, so "[Net Amount]" becomes "Net_Amount".
        /// A TableName of "*SERVER" or "*CLIENT" wins over the alias and is written without the
        /// asterisk, giving "SERVER_Net_Amount". Otherwise TableAlias is used, such as
        /// "T1_Net_Amount", with TableName as the fallback when the alias is empty. The joined text
        /// then goes through RegexHelper.GetFieldKeyInScript to give the final value.
        /// </summary>
        public string FieldKeyInScript
        {
            get
            {
                var tableAlias = TableName;
                var fieldName = FieldName;

                // Only names wrapped in both brackets are changed; an unbracketed "Net Amount"
                // keeps its space.
                if (fieldName.StartsWith("[") && fieldName.EndsWith("]"))
                {
                    fieldName = fieldName.Substring(1, fieldName.Length - 2);
                    fieldName = fieldName.Replace(" ", "_");
                }

                if (tableAlias == "*SERVER")
                {
                    tableAlias = "*SERVER".Replace("*", string.Empty);
                    _fieldKeyInScript = tableAlias + "_" + fieldName;
                }
                else if (tableAlias == "*CLIENT")
                {
                    tableAlias = "*CLIENT".Replace("*", string.Empty);
                    _fieldKeyInScript = tableAlias + "_" + fieldName;
                }
                else
                {
                    _fieldKeyInScript = !string.IsNullOrEmpty(TableAlias)
                        ? TableAlias + "_" + fieldName
                        : tableAlias + "_" + fieldName;
                }

                return _fieldKeyInScript = RegexHelper.GetFieldKeyInScript(_fieldKeyInScript);
            }
        }

        public string ColumnGroupNameBinding { get; set; }
        public int AddRequired { get; set; }
        public WindowFunctionEntity WindowFunction { get; set; }

        public JScriptCalculationEntity JScriptCalculation { get; set; }
        public EditCalculationEntity EditCalculation { get; set; }
        public int CubeDimensionOrder { get; set; }
        public bool HideHeader { get; set; }


        #region Implementation of IProcessField

        public int DataFieldType
        {
            get => _dataFieldType;
            set
            {
                // The group is derived when the type is set rather than when it is read, so a
                // deserializer or caller that sets DataFieldType gets the matching group at the
                // same time.
                _dataFieldType = value;
                DataFieldTypeGroup = GetDataFieldTypeGroup(_dataFieldType);
            }
        }

        /// <summary>
        /// Maps the numeric type to its group. 0 and 11 give Dimension, 30 gives Description, and
        /// 1, 20 and 21 give Measure. 97, 98 and 99 give the three user-calculated groups. Any
        /// other value, for example 5, stays None.
        /// </summary>
        private DataFieldTypeGroup GetDataFieldTypeGroup(int dataFieldType)
        {
            DataFieldTypeGroup groupType = DataFieldTypeGroup.None;

            switch (dataFieldType)
            {
                case 0:
                case 11:
                    groupType = DataFieldTypeGroup.Dimension;
                    break;
                case 30:
                    groupType = DataFieldTypeGroup.Description;
                    break;
                case 20:
                case 1:
                case 21:
                    groupType = DataFieldTypeGroup.Measure;
                    break;
                case 97:
                    groupType = DataFieldTypeGroup.UserCalculatedDimension;
                    break;
                case 98:
                    groupType = DataFieldTypeGroup.UserCalculatedMeasure;
                    break;
                case 99:
                    groupType = DataFieldTypeGroup.UserCalculatedPivot;
                    break;
            }

            return groupType;
        }

        public DataFieldTypeGroup DataFieldTypeGroup { get; private set; }

        public DrataliaDataTypes DataType { get; set; }
        public int Datalength { get; set; }
        public int EditableLevel { get; set; }
        public FieldGlobalFormatEntity GlobalFormat { get; set; }
        public int Groupable { get; set; }
        public int IsCalculatable { get; set; }
        public int IsUpdatable { get; set; }
        public int Order { get; set; }
        public string PromptOption { get; set; }
        public string PromptProcessId { get; set; }
        public int PromptRestricted { get; set; }
        public SortOrder SortOrderForPrompt { get; set; }

        public SubTotalTypes SubTotal { get; set; }

        public int VisibleLevel { get; set; }
        public int WidthInFieldArea { get; set; }

        public bool ValidateAgainstPrompt { get; set; }

        /// <summary>
        /// Returns a select-list item. A non-empty Calculation takes precedence over the script
        /// content, and either one is wrapped in parentheses and aliased by FieldName: Calculation
        /// "A+B" with FieldName "Total" gives (A+B) as "Total". With neither, the result is the
        /// plain alias-qualified column, such as T1.Total, with no alias clause.
        /// </summary>
        public string TableAliasDotFieldNameOrCalculationWithAlias
        {
            get
            {
                string toReturn;
                if (!string.IsNullOrEmpty(Calculation) && Calculation.Length > 0)
                {
                    toReturn = "(" + Calculation + ") as \"" + FieldName + "\"";
                }
                else if (JScriptCalculation != null && JScriptCalculation.ScriptContent != null &&
                         JScriptCalculation.ScriptContent.Length > 0)
                {
                    toReturn = "(" + JScriptCalculation.ScriptContent + ") as \"" + FieldName + "\"";
                }
                else
                {
                    toReturn = TableAlias + "." + FieldName;
                }

                return toReturn;
            }
        }

        /// <summary>
        /// Uses the same precedence as the aliased variant but adds no as clause, so Calculation
        /// "A+B" gives (A+B), ready to embed inside a larger expression.
        /// </summary>
        public string TableAliasDotFieldNameOrCalculation
        {
            get
            {
                //wrapping within parentheses ensures a consistent behaviour the column does not get incorrectly appended to a more complex SQL expression
                string toReturn;
                if (!string.IsNullOrEmpty(Calculation) && Calculation.Length > 0)
                {
                    toReturn = "(" + Calculation + ")";
                }
                else if (JScriptCalculation != null && JScriptCalculation.ScriptContent != null &&
                         JScriptCalculation.ScriptContent.Length > 0)
                {
                    toReturn = "(" + JScriptCalculation.ScriptContent + ")";
                }
                else
                {
                    toReturn = TableAlias + "." + FieldName;
                }

                return toReturn;
            }
        }

        /// <summary>
        /// Joins the trimmed resolved group heading and the resolved column heading with a space,
        /// so " Sales " and "Q1" give "Sales Q1". A null, empty or whitespace-only group returns
        /// the column heading alone.
        /// </summary>
        public string ColumnGroupAndHeading
        {
            get
            {
                var groupAndHeading = string.Empty;
                if (!string.IsNullOrEmpty(ColumnGroupHeadingResolved) && ColumnGroupHeadingResolved.Trim().Length > 0)

                {
                    groupAndHeading = ColumnGroupHeadingResolved.Trim() + " " + ColumnHeadingResolved;
                }
                else
                {
                    groupAndHeading = ColumnHeadingResolved;
                }

                return groupAndHeading;
            }
            // Assignments are discarded, so the value always comes from the resolved headings.
            set { }
        }




        public string SubGroupId { get; set; }

        public int IndexInGroup { get; set; }

        #endregion
    }
}
