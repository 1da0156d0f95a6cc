/*
 * Brands a product can carry, with None as the zero default.
 */
namespace Shared.Objects
{
    public enum ProductBrand
    {
        None = 0,
        Dratalia = 1,
        SEI = 2        
    }
}
