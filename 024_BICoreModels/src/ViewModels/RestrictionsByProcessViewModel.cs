/*
 * Gathers one process's user restriction entries and group restriction entries into two arrays.
 */
namespace BICoreModels.ViewModels
{
    public class RestrictionsByProcessViewModel
    {
        public ProcessUserRestrictionViewModel[] UserRestrictions { get; set; }

        public ProcessGroupRestrictionViewModel[] GroupRestrictions { get; set; }
    }
}
