/*
 * Describes one stored Excel file, keyed by a string id, with its name, extension, sheet text and
 * size. The longer constructor fills every field. The shorter one sets only the id and name, so
 * Extension and Sheets stay empty and FileSize stays zero.
 */
using Shared.Objects;

namespace ORMModels.DomainModels
{
    public class ExcelFileView : BICoreModels.DomainModel.Entity<string>, BICoreModels.DomainModel.IAggregateRoot
    {             
        public string FileName { get; set; } = string.Empty;

        public string Extension { get; set; } = string.Empty;

        public string Sheets { get; set; } = string.Empty;

        private ExcelFileView() { }

        public ExcelFileView(string id, string fileName, string extension, string sheets, int size)
        {
            ID = id;
            FileName = fileName;
            Extension = extension;
            Sheets = sheets;
            FileSize = size;
        }

        public ExcelFileView(string id, string fileName)
        {
            ID = id;
            FileName = fileName;
        }
        /// <summary>
        /// Exposes the base Id under the name ID; both constructors set identity through it.
        /// </summary>
        public string ID
        {
            get { return Id; }
            set { Id = value; }
        }
        public int FileSize { get; set; }
    }
}
