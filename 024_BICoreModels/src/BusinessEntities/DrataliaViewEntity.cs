/*
 * Holds a view's ID, ownership, process and subtype fields plus its information page XML, and
 * derives a file name and a long description from them.
 */
namespace BICoreModels.BusinessEntities
{
    public class DrataliaViewEntity : BICoreModels.Interfaces.IDrataliaView
    {
        public int ID { get; set; }
        public string Description { get; set; }
        public string ViewPublishedFor { get; set; }
        public string ViewOwner { get; set; }
        public string ViewProcessID { get; set; }
        public string ViewProcessOwner { get; set; }
        public string ViewSubtype { get; set; }
        public string InformationPageXmlDoc { get; set; }
        /// <summary>
        /// Built from ID alone; for example, ID 42 gives "V42.xml".
        /// </summary>
        public string InformationPageFilename { get { return "V" + ID.ToString() + ".xml"; } }
        public string ViewProcessName { get; set; }
        /// <summary>
        /// With ViewProcessName "Sales" and Description "Monthly" this returns "Sales - Monthly"; a
        /// null process name leaves a leading " - ".
        /// </summary>
        public string DescriptionLongFormat { get { return ViewProcessName + " - " + Description; } }
    }
}
