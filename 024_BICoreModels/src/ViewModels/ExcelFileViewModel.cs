namespace BICoreModels.ViewModels
{
    /// <summary>
    /// Represents a Excel file model 
    /// </summary>
    public class ExcelFileViewModel
    {
      
        public string ID { get; set; }

        public string FileName { get; set; }

        public string FilePath { get; set; }

        public FormatType FileFormat { get; set; }
    }
}
