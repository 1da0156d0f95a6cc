/*
 * Audited action on a resource document: write, read or delete.
 */
namespace BICoreModels
{
    public enum ResourceDocumentAuditAction
    {
        Write,
        Read,
        Delete
    }
}
