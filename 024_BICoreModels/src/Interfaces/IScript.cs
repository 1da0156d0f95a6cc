/*
 * A cloneable entity whose only own member is its script text.
 */
using System;

namespace BICoreModels.Interfaces
{
    public interface IScript :ICloneable, IEntity
    {
        string ScriptContent { get; set; }
    }
}
