/*
 * Holds the settings for one Excel add-in output of an action: which sheets to include, how the
 * generated file is named, protected and formatted, and the parameter values applied to its
 * sheets.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class ActionAddinExcelEntity
    {
        public string Id { get; set; }
        public string SheetNames { get; set; }
        public bool AllSheet { get; set; }
        public List<string> AllSheetNames { get; set; }
        public string FileName { get; set; }
        public bool ProtectGeneratedFile { get; set; }
        public string PasswordGeneratedFile { get; set; }
        public FormatType Format { get; set; }
        public bool UseReportingTree { get; set; }
        public bool UseCustomName { get; set; }
        public string CustomName { get; set; }
        public List<ParamValueEntity> ParamValues { get; set; }
        /// <summary>
        /// Starts at 5 unless a caller or deserializer sets it; no unit is fixed here.
        /// </summary>
        public int Timeout { get; set; } = 5;
    }
}
