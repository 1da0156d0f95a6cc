using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// Treats parameters as equal when their names match after trimming; references to the same
    /// object are always equal.
    /// </summary>
    public class ParameterEntityComparer : IEqualityComparer<ParameterEntity>
    {
        public bool Equals(ParameterEntity x, ParameterEntity y)
        {
            //Check whether the compared objects reference the same data.
            if (ReferenceEquals(x, y))
            {
                return true;
            }
            //Check whether any of the compared objects is null.
            if (x == null || y == null)
            {
                return false;
            }

            //Check whether the parameters' names are equal.
            return x.Name.Trim() == y.Name.Trim();
        }

        // If Equals() returns true for a pair of objects  
        // then GetHashCode() must return the same value for these objects.
        public int GetHashCode(ParameterEntity p)
        {
            //Check whether the object is null
            if (p == null)
            {
                return 0;
            }
            // Hashes the trimmed name, so "A" and "A " compare equal and hash
            // the same in a hash set.
            return p.Name.Trim().GetHashCode();
        }
    }
}
