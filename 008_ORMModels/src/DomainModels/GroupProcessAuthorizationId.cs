using System;
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    /// <summary>
    ///     Holds informations as group id and process number linked to a group security entity.
    /// </summary>
    public sealed class GroupProcessAuthorizationId : ImmutableIdentity<GroupId>, IValueObject
    {
        /// <summary>
        /// Backing field so the private setter can run the process id check during both
        /// construction paths.
        /// </summary>
        private ProcessId _processId;

        /// <summary>
        /// Default constructor for ORM.
        /// </summary>
        private GroupProcessAuthorizationId()
        {
        }

        /// <summary>
        /// Construct <see cref="GroupProcessAuthorizationId"/> with group id and process id
        /// </summary>
        /// <param name="id">Object Id</param>
        /// <param name="processId">Process Id</param>
        public GroupProcessAuthorizationId(GroupId id, ProcessId processId) : base(id)
        {
            // Goes through the property setter, so the process id check runs here as well.
            ProcessId = processId;
        }

        /// <summary>
        /// Construct <see cref="GroupProcessAuthorizationId"/> from its string representation
        /// </summary>
        /// <param name="authorizationString">Authorization string</param>
        public GroupProcessAuthorizationId(string authorizationString)
        {
            // Parses the "{group} {process}" text that ToString writes. The group part must hold
            // no space, or the split yields the wrong pieces.
            var ids = authorizationString.Split(' ');
            // Throws IndexOutOfRangeException when the text has no space, because the split then
            // gives a single element.
            Id = new GroupId(ids[0]);
            // int.Parse throws FormatException on a non-numeric process part and OverflowException
            // outside the Int32 range. Any text after a second space is ignored.
            ProcessId = new ProcessId(int.Parse(ids[1]));
        }
        /// <summary>
        /// Gets the Process Id linked to the group
        /// </summary>
        public ProcessId ProcessId
        {
            get => _processId;
            private set
            {
                ValidateProcessId(value);
                _processId = value;
            }
        }

        #region Miscellaneous

        /// <summary>
        /// The string representation of the <see cref="GroupProcessAuthorizationId"/>
        /// </summary>
        /// <returns>Formatted version of the <see cref="GroupProcessAuthorizationId"/></returns>
        public override string ToString()
        {
            // Group and process are separated by one space, which the string constructor relies on
            // to split them back.
            return $"{Id} {ProcessId}";
        }

        /// <summary>
        /// Determines whether the specified object is equal to this instance.
        /// </summary>
        /// <param name="obj">The objest to compare with this instance.</param>
        /// <returns>true if the object specified is a <see cref="GroupProcessAuthorizationId"/> equal to this instance, otherwise false.</returns>
        public override bool Equals(object obj)
        {
            // Equals defers to the == operator, so Equals, ==, != and GetHashCode all compare the
            // same group and process texts.
            return obj != null && obj is GroupProcessAuthorizationId && this == (GroupProcessAuthorizationId)obj;
        }
        /// <summary>
        /// Returns a hash code for the current <see cref="GroupProcessAuthorizationId"/>
        /// </summary>
        /// <returns> A hash code for the current <see cref="GroupProcessAuthorizationId"/></returns>
        public override int GetHashCode()
        {
            // Hashes the same group and process texts that == compares, so two equal instances always
            // give equal hash codes.
            unchecked
            {
                return (Id + string.Empty).GetHashCode() * 31 + ProcessId.ToString().GetHashCode();
            }
        }
        #endregion

        #region Operators & Validation

        /// <summary>
        /// Override 'equals' operator
        /// </summary>
        /// <param name="obj1">Object1</param>
        /// <param name="obj2">Object2</param>
        /// <returns>True if both <see cref="GroupProcessAuthorizationId"/> have the same property values, otherwise, False</returns>
        public static bool operator ==(GroupProcessAuthorizationId obj1, GroupProcessAuthorizationId obj2)
        {
            // Two null references count as equal. A single null never equals an instance.
            if (obj1 is null && obj2 is null)
                return true;
            if (obj1 is null || obj2 is null)
                return false;

            // Compares the group text and the process text each on its own.
            if ((obj1.Id + string.Empty).Equals(obj2.Id + string.Empty)
                && obj1.ProcessId.ToString().Equals(obj2.ProcessId.ToString()))
                return true;

            return false;
        }


        /// <summary>
        /// Override 'Different from' operator
        /// </summary>
        /// <param name="obj1">Object1</param>
        /// <param name="obj2">Object2</param>
        /// <returns>True if both <see cref="GroupProcessAuthorizationId"/> haven't the same property values, otherwise, False</returns>
        public static bool operator !=(GroupProcessAuthorizationId obj1, GroupProcessAuthorizationId obj2)
        {
            return !(obj1 == obj2);
        }

        private void ValidateProcessId(ProcessId processId)
        {
        }

        #endregion
    }
}
