/*
 * Plain exception that can only be created with a message.
 */
using System;

namespace BICoreModels.Models
{
    public class CentralPointNotFoundException : Exception
    {
        public CentralPointNotFoundException(string message) : base(message)
        { }
    }
}
