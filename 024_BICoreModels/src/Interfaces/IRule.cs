/*
 * A named rule holding an expression string.
 */
namespace BICoreModels.Interfaces
{
    public interface IRule
    {
        public string Name { get; set; }

        public string Expression { get; set; }
    }
}
