/*
 * File payload for a custom API: name, length, path and raw bytes.
 */
namespace Dratalia.DBProviders.Abstractions;
public class CustomApiFile : ICustomAPIFile
{
    public string FileName { get; set; }
    public long Length { get; set; }
    public string Path { get; set; }
    public byte[] Bytes { get; set; }
}
