/*
 * Holds counts and totals for viewer users and full users as four integers.
 */
namespace BICoreModels.ViewModels
{
    public class UserCountViewModel
    {
        public int ViewerUserCount { get; set; }
        public int TotalViewerUser { get; set; }
        public int FullUserCount { get; set; }
        public int TotalFullUser { get; set; }
    }
}
