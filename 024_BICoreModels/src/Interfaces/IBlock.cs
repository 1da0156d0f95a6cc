/*
 * Holds block paging numbers: block size, block count, current block and default blocks to load.
 */
namespace BICoreModels.Interfaces
{
    public interface IBlock
    {
        int Size { get; set; }
        int Count { get; set; }
        int Current { get; set; }
        int DefaultBlockToload { get; set; }
    }
}
