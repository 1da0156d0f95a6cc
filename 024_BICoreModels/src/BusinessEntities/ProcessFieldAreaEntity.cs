/*
 * Holds the field area's display settings (font name and size, width, height, row height and
 * caption column width) as plain settable properties with no logic.
 */
#region

using BICoreModels.Interfaces;

#endregion

namespace BICoreModels.BusinessEntities
{
    public class ProcessFieldAreaEntity : IProcessFieldArea
    {
        public ProcessFieldAreaEntity()
        {
            //parameterless constructor is neccessary for Deserialization of XML
        }

        #region Implementation of IProcessFieldArea

        public string FontName { get; set; } = string.Empty;
        public double FontSize { get; set; }
        public int Height { get; set; }
        public int PropCaptionColWidth { get; set; }
        public int RowHeight { get; set; }
        public int Width { get; set; }

        #endregion
    }
}
