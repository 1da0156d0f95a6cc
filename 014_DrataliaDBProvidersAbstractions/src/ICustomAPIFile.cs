/*
 * File data for a custom API: name, length, path and raw bytes.
 */
namespace Dratalia.DBProviders.Abstractions
{
    public interface ICustomAPIFile
    {
        string FileName { get; set; }

        long Length { get; set; }

        string Path { get; set; }

        byte[] Bytes { get; set; }
    }
}
