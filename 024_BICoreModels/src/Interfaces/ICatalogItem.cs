/*
 * Cloneable catalog entity with a single boolean Status flag.
 */
using System;

namespace BICoreModels.Interfaces
{
    public interface ICatalogItem : IEntity, ICloneable
    {
        bool Status { get; set; }
    }
}
