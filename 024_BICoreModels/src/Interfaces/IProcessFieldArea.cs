/*
 * Layout of a process's field area: size, font name and size, row height and caption column width.
 */
namespace BICoreModels.Interfaces
{
    public interface IProcessFieldArea
    {
        int Height { get; set; }

        int Width { get; set; }

        string FontName { get; set; }

        double FontSize { get; set; }

        int RowHeight { get; set; }

        int PropCaptionColWidth { get; set; }
    }
}
