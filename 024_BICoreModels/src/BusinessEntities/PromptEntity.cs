/*
 * Describes a prompt with its id, name, description, file and SQL text. Ordering compares
 * PromptDescription, while equality is reference identity: Equals applies the object == to its
 * object argument, and the == operator defers to Equals.
 */
using System;

namespace BICoreModels.BusinessEntities
{
    public class PromptEntity : IComparable<PromptEntity>
    {
        public string PromptId { get; set; }

        public string PromptName { get; set; }

        public string PromptDescription { get; set; }

        public string FileName { get; set; }

        public string SqlStatement { get; set; }

        public int CompareTo(PromptEntity prompt)
        {
            // Uses string comparison of the descriptions, so this instance's PromptDescription
            // must not be null, and a null prompt argument throws too.
            return PromptDescription.CompareTo(prompt.PromptDescription);
        }

        public override bool Equals(object obj)
        {
            if (this == obj)
            {
                return true;
            }
            else
            {
                return false;
            }
        }

        /// <summary>
        /// Hashes all five properties; objects that are Equals are the same reference and so always
        /// hash alike.
        /// </summary>
        public override int GetHashCode()
        {
            return new { PromptId, PromptName, PromptDescription, FileName, SqlStatement }.GetHashCode();
        }

        public static bool operator ==(PromptEntity left, PromptEntity right)
        {
            if ((object)left == null)
            {
                return (object)right == null;
            }
            return left.Equals(right);
        }

        public static bool operator !=(PromptEntity left, PromptEntity right)
        {
            return !(left == right);
        }

        /// <summary>
        /// With left null, left is less exactly when right is not null, so null orders first.
        /// </summary>
        public static bool operator <(PromptEntity left, PromptEntity right)
        {
            if (left == null)
            {
                return right != null;
            }
            return left.CompareTo(right) < 0;
        }

        /// <summary>
        /// A null left is less than or equal to anything, null included; a non-null left with a
        /// null right throws in CompareTo.
        /// </summary>
        public static bool operator <=(PromptEntity left, PromptEntity right)
        {
            if (left == null)
            {
                return true;
            }
            return left.CompareTo(right) <= 0;
        }

        public static bool operator >(PromptEntity left, PromptEntity right)
        {
            if (left == null)
            {
                return false;
            }
            return left.CompareTo(right) > 0;
        }

        /// <summary>
        /// A null left is greater than or equal only to null.
        /// </summary>
        public static bool operator >=(PromptEntity left, PromptEntity right)
        {
            if (left == null)
            {
                return right == null;
            }
            return left.CompareTo(right) >= 0;
        }
    }
}
