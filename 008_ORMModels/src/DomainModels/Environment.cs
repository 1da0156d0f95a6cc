/*
 * Represents a named environment entity keyed by a string EnvironmentId. It is built only through
 * MakeExisting or the protected constructors, and the name changes only inside the class.
 */
using BICoreModels;
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public class Environment : Entity<EnvironmentId>
    {
        private string _name;

        #region Construction

        protected Environment() { }

        public static Environment MakeExisting(EnvironmentId id, string name)
        {
            return new Environment(id, name);
        }

        protected Environment(EnvironmentId id, string name) : base(id)
        {
            Name = name;    
        }
        #endregion

        #region Properties

        public string Name
        {
            get => _name;
            private set
            {
                // This also runs for MakeExisting, so a name longer than 256 characters is
                // rejected before it is stored.
                Asserter.AssertArgumentLength(value, 256, "Name can not exceed 256 characters.");
                _name = value;
            }
        }

        #endregion
    }
}
