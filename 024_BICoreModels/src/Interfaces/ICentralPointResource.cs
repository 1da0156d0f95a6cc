/*
 * Declares a resource file entry: its base path, whether that path is absolute or relative, and
 * the file name.
 */
using System;

namespace BICoreModels.Interfaces
{
    public interface ICentralPointResource : IEntity, ICloneable
    {
        IBasicPath Path { get; set; }
        PathType PathType { get; set; }
        string Filename { get; set; }
    }
}
