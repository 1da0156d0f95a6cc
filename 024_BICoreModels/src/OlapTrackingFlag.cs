/*
 * Single-letter OLAP tracking flags, numbered 0 to 3 in declaration order.
 */
namespace BICoreModels
{
    public enum OlapTrackingFlag
    {
        P,
        R,
        A,
        X
    }
}
