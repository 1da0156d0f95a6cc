/*
 * Gives domain objects a value-like identity: an Id of any type, assigned through a protected
 * setter that first runs a validation hook, with equality, hashing and ToString all derived from
 * that Id. Two instances are equal only when their runtime types match exactly and their Ids are
 * Equal, so two different subclasses with the same Id never compare equal. When IdType is a
 * reference type, Id must be set before ToString, GetHashCode or equality is used, since each
 * calls a method on Id.
 */
namespace BICoreModels.DomainModel
{
    public abstract class ImmutableIdentity<IdType> : IIdentity<IdType>, IImmutableIdentity
    {
        private IdType _id;

        protected ImmutableIdentity()
        {
        }

        protected ImmutableIdentity(IdType id)
        {
            Id = id;
        }

        public IdType Id
        {
            get { return _id; }
            // Every assignment, including the constructor's, passes through ValidateId first, so a
            // throwing override leaves the previous value in place.
            protected set
            {
                ValidateId(value);
                _id = value;
            }
        }

        public override string ToString()
        {
            return Id.ToString();
        }

        public override bool Equals(object obj)
        {
            return obj != null &&
                   obj is ImmutableIdentity<IdType> &&
                   this == (ImmutableIdentity<IdType>)obj;
        }

        public override int GetHashCode()
        {
            unchecked
            {
                int hash = 767881;
                hash = hash * 345643 + Id.GetHashCode();
                // Mixing in the runtime type keeps the hash consistent with ==, which also
                // requires identical types; unchecked lets the multiplications wrap instead of
                // throwing.
                hash = hash * 345643 + GetType().GetHashCode();

                return hash;
            }
        }

        public static bool operator ==(ImmutableIdentity<IdType> obj1, ImmutableIdentity<IdType> obj2)
        {
            if (ReferenceEquals(obj1, null) && ReferenceEquals(obj2, null))
            {
                return true;
            }

            if (ReferenceEquals(obj1, null) || ReferenceEquals(obj2, null))
            {
                return false;
            }

            if (obj1.GetType() == obj2.GetType())
            {
                if (obj1.Id.Equals(obj2.Id))
                {
                    return true;
                }
            }

            return false;
        }

        public static bool operator !=(ImmutableIdentity<IdType> obj1, ImmutableIdentity<IdType> obj2)
        {
            return !(obj1 == obj2);
        }

        /// <summary>
        /// Called from the base constructor, so an override runs before the derived constructor
        /// body and cannot rely on fields set there.
        /// </summary>
        protected virtual void ValidateId(IdType id)
        {
        }
    }
}
