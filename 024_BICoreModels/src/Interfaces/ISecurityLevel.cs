/*
 * Pairs an id and a description with a numeric security Level.
 */
namespace BICoreModels.Interfaces
{
    public interface ISecurityLevel
    {
        int Id { get; set; }

        string Description { get; set; }

        int Level { get; set; }
    }
}
