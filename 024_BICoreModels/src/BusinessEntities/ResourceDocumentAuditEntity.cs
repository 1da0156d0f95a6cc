/*
 * Records one audited action on a resource document on top of the EntityBase fields. It keeps the
 * action, the resource's ID and type, the user, when it was used and the document content.
 * DateUsed is DateTime.MinValue until set.
 */
using System;

using BICoreModels.Interfaces;


namespace BICoreModels.BusinessEntities
{
    public class ResourceDocumentAuditEntity : EntityBase, IResourceDocumentAudit
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="ResourceDocumentAuditEntity"/> class.
        /// </summary>
        public ResourceDocumentAuditEntity()
        {
        }

        #region Properties

        public ResourceDocumentAuditAction ResourceDocumentAuditAction { get; set; }

        public string ResourceID { get; set; }

        public string ResourceType { get; set; }

        public string User { get; set; }

        public DateTime DateUsed { get; set; }

        public string DocumentContent { get; set; }
        #endregion
    }
}
