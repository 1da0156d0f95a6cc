/*
 * Extends EntityBase with a web server URL and a path, keeping its change-notifying ID and
 * description.
 */
namespace BICoreModels.BusinessEntities
{
    public class CentralPointDescription : BusinessEntities.EntityBase, BICoreModels.Interfaces.ICentralPointDescription
    {
        public string WebServerUrl { get; set; }
        public string Path { get; set; }

    }
}
