/*
 * Identifies by Id the external location to remove; the only constructor takes that Id.
 */
namespace BICoreModels.ServiceModels
{
    public class RemoveExternalLocationRequest
    {
        public string Id { get; set; }
        public RemoveExternalLocationRequest(string id)
        {
            this.Id = id;
        }
    }
}
