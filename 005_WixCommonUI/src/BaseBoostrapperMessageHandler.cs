/*
 * Maps installer messages through a key-to-text table that subclasses supply: one method swaps a
 * whole message for the first entry whose key it contains, the other substitutes every key found
 * inside the message.
 */
using System.Collections.Generic;

namespace Wix.Common.UI
{
    public abstract class BaseBoostrapperMessageHandler : IBoostrapperMessageHandler
    {
        protected abstract Dictionary<string, string> MessageMapping { get; }

        public virtual string ReplaceInProgressMessage(string message)
        {
            if (string.IsNullOrWhiteSpace(message))
            {
                return message;
            }

            foreach (var mapping in MessageMapping)
            {
                // The first matching key wins, in dictionary enumeration order; with no match at
                // all the message becomes an empty string.
                if (message.Contains(mapping.Key))
                {
                    message = mapping.Value;
                    return message?.Trim();
                }
            }

            return string.Empty;
        }

        public virtual string ReplaceInMessage(string message)
        {
            if (string.IsNullOrEmpty(message)) { return string.Empty; }
            foreach (var mapping in MessageMapping)
            {
                message = message.Replace(mapping.Key, mapping.Value);
            }
            return message?.Trim();
        }
    }
}
