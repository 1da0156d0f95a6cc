/*
 * Plain pair of an identifier and a display name, both strings.
 */
namespace BICoreModels.Views
{
    public class UserIDAndName
    {
        public string ID { get; set; }
        public string Name { get; set; }
    }
}
