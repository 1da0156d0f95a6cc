namespace BICoreModels.ViewModels
{
    /// <summary>
    /// The header of an external location: what lists show of it.
    /// </summary>
    public class ExternalLocationHeaderViewModel
    {
    }
}
