/*
 * Holds two class name strings, one for update and one for cancel. The only constructor requires
 * both values.
 */
namespace BICoreModels.ViewModels
{
    public class UserOptionViewModel
    {
        public string UpdateClass { get; set; }
        public string CancelClass { get; set; }
        public UserOptionViewModel(string updateClass,string cancelClass)
        {
            UpdateClass = updateClass;
            CancelClass = cancelClass;
        }
    }
}
