/*
 * Plain Exception subclass offering only an empty and a message constructor.
 */
using System;

namespace BICoreModels.Models
{
    public class InvalidQueryStringParameterException : Exception
    {
        public InvalidQueryStringParameterException()
        {
        }

        public InvalidQueryStringParameterException(string message) : base(message)
        {
        }
    }
}
