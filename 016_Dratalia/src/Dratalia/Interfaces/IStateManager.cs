/*
 * Declares only a settable service manager property.
 */
namespace Dratalia.Interfaces
{
    public interface IStateManager
    {
        IServiceManager ServiceManager { get; set; }
    }
}
