/*
 * Height and width of a process's table area, both ints.
 */
namespace BICoreModels.Interfaces
{
    public interface IProcessTableArea
    {
        int Height { get; set; }

        int Width { get; set; }
    }
}
