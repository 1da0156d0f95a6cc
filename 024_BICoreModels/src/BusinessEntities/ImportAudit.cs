/*
 * Records one audit entry for an import: the change, the imported file name, the date it was
 * added, the user, the object's type, ID and name, and the import ID.
 */
using System;

namespace BICoreModels.BusinessEntities
{
    public class ImportAudit
    {
        public string ChangeId { get; set; }
        public string ChangeDescription { get; set; }
        public string FileImportedName { get; set; }
        public DateTime AddedDate { get; set; }
        public string UserId { get; set; }
        public string ObjectType { get; set; }
        public string ObjectId { get; set; }
        public string ObjectName { get; set; }
        public string ImportId { get; set; }
    }
}
