/*
 * Declares reads, writes, existence checks and deletes for resource documents. Each call is
 * addressed by a token, a CentralPointResourceType and, in wider overloads, an object ID, a parent
 * ID and a format or encoding. Text members handle string content with an encoding name. The byte
 * members GetResource, SaveResource and DeleteResource share one parameter set, so the same
 * arguments address the same resource across read, write and delete.
 */
using System.Collections.Generic;
using System.Threading;
using System.Threading.Tasks;
using BICoreModels;
using BICoreModels.Interfaces;

namespace Dratalia.Interfaces
{
    public interface IResourceDocumentManager
    {
        /// <summary>
        /// Success comes back as the return value and the text through the out parameter, so
        /// callers test the bool before using content.
        /// </summary>
        bool GetResourceDocumentContentFromPath(string token, string path, out string content);

        /// <summary>
        /// Async methods cannot declare out parameters, so this counterpart returns the success
        /// flag and the text together as a named tuple.
        /// </summary>
        Task<(bool Success, string Content)> GetResourceDocumentContentFromPathAsync(
            string token,
            string path,
            CancellationToken cancellationToken = default);

        /// <summary>
        /// The path overloads widen step by step: resource type alone, then an object ID, then
        /// object and parent IDs with a format defaulting to FormatType.None.
        /// </summary>
        string GetResourceDocumentPathFilename(string token, CentralPointResourceType cpResourceType);

        string GetResourceDocumentPathFilename(string token, CentralPointResourceType cpResourceType, string objectId);

        string GetResourceDocumentPathFilename(string token, CentralPointResourceType cpResourceType, string objectId, string parentId,
            FormatType format = FormatType.None);

        /// <summary>
        /// Unlike the path overloads, this one takes no token, so it works only from resource type,
        /// object ID and format.
        /// </summary>
        string GetResourceDocumentName(CentralPointResourceType cpResourceType, string objectId,
            FormatType format = FormatType.None);

        /// <summary>
        /// The content overloads return text; the widest adds an encoding name defaulting to
        /// "UTF-8".
        /// </summary>
        string GetResourceDocumentContent(string token, CentralPointResourceType cpResourceType);

        string GetResourceDocumentContent(string token, CentralPointResourceType cpResourceType, string objectId);

        string GetResourceDocumentContent(string token, CentralPointResourceType cpResourceType, string objectId,
            string parentId, string encodingType = "UTF-8");

        /// <summary>
        /// This is the byte-level counterpart of the content reads. parentId defaults to "" and
        /// format to FormatType.None, so a call with only an object ID uses both defaults.
        /// </summary>
        byte[] GetResource(string token, CentralPointResourceType cpResourceType,
            string objectId, string parentId = "", FormatType format = FormatType.None);

        /// <summary>
        /// These availability checks take the same parameter sets as the path overloads, so a check
        /// and a later read can name a document the same way.
        /// </summary>
        bool IsResourceDocumentAvailable(string token, CentralPointResourceType cpResourceType);

        bool IsResourceDocumentAvailable(string token, CentralPointResourceType cpResourceType, string objectId);

        bool IsResourceDocumentAvailable(string token, CentralPointResourceType cpResourceType, string objectId,
            string parentId, FormatType format = FormatType.None);

        /// <summary>
        /// The text saves mirror the content reads. The widest adds an encoding defaulting to
        /// "UTF-8" and saveAsCopy defaulting to false.
        /// </summary>
        void SaveResourceDocumentContent(string token, CentralPointResourceType cpResourceType, string fileContent);

        void SaveResourceDocumentContent(string token, CentralPointResourceType cpResourceType, string fileContent,
            string objectId);

        void SaveResourceDocumentContent(string token, CentralPointResourceType cpResourceType, string fileContent,
            string objectId, string parentId, string encodingType = "UTF-8", bool saveAsCopy = false);

        /// <summary>
        /// Bytes read through GetResource with a given object ID, parent ID and format can be
        /// written back here with identical arguments and defaults.
        /// </summary>
        void SaveResource(string token, CentralPointResourceType cpResourceType, byte[] filebytes, string objectid,
            string parentId = "", FormatType format = FormatType.None);

        /// <summary>
        /// Stores image bytes under a folder and image name, and returns a bool where the
        /// SaveResource methods return nothing.
        /// </summary>
        bool SaveResourceImage(string token, string folderName, string imageName, byte[] content,
            CentralPointResourceType cpResourceType);

        /// <summary>
        /// Uses the same parentId and format defaults as GetResource and SaveResource, and reports
        /// the outcome as a bool.
        /// </summary>
        bool DeleteResource(string token, CentralPointResourceType cpResourceType, string objectId, string parentId = "",
            FormatType format = FormatType.None);

        /// <summary>
        /// Gets the image type (format) from its filename's extension. This also removes the extension from the filename
        /// and outputs it to the corresponding parameter.
        /// </summary>
        /// <param name="fileName">Filename input, including the extension.</param>
        /// <param name="fileNameWithoutExtension">Filename output, without the extension.</param>
        /// <returns>The FormatType, corresponding for the image format. If the format is unknown, returns <see cref="FormatType.None"/>.</returns>
        FormatType GetImageTypeFormat(string fileName, out string fileNameWithoutExtension);

        /// <summary>
        /// Reports success through the bool and hands back the folder's images through the out
        /// list.
        /// </summary>
        bool GetResourceImagesInDirectoryNameOnly(string token, string folderName, CentralPointResourceType resourceType,
            out List<IImageFile> images);

        /// <summary>
        /// Looks up a single image by name in a folder, returning success as the bool and the match
        /// through the out parameter.
        /// </summary>
        bool GetResourceImageByNameInDirectory(string loginToken, string folderName, CentralPointResourceType resourceType, string imageName,
            out IImageFile image);
    }
}
