/*
 * Product kinds, each pinned to an explicit numeric code rather than its position.
 */
namespace BICoreModels
{
    public enum ProductType
    {
        Web = 801,
        Distribution = 812,
        Mobile = 901
    }
}
