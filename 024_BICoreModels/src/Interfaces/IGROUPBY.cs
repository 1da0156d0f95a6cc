/*
 * A GROUP BY statement with ALL and WITH options as settable properties.
 */
namespace BICoreModels.Interfaces
{

    public interface IGROUPBY : IStatement
    {
        ALL All { get; set; }

        WITH With { get; set; }
    }
}
