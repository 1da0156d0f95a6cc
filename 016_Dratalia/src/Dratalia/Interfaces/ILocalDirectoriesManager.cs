/*
 * Exposes one parameterless method returning a directory path as a string.
 */
namespace Dratalia.Interfaces
{
    public interface ILocalDirectoriesManager
    {
        string MyDocumentsDirectory();
    }
}
