/*
 * Base fields for an external location, with IsValid checking that ID, Description and
 * LocationType are usable.
 */
using System;
using System.Diagnostics.CodeAnalysis;

namespace BICoreModels.ViewModels
{
    public class BaseExternalLocationViewModel
    {
        public string ID { get; set; } = string.Empty;
        public string Description { get; set; } = string.Empty;
        public string CopiedFromId { get; set; } = string.Empty;
        public virtual LocationType LocationType { get; set; }
        public int JobCount { get; set; }
        
        /// <summary>
        /// Checks in a fixed order and stops at the first failure, so only one message comes back.
        /// For example, an empty ID with a valid type gives only the ID message. On success the
        /// message is empty.
        /// </summary>
        public virtual bool IsValid(out string errorMessage)
        {
            errorMessage = string.Empty;

            if (string.IsNullOrEmpty(ID))
            {
                errorMessage = "Must provide valid [ID]";
                return false;
            }

            if (string.IsNullOrEmpty(Description))
            {
                errorMessage = "Must provide valid [DESCRIPTION]";
                return false;
            }

            // IsDefined rejects a LocationType cast from an integer that matches no member of the
            // enum.
            var locatinExists = Enum.IsDefined(typeof(LocationType), LocationType);

            if (!locatinExists)
            {
                errorMessage = "Must provide valid [LOCATION_TYPE]";
                return false;
            }

            return true;
        }
    }
}
