using System;
using System.Collections.Generic;

namespace ORMModels.DomainModels
{
    /// <summary>
    /// Treats two links as equal when the target and source tile ids match after trimming spaces.
    /// </summary>
    public class DashboardFiltrableTileComparer : IEqualityComparer<DashboardFiltrableTile>
    {
        public bool Equals(DashboardFiltrableTile x, DashboardFiltrableTile y)
        {
            // Check whether the compared objects reference the same data.
            if (ReferenceEquals(x, y)) return true;

            // Check whether any of the compared objects is null.
            if (x is null || y is null)
                return false;

            // Check whether the tiles' properties are equal.
            return x.FiltrableTileID.Trim() == y.FiltrableTileID.Trim()
                && x.TileID.Trim() == y.TileID.Trim();
        }

        // If Equals() returns true for a pair of objects,
        // GetHashCode must return the same value for these objects.

        public int GetHashCode(DashboardFiltrableTile p)
        {
            // Check whether the object is null.
            if (p is null) return 0;

            // Hashes only the trimmed target id; equal pairs share it, so it stays consistent with
            // Equals.
            return p.FiltrableTileID.Trim().GetHashCode();
        }
    }
}
