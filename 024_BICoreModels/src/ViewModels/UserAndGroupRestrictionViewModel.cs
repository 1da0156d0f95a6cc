namespace BICoreModels.ViewModels
{
    /// <summary>
    /// Represents the intersection of either a group or user with a process that the group belongs
    /// </summary>
    public class UserAndGroupRestrictionViewModel
    {
        public int ProcessID { get; set; }

        public string Restriction { get; set; }

        public bool IsRestricted { get; set; }
    }
}
