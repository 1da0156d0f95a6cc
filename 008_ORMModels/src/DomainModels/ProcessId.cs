using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    /// <summary>
    /// Represent a <see cref="Process"/>'s number uniquely inside an Application .
    /// </summary>
    public sealed class ProcessId : ImmutableIdentity<int>, IValueObject
    {
        /// <summary>
        /// Default constructor for ORM.
        /// </summary>
        private ProcessId() { }

        /// <summary>
        /// Constructor with an id.
        /// </summary>
        /// <param name="id">ProcessId's id.</param>
        public ProcessId(int id) : base(id) { }

        /// <summary>
        /// Constructor with an id.
        /// </summary>
        /// <param name="id">ProcessId's id.</param>
        public ProcessId(decimal id) : base(decimal.ToInt32(id)) { }
    }
}
