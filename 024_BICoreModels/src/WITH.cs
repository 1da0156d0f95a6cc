/*
 * GROUP BY extension keyword: CUBE, ROLLUP or NONE; NONE is last, so the default is CUBE.
 */
namespace BICoreModels
{
    public enum WITH
    {
        CUBE,
        ROLLUP,
        NONE
    }
}
