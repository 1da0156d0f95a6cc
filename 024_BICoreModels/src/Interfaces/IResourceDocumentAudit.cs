/*
 * An audit entry for an action on a resource: resource ID and type, user, date used and document
 * content.
 */
namespace BICoreModels.Interfaces
{
    using System;
    using BICoreModels.Enums;

    public interface IResourceDocumentAudit : IEntity, ICloneable
    {
        ResourceDocumentAuditAction ResourceDocumentAuditAction { get; set; }

        string ResourceID { get; set; }

        string ResourceType { get; set; }

        string User { get; set; }

        DateTime DateUsed { get; set; }

        string DocumentContent { get; set; }
    }
}
