/*
 * Holds the layout of a custom total row. CustomTotalViewEntity carries the row's colours, font,
 * border lines and height, and its Fields list holds one CustomTotalField per cell, each with a
 * field key, width, calculation text, value, alignment, spacer flag and format. Because it
 * implements IViewElement, the row can be set as a SectionEntity's ContentView. Neither class runs
 * any logic, and both constructors leave every reference property null, Fields included.
 */
using BICoreModels.Interfaces;
using System;
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class CustomTotalField
    {
        public bool IsDescriptionColumn { get; set; }
        public string FieldKey { get; set; }
        public double Width { get; set; }
        /// <summary>
        /// Sits beside OriginalCalculation, so the entered calculation text and the
        /// Resolvedcalculation text travel together.
        /// </summary>
        public string Resolvedcalculation { get; set; }
        public string OriginalCalculation { get; set; }
        public string Type { get; set; }
        public string Value { get; set; }
        public string Alignment { get; set; }
        public bool IsSpacer { get; set; }
        public FieldGlobalFormatEntity Format { get; set; }

        public CustomTotalField()
        {
        }

    }

    public class CustomTotalViewEntity : IViewElement
    {
        public string Background { get; set; }
        public string Foreground { get; set; }
        public int FontSize { get; set; }
        public string FontFamily { get; set; }
        public int FontWeight { get; set; }
        public string FontStyle { get; set; }
        public bool HorizontalLine { get; set; }
        public bool VerticalLine { get; set; }
        public int VerticalThickness { get; set; }
        public int HorizontalThickness { get; set; }
        public string BorderColor { get; set; }
        public bool UnderLine { get; set; }
        public double Height { get; set; }
        public List<CustomTotalField> Fields { get; set; }

        public CustomTotalViewEntity()
        {
        }
    }
}
