/*
 * Reports a slice's record count and status in one environment.
 */
namespace BICoreModels.Views
{
    public class SliceEnvironmentsView
    {
        public string SliceID { get; set; }
        public string EnvironmentID { get; set; }

        public int RecordCount { get; set; }

        public SliceEnvironmentStatus Status { get; set; }
    }
}
