/*
 * Named, cloneable path entity that is initialized against a base directory.
 */
using System;

namespace BICoreModels.Interfaces
{
    public interface IBasicPath : IEntity, ICloneable
    {
        string Name { get; set; }

        void Init(string baseDirectory);
    }
}
