/*
 * Describes an uploaded Excel file: its id, name, sheet names, format, size and optional content
 * bytes. The detailed constructor builds the sheet list from a pipe-separated string and picks the
 * format from the file extension.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace BICoreModels.BusinessEntities
{
    public class ExcelFileEntity
    {
        public string Id { get; set; }
        public string FileName { get; set; }
        public List<string> SheetNames { get; set; }
        public FormatType FileFormat { get; set; }
        public int FileSize { get; set; }
        public byte[] Content { get; set; }

        public ExcelFileEntity()
        { }

        /// <summary>
        /// Sheet names are split on '|', for example "Data|Summary" gives two names and "" gives
        /// one empty name; a null sheets string throws. Content is not set here.
        /// </summary>
        public ExcelFileEntity(string id,string fileName,string extension,string sheets,int size)
        {
            Id = id;
            FileName = fileName;
            SheetNames = sheets.Split('|').ToList();
            FileFormat = GetTypeByExtension(extension);
            FileSize = size;
        }
        /// <summary>
        /// Compares the whole extension exactly, case-sensitive and with the dot. So ".XLS",
        /// ".xlsx" or an empty value all give the plain Excel format.
        /// </summary>
        private FormatType GetTypeByExtension(string extension)
        {
            switch (extension)
            {
                case ".xls":
                    return FormatType.Excel_xls;
                case ".xlsm":
                    return FormatType.Excel_xlsm;               
                default:
                    return FormatType.Excel;
                   
            }
        }

    }
}
