/*
 * A product with an ID and active flag, and get-only nullable expiration and quantity.
 */
namespace BICoreModels.Interfaces
{
    using System;

    public interface IProduct
    {
        string Productid { get; set; }

        DateTime? Expiration { get; }

        int? Quantity { get; }

        bool Active { get; set; }
    }
}
