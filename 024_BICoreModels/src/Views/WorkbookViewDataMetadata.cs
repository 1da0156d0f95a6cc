using BICoreModels.BusinessEntities;

namespace BICoreModels.Views
{
    /// <summary>
    /// Carries a workbook's raw bytes together with its metadata and file type.
    /// </summary>
    public class WorkbookViewDataMetadata
    {
        /// <summary>
        /// Id of the resource
        /// </summary>
        public string Id { get; set; } = string.Empty;

        /// <summary>
        /// Data of the element
        /// </summary>
        public byte[] Data { get; set; }

        /// <summary>
        /// Metadata of the element
        /// </summary>
        public WorkbookMetaData MetaData { get; set; }

        /// <summary>
        /// Undefined until the file type is set.
        /// </summary>
        public WorkbookFileType FileType { get; set; } = WorkbookFileType.Undefined;
    }
}
