/*
 * Timeout settings: a threshold plus separate values for cache fill, group-by and where selects.
 */
namespace BICoreModels.Interfaces
{
    public interface IProcessTimeOut
    {
        int Threshold { get; set; }

        int CacheFill { get; set; }

        int SelectGroupBy { get; set; }

        int SelectWhere { get; set; }
    }
}
