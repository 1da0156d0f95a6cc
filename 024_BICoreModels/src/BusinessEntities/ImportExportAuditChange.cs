/*
 * Pairs a change ID with its description; both start as empty strings.
 */
namespace BICoreModels.BusinessEntities
{
    public class ImportExportAuditChange
    {
        public string ChangeId { get; set; } = string.Empty;
        public string ChangeDescription { get; set; } = string.Empty;
    }
}
