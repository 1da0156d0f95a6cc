/*
 * One join condition pairing a field of one aliased table with a field of another.
 */
namespace BICoreModels.Interfaces
{
    public interface IProcessJoinLine
    {
        string FromTableAlias { get; set; }

        string FromField { get; set; }

        string ToTableAlias { get; set; }

        string ToField { get; set; }
    }
}
