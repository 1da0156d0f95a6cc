/*
 * A KeyNotFoundException naming the missing user ID, also caught by KeyNotFoundException handlers.
 */
using System.Collections.Generic;

namespace BICoreModels
{
    public class UserNotFoundException : KeyNotFoundException
    {
        public UserNotFoundException( string userId )
            : base($"User with ID '{userId}' was not found.")
        {
        }
    }
}
