/*
 * Describes a view: integer ID, description text, who it is published for, owner, linked process
 * details, subtype and an information page.
 */
namespace BICoreModels.Interfaces
{
    using System.ComponentModel.DataAnnotations;

    public interface IDrataliaView
    {
        /// <summary>
        /// ID is an int here, unlike the string ID of IEntity.
        /// </summary>
        public int ID { get; set; }

        public string
            Description
        {
            get;
            set;
        }

        public string ViewPublishedFor { get; set; }

        public string ViewOwner { get; set; }

        public string ViewProcessID { get; set; }

        public string ViewProcessName { get; set; }

        public string ViewProcessOwner { get; set; }

        public string ViewSubtype { get; set; }
        
        /// <summary>
        /// Get-only, like DescriptionLongFormat, so an implementation computes or fixes these
        /// values instead of callers setting them.
        /// </summary>
        public string InformationPageFilename { get;}

        public string InformationPageXmlDoc { get; set; }

        public string DescriptionLongFormat { get; }
    }
}
