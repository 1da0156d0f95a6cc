/*
 * Names one token and marks whether it is mandatory; the two-argument constructor sets both.
 */
namespace BICoreModels.BusinessEntities
{
    public class TokenEntity
    {
        public TokenEntity()
        {
        }

        public TokenEntity(string name, bool isMandatory)
        {
            Name = name;
            IsMandatory = isMandatory;
        }

        public string Name { get; set; }

        public bool IsMandatory { get; set; }
    }
}
