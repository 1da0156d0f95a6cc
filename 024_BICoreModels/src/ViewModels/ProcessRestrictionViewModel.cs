/*
 * Holds one process's ID, name and restriction text, with a flag saying whether it is restricted.
 */
namespace BICoreModels.ViewModels
{
    public class ProcessRestrictionViewModel
    {
        public string ProcessID { get; set; }

        public string ProcessName { get; set; }

        public string Restriction { get; set; }

        public bool IsRestricted { get; set; }
    }
}
