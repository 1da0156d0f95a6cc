/*
 * Describes one filter condition as a value object made of a field, an operator and a value, plus
 * an IsRestricted flag. Field, Operator and Value are fixed after construction and form its
 * identity, because ==, Equals and GetHashCode all use only them, which lets Group keep
 * restrictions in a HashSet. IsRestricted is the one publicly settable property and plays no part
 * in equality.
 */
namespace ORMModels.DomainModels
{
    public class GlobalRestriction : BICoreModels.DomainModel.IValueObject
    {
        #region Construction

        protected GlobalRestriction() { }

        /// <summary>
        /// Stores each argument as given, without checks; null parts are allowed.
        /// </summary>
        public GlobalRestriction(string field, string operator_, string value, bool isRestricted)
        {
            Field = field;
            Operator = operator_;
            Value = value;
            IsRestricted = isRestricted;
        }
        #endregion

        #region Properties

        private string _field;
        public string Field
        {
            get => _field;
            private set
            {
                _field = value;
            }
        }

        private string _operator;
        public string Operator
        {
            get => _operator;
            private set
            {
                _operator = value;
            }
        }

        private string _value;
        public string Value
        {
            get => _value;
            private set
            {
                _value = value;
            }
        }

        private bool _isRestricted;
        public bool IsRestricted
        {
            get => _isRestricted;
            // Because this flag is outside equality, changing it on an object that is already in a
            // HashSet leaves its hash valid.
            set
            {
                _isRestricted = value;
            }
        }
        #endregion

        #region Methods

        public override string ToString()
        {
            // Joins the three parts with single spaces: Field "Region", Operator "=" and Value
            // "North" give "Region = North". A null part becomes empty.
            return Field + " " + Operator + " " + Value;
        }

        public override bool Equals(object obj)
        {
            // Equality compares Field, Operator and Value each on its own, so ("ab","c","d") does
            // not equal ("a","bc","d").
            return obj != null && obj is GlobalRestriction && this == (GlobalRestriction)obj;
        }

        public override int GetHashCode()
        {
            // Built from the same parts as ==, with a separator, so equal objects share a hash
            // code. That lets HashSet remove duplicates.
            return (Field + " " + Operator + " " + Value).GetHashCode();
        }

        public static bool operator ==(GlobalRestriction obj1, GlobalRestriction obj2)
        {
            // Two nulls are equal and a single null is not, so the parts of a null operand are
            // never read.
            if (obj1 is null && obj2 is null)
            {
                return true;
            }
            if (obj1 is null || obj2 is null)
            {
                return false;
            }
            // Appending string.Empty turns null into "", so a null Field equals an empty one. The
            // comparison is ordinal and case-sensitive, and IsRestricted is ignored.
            if ((obj1.Field + string.Empty).Equals(obj2.Field + string.Empty)
                && (obj1.Operator + string.Empty).Equals(obj2.Operator + string.Empty)
                && (obj1.Value + string.Empty).Equals(obj2.Value + string.Empty))
            {
                return true;
            }
            return false;
        }
        public static bool operator !=(GlobalRestriction obj1, GlobalRestriction obj2)
        {
            return !(obj1 == obj2);
        }
        #endregion
    }
}
