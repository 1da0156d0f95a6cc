/*
 * Folder listing options for SharePoint: files only, files and folders, or recursive.
 */
namespace Dratalia.DBProviders.Abstractions;
public enum CDataSharePointFolderOption
{
    RecursiveAll,
    FilesOnly,
    FilesAndfolders,
    Recursive
}
