/*
 * An image file held in memory as bytes, with name, size, path and type; Size is stored separately
 * from Content.
 */
namespace BICoreModels.Interfaces
{
    public interface IImageFile
    {
        string Name { get; set; }

        byte[] Content { get; set; }

        long Size { get; set; }

        string Path { get; set; }

        string Type { get; set; }
    }
}
