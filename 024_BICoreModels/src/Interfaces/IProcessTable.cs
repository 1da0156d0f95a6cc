/*
 * A table placed in a process: name and alias, position and size, font and row height.
 */
namespace BICoreModels.Interfaces
{
    public interface IProcessTable
    {
        string TableName { get; set; }

        string TableAlias { get; set; }

        int Height { get; set; }

        int Width { get; set; }

        int Left { get; set; }

        int Top { get; set; }

        string FontName { get; set; }

        double FontSize { get; set; }

        int RowHeight { get; set; }

        /// <summary>
        /// Get-only, so an implementation builds this combined name and callers cannot set it.
        /// </summary>
        string TableNameWithAtLibAndAlias { get; }
    }
}
