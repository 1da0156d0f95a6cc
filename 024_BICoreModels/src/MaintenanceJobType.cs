/*
 * Maintenance job kinds; it holds one, a history cleanup job.
 */
namespace BICoreModels
{
    public enum MaintenanceJobType
    {
        CopilotHistoryCleanup
    }
}
