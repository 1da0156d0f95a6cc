/*
 * Declares path and URI helpers: an existence check, directory cleanup by age in hours and search
 * pattern, joining from a string or IBasicPath base, language lookup from a login token, and query
 * splitting on GO.
 */
using System.IO;
using BICoreModels.Interfaces;

namespace Dratalia.Interfaces
{
    /// <summary>
    /// Interface for library functions that don't have external dependencies.
    /// </summary>
    public interface ILibraryFunctionHelpers
    {
        bool UriOrFileExists(string uriOrFilename);

        int CleanupDirectory(string baseDirectory, string relativePath, int expirationInHours, SearchOption searchOption, string searchPattern);

        string CombinePathsOrUris(IBasicPath pathOrUri, string relativePathOrUri);

        string CombinePathsOrUris(string basePathOrUri, string relativePathOrUri);

        /// <summary>
        /// The params array lets callers pass any number of relative segments after the base,
        /// including none.
        /// </summary>
        string CombineMultiplePathsOrUris(IBasicPath pathOrUri, params string[] relativePathOrUriArray);

        string CombineMultiplePathsOrUris(string basePathOrUri, params string[] relativePathOrUriArray);

        string GetLanguageCode(string loginToken);

        string[] SplitQueryOnGO(string query);
    }
}
