/*
 * Holds one conditional formatting rule for a column. The rule has two parts: the condition that
 * selects cells, and the style applied to those cells. The condition covers condition and
 * operation type, two string operands, and an optional dependent column, global variable or group
 * level. The style covers font, colours, borders, background option and icon. Clone produces a
 * property-by-property copy.
 */
using System;

namespace BICoreModels.BusinessEntities
{
    public class ColumnRuleEntity
    {
        public ColumnRuleEntity()
        {
        }
        public string Guid { get; set; }
        public string FieldKey { get; set; }
        public string FormatValueType { get; set; }
        public string DependentColumn { get; set; }
        public string DependentColumnPivotKey { get; set; }
        public string ConditionType { get; set; }
        public string OperationType { get; set; }
        /// <summary>
        /// Both operands are stored as strings whatever the data type of the column they are
        /// compared with.
        /// </summary>
        public string StringValue1 { get; set; }
        public string StringValue2 { get; set; }
        public string CellFontWeight { get; set; }
        public string CellFontStyle { get; set; }
        public string CellForeground { get; set; }
        public string CellBackground { get; set; }
        /// <summary>
        /// CellBorderActivated and the four side flags are separate booleans; this class does not
        /// make the sides depend on the activation flag.
        /// </summary>
        public bool CellBorderActivated { get; set; }
        public string CellBorderStyle { get; set; }
        public string CellBorderSize { get; set; }
        public bool CellBorderTop { get; set; }
        public bool CellBorderBottom { get; set; }
        public bool CellBorderLeft { get; set; }
        public bool CellBorderRight { get; set; }
        public BackgroundOption BackgroundOption { get; set; }
        public string GlobalVariableKey { get; set; }
        public string GlobalVariableFullTypeName { get; set; }
        public string GroupLevel { get; set; }
        public string GroupValueFieldKey { get; set; }
        public bool IsBackgroundColorTransparent { get; set; }
        /// <summary>
        /// Set Column Expandable been unexpandable
        /// </summary>
        public bool IsNotExpandable { get; set; }
        /// <summary>
        /// For Icon showing if ConditionValue is true
        /// </summary>
        public string IconName { get; set; }
        /// <summary>
        /// For Column Summary History (Only For Cell Condition Formating)
        /// </summary>
        public string Comment { get; set; }
        /// <summary>
        /// Copies every property by plain assignment into a new instance, Guid included, so the
        /// clone and the original carry the same identifier. A property added to the class later
        /// must also be added here, or clones will hold its default value instead. The result is
        /// typed object, so callers must cast it back to ColumnRuleEntity.
        /// </summary>
        public object Clone()
        {
            return new ColumnRuleEntity
            {
                BackgroundOption = this.BackgroundOption,
                CellBackground = this.CellBackground,
                CellBorderActivated = this.CellBorderActivated,
                CellBorderBottom = this.CellBorderBottom,
                CellBorderLeft = this.CellBorderLeft,
                CellBorderRight = this.CellBorderRight,
                CellBorderSize = this.CellBorderSize,
                CellBorderStyle = this.CellBorderStyle,
                CellBorderTop = this.CellBorderTop,
                CellFontStyle = this.CellFontStyle,
                CellFontWeight = this.CellFontWeight,
                CellForeground = this.CellForeground,
                Comment = this.Comment,
                ConditionType = this.ConditionType,
                DependentColumn = this.DependentColumn,
                DependentColumnPivotKey = this.DependentColumnPivotKey,
                FieldKey = this.FieldKey,
                FormatValueType = this.FormatValueType,
                GlobalVariableFullTypeName = this.GlobalVariableFullTypeName,
                GlobalVariableKey = this.GlobalVariableKey,
                GroupLevel = this.GroupLevel,
                GroupValueFieldKey = this.GroupValueFieldKey,
                Guid = this.Guid,
                IconName = this.IconName,
                IsBackgroundColorTransparent = this.IsBackgroundColorTransparent,
                IsNotExpandable = this.IsNotExpandable,
                OperationType = this.OperationType,
                StringValue1 = this.StringValue1,
                StringValue2 = this.StringValue2,
            };
        }
    }
}
