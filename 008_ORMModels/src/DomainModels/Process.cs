using BICoreModels.DomainModel;
using BICoreModels;

namespace ORMModels.DomainModels
{
    /// <summary>
    /// Define a process.
    /// </summary>
    public class Process : Entity<ProcessId>
    {
        /// <summary>
        /// Backing field so every assignment to Name passes through the checks in its setter.
        /// </summary>
        private string _name;

        /// <summary>
        /// Default constructor for ORM.
        /// </summary>
        protected Process()
        {
        }

        /// <summary>
        /// Factory method to construct an existing <see cref="Process"/>.
        /// </summary>
        /// <param name="id">Id of creation.</param>
        /// <param name="name">Process name.</param>
        /// <returns>An existing <see cref="Process"/>.</returns>
        public static Process MakeExisting(ProcessId id, string name)
        {
            // Goes through the protected constructor, so the name checks apply to every instance
            // it returns.
            return new Process(id, name);
        }

        /// <summary>
        /// Constructor for an existing <see cref="Process"/>.
        /// </summary>
        /// <param name="id">Id of creation.</param>
        /// <param name="name">Process name.</param>
        protected Process(ProcessId id, string name) : base(id)
        {
            // Assigns through the property, so an invalid name makes construction fail.
            Name = name;
        }

        /// <summary>
        /// Required text of at most 256 characters.
        /// </summary>
        public string Name
        {
            // Returns the validated value held in the backing field.
            get => _name;
            // Private, so only construction can set the name.
            private set
            {
                // Rejects null, empty and whitespace-only names.
                Asserter.AssertArgumentNotNullOrWhiteSpace(value, "Process name can not be null, empty or contain only white space.");
                // A 257-character name is rejected. Exactly 256 is accepted.
                Asserter.AssertArgumentLength(value, 256, "Process name can not exceed 256 characters.");
                // Reached only after both checks have passed.
                _name = value;
            }
        }
    }
}
