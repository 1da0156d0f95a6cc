/*
 * Declares password encoding and its reverse, user-name lookup by email, and connection-string
 * building.
 */
using System.Collections.Generic;

namespace Dratalia.Interfaces
{
    public interface IMembership
    {
        string EncodePassword(string password);

        string UnEncodePassword(string encodedPassword);

        List<string> GetUserNamesByEmail(string email);

        string BuildConnectionString();
    }
}
