/*
 * Lists the outcomes of comparing an installed version with the current one, plus None.
 */
namespace Wix.Common.UI
{
    public enum VersionStatus
    {
        None,

        OlderInstalled,
        
        Current,

        NewerAlreadyInstalled
    }
}
