/*
 * Exception with the four standard constructors, including a protected serialization constructor
 * for rebuilding it from SerializationInfo; each forwards its arguments unchanged to Exception.
 */
using System;
using System.Runtime.Serialization;

namespace BICoreModels.Models
{
    public class TemplateStructureVersionMismatchException : Exception
    {
        public TemplateStructureVersionMismatchException()
        {

        }

        public TemplateStructureVersionMismatchException(string message) : base(message)
        {
        }

        public TemplateStructureVersionMismatchException(string message, Exception innerException) : base(message, innerException)
        {
        }

        protected TemplateStructureVersionMismatchException(SerializationInfo info, StreamingContext context) : base(info, context)
        { }
    }
}
