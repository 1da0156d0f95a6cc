/*
 * Identifies a view by its ID together with its process ID.
 */
namespace BICoreModels.ViewModels
{
    public class ViewViewModel
    {
        public string ProcessID { get; set; }
        public string ViewID { get; set; }
    }
}
