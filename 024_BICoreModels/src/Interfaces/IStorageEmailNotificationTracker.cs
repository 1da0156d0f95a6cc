/*
 * For each cpPath, decides whether warning and grace-period emails should go out, records and
 * releases sent emails by type, and stores a grace period status that may be null.
 */
using BICoreModels.Enums.License;

namespace BICoreModels.Interfaces
{
    public interface IStorageEmailNotificationTracker
    {
        bool ShouldSendWarning(string cpPath);

        bool ShouldSendGraceActive(string cpPath);

        bool ShouldSendGraceExpiredOnce(string cpPath);

        void UpdateGracePeriodStatus(string cpPath, StorageGracePeriodStatus? status);

        void RecordSent(string cpPath, StorageEmailType type);

        void Release(string cpPath, StorageEmailType type);
    }
}
