/*
 * Captures an error's message, source and stack trace, either from a plain message or from an
 * exception whose inner-exception messages are folded into the stack trace.
 */
using System;

namespace BICoreModels.BusinessEntities
{
    public class ErrorEntity : Interfaces.IError
    {
        public string Message { get; set; } = string.Empty;
        public string Source { get; set; } = string.Empty;
        public string StackTrace { get; set; } = string.Empty;

        public ErrorEntity()
        {
        }

        public ErrorEntity(string message)
        {
            Message = message;
        }

        public ErrorEntity(Exception ex)
        {
            if (ex == null)
                throw new ArgumentNullException("ex");

            this.Message = ex.Message;

            string innerMsg = string.Empty;
            Exception inner = ex.InnerException;
            // Walks the whole inner chain; for example, inner exceptions "A" then "B" give "+++:
            // A+++: B".
            while (inner != null)
            {
                innerMsg = innerMsg + "+++: " + inner.Message;
                inner = inner.InnerException;
            }

            this.Source = ex.Source;
            // For that example the result is "+++: A+++: B+++>>" followed by the outer exception's
            // stack trace; with no inner exception it starts with "+++>>".
            this.StackTrace = innerMsg + "+++>>" + ex.StackTrace;
        }

        public override string ToString()
        {
            return String.Concat(this.Message, "\n", this.Source, "\n", this.StackTrace);
        }
    }
}
