/*
 * Holds a domain's name and string ID.
 */
namespace BICoreModels.ViewModels
{
    public class DomainViewModel
    {
        public string Name { get; set; }
        public string Id { get; set; }
    }
}
