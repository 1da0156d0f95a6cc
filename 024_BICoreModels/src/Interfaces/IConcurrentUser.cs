/*
 * Declares two concurrent-session records: IConcurrentUser with activity flag, login token, call
 * count, start and last-call times, product and user name, and IConcurrentUser2 with only UID,
 * LastCall and ProductId.
 */
using System;

namespace BICoreModels.Interfaces
{
    public interface IConcurrentUser
    {
        bool Active { get; set; }
        string UID { get; set; }
        DateTime LastCall { get; set; }
        string LoginToken { get; set; }
        int NumberOfCall { get; set; }
        DateTime StartTime { get; set; }
        string ProductId { get; set; }
        string UserName { get; set; }
    }

    public interface IConcurrentUser2
    {
        string UID { get; set; }
        DateTime LastCall { get; set; }
        string ProductId { get; set; }

    }
}
