/*
 * An Exception subclass with only a message constructor, so catch blocks can single it out.
 */
using System;

namespace BICoreModels
{
    public class DeprecatedFeatureException : Exception
    {
        public DeprecatedFeatureException(string message)
            : base(message)
        {}
    }
}
