/*
 * Describes one favorite entry and, through Children, the entries nested under it, which forms a
 * tree. Its kind is held in three enum properties for item, view and view subtype, and its parent
 * is stored both as an int process ID and as a string ID.
 */
using System;
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class FavoritesEntity
    {
        /// <summary>
        /// Guid
        /// </summary>
        public string UId { get; set; }

        /// <summary>
        /// ID of the logged user
        /// </summary>
        public string ViewOwner { get; set; }
        public string ViewOwnerName { get; set; }

        public string FavId { get; set; }

        public int FavParentProcessId { get; set; }

        /// <summary>
        /// Is either processID or promptID
        /// </summary>
        public string FavParentId { get; set; }
        public string FavDesc_Item { get; set; }

        public string FavOriginalDesc { get; set; }

        /// <summary>
        /// Defaults to an empty string, as Location does, while the other strings start as null.
        /// </summary>
        public string Comment { get; set; } = string.Empty;

        public string Location { get; set; } = string.Empty;

        public FavTypeItem FavType_Item { get; set; }

        public FavTypeView FavType_View { get; set; }

        public CommandCenterTypeViewSubType FavType_View_Sub { get; set; }

        public string PublishFor { get; set; }

        public List<FavoritesEntity> Children { get; set; } = new List<FavoritesEntity>();
    }

}
