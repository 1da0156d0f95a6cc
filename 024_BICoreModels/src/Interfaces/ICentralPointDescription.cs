/*
 * Cloneable entity giving a central point's web server URL and path.
 */
using System;

namespace BICoreModels.Interfaces
{
    public interface ICentralPointDescription : IEntity, ICloneable
    {
        string WebServerUrl { get; set; }
        string Path { get; set; }
    }
}
