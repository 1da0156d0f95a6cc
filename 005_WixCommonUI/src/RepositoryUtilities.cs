using System;
using System.ComponentModel.Composition;
using System.IO;

namespace Wix.Common.UI
{
    [Export(typeof(IRepositoryUtilities))]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class RepositoryUtilities : IRepositoryUtilities
    {
        /// <summary>
        /// The nearest existing folder of the selected path (walking up its parents), else of the
        /// default path, else empty so the dialog opens at its own default.
        /// </summary>
        public string GetBrowserDialogInitialPath(string selectedPath, string defaultPath = null)
        {
            return NearestExistingFolder(selectedPath) ?? NearestExistingFolder(defaultPath) ?? string.Empty;
        }

        /// <summary>
        /// A full path on a local fixed drive, e.g. C:\Apps\; relative, UNC and network or removable
        /// drive paths are not.
        /// </summary>
        public bool IsPathValidRootedLocal(string pathString)
        {
            if (string.IsNullOrWhiteSpace(pathString) || pathString.IndexOfAny(Path.GetInvalidPathChars()) >= 0 ||
                !Path.IsPathRooted(pathString) || pathString.StartsWith(@"\\", StringComparison.Ordinal))
            {
                return false;
            }

            try
            {
                return new DriveInfo(Path.GetPathRoot(pathString)).DriveType == DriveType.Fixed;
            }
            catch (ArgumentException)
            {
                return false;
            }
        }

        private static string NearestExistingFolder(string path)
        {
            if (string.IsNullOrWhiteSpace(path) || path.IndexOfAny(Path.GetInvalidPathChars()) >= 0)
            {
                return null;
            }

            var folder = new DirectoryInfo(path);
            while (folder != null && !folder.Exists)
            {
                folder = folder.Parent;
            }
            return folder?.FullName;
        }
    }
}
