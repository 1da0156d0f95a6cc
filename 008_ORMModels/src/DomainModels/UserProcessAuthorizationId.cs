/*
 * Identifies a user's authorization on a process by pairing a UserId, held as the base identity,
 * with a ProcessId. Equality, hashing and ToString all work on the string forms of the two parts
 * joined by a space. As a result, two instances built separately from the same user and process
 * compare equal and hash alike.
 */
using BICoreModels.DomainModel;

using System;

namespace ORMModels.DomainModels
{
    public sealed class UserProcessAuthorizationId : ImmutableIdentity<UserId>, IValueObject
    {
        private ProcessId _processId;

        private UserProcessAuthorizationId() : base() { }

        public UserProcessAuthorizationId(UserId id, ProcessId processId) : base(id) { this.ProcessId = processId; }

        /// <summary>
        /// Takes over the Id and ProcessId references of the given instance; a null argument throws
        /// NullReferenceException.
        /// </summary>
        public UserProcessAuthorizationId(UserProcessAuthorizationId authorizationID)
        {
            this.Id = authorizationID.Id;
            this.ProcessId = authorizationID.ProcessId;
        }

        /// <summary>
        /// Reads two space-separated parts, so "abc 42" gives UserId "abc" and ProcessId 42. A
        /// missing second part throws IndexOutOfRangeException, and non-numeric text throws from
        /// int.Parse.
        /// </summary>
        public UserProcessAuthorizationId(string authorizationString)
        {
            string[] arr = authorizationString.Split(' ');
            this.Id = new UserId(arr[0]);
            this.ProcessId = new ProcessId(int.Parse(arr[1]));
        }

        public ProcessId ProcessId
        {
            get { return _processId; }
            private set
            {
                ValidateProcessId(value);
                _processId = value;
            }
        }

        #region Equals / GetHasCode / Overrides

        public override string ToString()
        {
            return this.Id?.ToString() + " " + this.ProcessId?.ToString();
        }

        /// <summary>
        /// Returns false for null or any other type; otherwise it defers to ==.
        /// </summary>
        public override bool Equals(object obj)
        {
            return obj == null || !(obj is UserProcessAuthorizationId) ? false : this == (UserProcessAuthorizationId)obj;
        }

        public override int GetHashCode()
        {
            // Must agree with ==: hashes the user and process parts with a separator. A null
            // ProcessId throws here.
            return (this.Id?.ToString() + " " + this.ProcessId.ToString()).GetHashCode();
        }

        /// <summary>
        /// Two nulls are equal and a single null is not; otherwise both parts must match as
        /// strings.
        /// </summary>
        public static bool operator ==(UserProcessAuthorizationId obj1, UserProcessAuthorizationId obj2)
        {
            if (Object.ReferenceEquals(obj1, null) && Object.ReferenceEquals(obj2, null)) return true;
            if (Object.ReferenceEquals(obj1, null) || Object.ReferenceEquals(obj2, null)) return false;

            // Compares the user part and the process part separately.
            if (string.Equals(obj1.Id?.ToString(), obj2.Id?.ToString()) && obj1.ProcessId.ToString().Equals(obj2.ProcessId.ToString()))
                return true;
            return false;
        }

        public static bool operator !=(UserProcessAuthorizationId obj1, UserProcessAuthorizationId obj2)
        {
            return !(obj1 == obj2);
        }
        #endregion
        private void ValidateProcessId(ProcessId processId)
        {
        }
    }
}
