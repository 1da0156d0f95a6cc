/*
 * A view model with no properties, only a parameterless constructor.
 */
namespace BICoreModels.ViewModels
{
    public class DashboardViewModel
    {
        public DashboardViewModel() { }
    }
}
