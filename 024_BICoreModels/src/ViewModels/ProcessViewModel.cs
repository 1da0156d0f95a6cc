/*
 * Identifies a process by its ID together with its name.
 */
namespace BICoreModels.ViewModels
{
    public class ProcessViewModel
    {
        public string ProcessID { get; set; }

        public string Name { get; set; }
    }
}
