/*
 * Holds a security level's ID, numeric level and description.
 */
namespace BICoreModels.BusinessEntities
{
    public class SecurityLevelEntity : BICoreModels.Interfaces.ISecurityLevel
    {
        public string Description { get; set; }
        public int Id { get; set; }
        public int Level { get; set; }
    }
}
