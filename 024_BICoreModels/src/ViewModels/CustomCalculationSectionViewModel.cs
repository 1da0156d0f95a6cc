/*
 * Converts a section whose content is a custom total view into a flat model and back again. The
 * mapping constructor reads the section header and the style values of its CustomTotalViewEntity
 * content, then wraps each CustomTotalField in a CustomControlFieldViewModel. ToSectionEntity
 * reverses this and turns each field model back with ToFieldEntity. Both loops walk the list in
 * sequence, so field order is kept in both directions.
 */
using BICoreModels.BusinessEntities;
using System.Collections.Generic;

namespace BICoreModels.ViewModels
{
    /// <summary>
    /// Represents a CustomCalculationSection model 
    /// </summary>
    public class CustomCalculationSectionViewModel
    {
        public string ID { get; set; }

        public string Name { get; set; }

        public int TopMargin { get; set; }

        public string Background { get; set; }

        public int FontSize { get; set; }

        public string FontFamily { get; set; }

        public int FontWeight { get; set; }

        public string FontStyle { get; set; }

        public string Foreground { get; set; }

        public bool HorizontalLine { get; set; }

        public bool VerticalLine { get; set; }

        public int VerticalThickness { get; set; }

        public int HorizontalThickness { get; set; }

        public string BorderColor { get; set; }

        public bool UnderLine { get; set; }

        public double Height { get; set; }

        public List<CustomControlFieldViewModel> Fields { get; set; }

        public CustomCalculationSectionViewModel() { }

        /// <summary>
        /// Precondition: section.ContentView must be a CustomTotalViewEntity, because each direct
        /// cast below throws InvalidCastException for any other content type. Its Fields must also
        /// be non-null for the loop.
        /// </summary>
        public CustomCalculationSectionViewModel(SectionEntity section)
        {
            this.ID = section.Id;
            this.Name = section.Name;
            this.TopMargin = section.TopMargin;
            // Height is read from the content view, not from the section, and ToSectionEntity
            // writes it back to the content view.
            this.Height = ((CustomTotalViewEntity)section.ContentView).Height;
            this.Background = ((CustomTotalViewEntity)section.ContentView).Background;
            this.FontSize = ((CustomTotalViewEntity)section.ContentView).FontSize;
            this.FontFamily = ((CustomTotalViewEntity)section.ContentView).FontFamily;
            this.FontWeight = ((CustomTotalViewEntity)section.ContentView).FontWeight;
            this.FontStyle = ((CustomTotalViewEntity)section.ContentView).FontStyle;
            this.Foreground = ((CustomTotalViewEntity)section.ContentView).Foreground;
            this.HorizontalLine = ((CustomTotalViewEntity)section.ContentView).HorizontalLine;
            this.VerticalLine = ((CustomTotalViewEntity)section.ContentView).VerticalLine;
            this.VerticalThickness = ((CustomTotalViewEntity)section.ContentView).VerticalThickness;
            this.HorizontalThickness = ((CustomTotalViewEntity)section.ContentView).HorizontalThickness;
            this.BorderColor = ((CustomTotalViewEntity)section.ContentView).BorderColor;
            this.UnderLine = ((CustomTotalViewEntity)section.ContentView).UnderLine;
            // A new list is built here, so the model never shares the entity's field list.
            this.Fields = new List<CustomControlFieldViewModel>();
            foreach (var field in ((CustomTotalViewEntity)section.ContentView).Fields) 
            {
               this.Fields.Add(new CustomControlFieldViewModel(field));
            }
        }

        /// <summary>
        /// IsMasterSection is not stored on this model, so the rebuilt section is always non-master
        /// with ContentType.CustomControl, whatever the source section had.
        /// </summary>
        public SectionEntity ToSectionEntity() 
        {
            var section = new SectionEntity()
            {
                Id = this.ID,
                Name = this.Name,
                IsMasterSection = false,
                ContentType = ContentType.CustomControl,
                TopMargin = this.TopMargin,
                ContentView = new CustomTotalViewEntity()
                {
                    Background = this.Background,
                    FontFamily = this.FontFamily,
                    FontSize = this.FontSize,
                    FontStyle = this.FontStyle,
                    FontWeight = this.FontWeight,
                    Foreground = this.Foreground,
                    VerticalLine = this.VerticalLine,
                    HorizontalLine = this.HorizontalLine,
                    UnderLine = this.UnderLine,
                    BorderColor = this.BorderColor,
                    HorizontalThickness = this.HorizontalThickness,
                    VerticalThickness = this.VerticalThickness,
                    Height = this.Height,
                    Fields = new List<CustomTotalField>()                  
                },
            };

            // Fields must be non-null here. The mapping constructor always sets it, but a model
            // made with the parameterless constructor needs it assigned first. Each field model
            // becomes a CustomTotalField appended in the same order.
            foreach (var field in Fields) 
            {
                ((CustomTotalViewEntity)section.ContentView).Fields.Add(field.ToFieldEntity());
            }

            return section;
        }
    }
}
