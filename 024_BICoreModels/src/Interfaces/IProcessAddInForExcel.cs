/*
 * Add-in settings for a process: two int flags plus timeout and cache schedule objects.
 */
namespace BICoreModels.Interfaces
{
    public interface IProcessAddInForExcel
    {
        int Published { get; set; }

        int DynamicOlap { get; set; }

        IProcessTimeOut TimeOut { get; set; }

        IProcessCache Cache { get; set; }
    }
}
