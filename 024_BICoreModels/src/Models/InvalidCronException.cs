/*
 * Plain Exception subclass with empty, message and message-plus-inner-exception constructors, all
 * forwarding to Exception.
 */
using System;

namespace BICoreModels.Models
{
    public class InvalidCronException : Exception
    {
        public InvalidCronException()
        {
        }

        public InvalidCronException(string message) : base(message)
        {
        }

        public InvalidCronException(string message, Exception exception) : base(message, exception)
        {
        }
    }
}
