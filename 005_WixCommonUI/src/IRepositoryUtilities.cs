/*
 * Chooses the initial folder for a browse dialog and checks whether a path is rooted and local.
 */
namespace Wix.Common.UI
{
    public interface IRepositoryUtilities
    {
        string GetBrowserDialogInitialPath(string selectedPath, string defaultPath = null);

        bool IsPathValidRootedLocal(string pathString);
    }
}
