/*
 * Maps one CustomTotalField to an editable column model and back. The constructor copies the field
 * and wraps its format in a ColumnFormatViewModel. ToFieldEntity rebuilds the field and turns
 * IsCalculatableColumn back into IsDescriptionColumn.
 */
using BICoreModels.BusinessEntities;
using System;

namespace BICoreModels.ViewModels
{
    /// <summary>
    /// Represents a CustomControlField model 
    /// </summary>
    public class CustomControlFieldViewModel
    {
        public string ColumnKey { get; set; }

        /// <summary>
        /// ColumnLabelText, DisplayValue and OriginalCalculationDisplay are set by neither mapping
        /// below, so they carry only what a caller assigns.
        /// </summary>
        public string ColumnLabelText { get; set; }

        public double Width { get; set; }

        public string Value { get; set; }

        public string DisplayValue { get; set; }

        public string OriginalCalculation { get; set; }

        public string ResolvedCalculation { get; set; }

        public string OriginalCalculationDisplay { get; set; }

        public string Type { get; set; }

        public string Alignement { get; set; }

        public ColumnFormatViewModel Format { get; set; }

        public bool IsCalculatableColumn { get; set; }

        public bool IsSpacer { get; set; }

        public CustomControlFieldViewModel() { }

        public CustomControlFieldViewModel(CustomTotalField field)
        {
            this.ColumnKey = field.FieldKey;
            this.IsCalculatableColumn = !field.IsDescriptionColumn;
            this.Width = field.Width;
            this.OriginalCalculation = field.OriginalCalculation;
            this.ResolvedCalculation = field.Resolvedcalculation;
            this.Type = field.Type;
            this.Alignement = field.Alignment;
            this.IsSpacer = field.IsSpacer;

            // Value is copied only for description columns. A calculatable column keeps Value
            // null, and ToFieldEntity then writes null back to the field.
            if (!this.IsCalculatableColumn) 
            {
                this.Value = field.Value;
            }
            // ColumnFormatViewModel accepts a null format and still returns a model, so Format is
            // never null after this constructor.
            this.Format = new ColumnFormatViewModel(field.Format);
        }

        public CustomTotalField ToFieldEntity()
        {
            // A null Format maps to a null entity format, not to a default one.
            return new CustomTotalField()
            {
                Alignment = this.Alignement,
                IsSpacer = this.IsSpacer,
                FieldKey = this.ColumnKey,
                IsDescriptionColumn = !IsCalculatableColumn,
                Type = this.Type,
                Width = this.Width,
                Value = this.Value,
                OriginalCalculation = this.OriginalCalculation,
                Resolvedcalculation = this.ResolvedCalculation,
                Format = this.Format == null ? null : this.Format.ToFormatEntity()
            };
        }
    }
}
