/*
 * An application link on a process: its ID, AppLinkType, linked fields string and file ID.
 */
namespace BICoreModels.Interfaces
{
    using BICoreModels.Enums;

    public interface IProcessAppLink
    {
        string AppLinkId { get; set; }

        AppLinkType AppLinkType { get; set; }

        string LinkFields { get; set; }

        string AppLinkFileId { get; set; }
    }
}
