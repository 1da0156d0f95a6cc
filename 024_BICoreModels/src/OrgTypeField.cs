/*
 * Role of an organized field: dimension, measure or description.
 */
namespace BICoreModels
{
    public enum OrgTypeField
    {
        Dimension,
        Measure,
        Description
    }
}
