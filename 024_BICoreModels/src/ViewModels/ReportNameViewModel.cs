namespace BICoreModels.ViewModels
{
    /// <summary>
    /// Represents a Report name model 
    /// </summary>
    public class ReportNameViewModel
    {
        public string ID { get; set; }

        public string Name { get; set; }

        public string LanguageCode { get; set; }
    }
}
