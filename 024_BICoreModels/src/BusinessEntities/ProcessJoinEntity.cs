/*
 * Describes one join between two tables: the joined and source tables, the join type, the column
 * pairs that link them and extra value conditions. The constructor calls Initialize, so both lists
 * start empty rather than null. Equals and GetHashCode cover the same members: both table names,
 * the join type and both lists item by item. The table aliases are left out of both.
 */
#region

using System.Collections.Generic;
using BICoreModels.Interfaces;
using Newtonsoft.Json;

#endregion

namespace BICoreModels.BusinessEntities
{
    public class ProcessJoinEntity : IProcessJoin
    {
        public ProcessJoinEntity()
        {
            Initialize();
        }

        public string JoinTableName { get; set; } = string.Empty;

        public string JoinTableAlias { get; set; } = string.Empty;

        public string FromTableName { get; set; } = string.Empty;

        public string FromTableAlias { get; set; } = string.Empty;

        /// <summary>
        /// Replaces both lists with new empty ones, so calling it on a filled join drops all its
        /// lines and specific values.
        /// </summary>
        public void Initialize()
        {
            JoinLines = new List<IProcessJoinLine>();
            SpecificValues = new List<IProcessSpecificValueJoin>();
        }

        #region Implementation of IProcessJoin

        /// <summary>
        /// Lines defining relationships between columns of the joined tables on the SQL statement
        /// </summary>
        public List<IProcessJoinLine> JoinLines { get; set; }

        /// <summary>
        /// Specific values defined to modify the SQL statement
        /// </summary>
        public List<IProcessSpecificValueJoin> SpecificValues { get; set; }

        public JOIN_TYPE JoinType { get; set; }

        #endregion

        public override bool Equals(object obj)
        {
            if (obj == null || GetType() != obj.GetType()) return false;

            var other = (ProcessJoinEntity)obj;

            if (JoinTableName != other.JoinTableName) return false;
            if (FromTableName != other.FromTableName) return false;
            if (JoinType != other.JoinType) return false;

            // Lists are compared position by position with each item's own Equals, so the same
            // lines in a different order make the joins unequal. Two null lists count as equal.
            if (JoinLines != null)
            {
                if (other.JoinLines == null) return false;
                if (JoinLines.Count != other.JoinLines.Count) return false;
                for (var i = 0; i < JoinLines.Count; i++)
                    if (!JoinLines[i].Equals(other.JoinLines[i]))
                        return false;
            }
            else if (other.JoinLines != null) return false;

            if (SpecificValues != null)
            {
                if (other.SpecificValues == null) return false;
                if (SpecificValues.Count != other.SpecificValues.Count) return false;
                for (var i = 0; i < SpecificValues.Count; i++)
                    if (!SpecificValues[i].Equals(other.SpecificValues[i]))
                        return false;
            }
            else if (other.SpecificValues != null) return false;

            return true;
        }


        public override int GetHashCode()
        {
            unchecked
            {
                // Combines members with the multiply-by-23-and-add pattern, seeded with 17, inside
                // unchecked so that overflow wraps instead of throwing.
                int hash = 17;
                hash = hash * 23 + JoinType.GetHashCode();
                hash = hash * 23 + JoinTableName.GetHashCode();
                hash = hash * 23 + FromTableName.GetHashCode();

                if (JoinLines != null)
                {
                    // The count is mixed in before the items. A null item still multiplies by 23
                    // but adds nothing, so lists of one and two null lines still hash differently
                    // through both the count and the extra multiplier.
                    hash = hash * 23 + JoinLines.Count;
                    foreach (var joinLine in JoinLines)
                    {
                        hash *= 23;
                        if (joinLine != null)
                            hash += joinLine.GetHashCode();
                    }
                }

                if (SpecificValues != null)
                {
                    hash = hash * 23 + SpecificValues.Count;
                    foreach (var specificValue in SpecificValues)
                    {
                        hash *= 23;
                        if (specificValue != null)
                            hash += specificValue.GetHashCode();
                    }
                }

                return hash;
            }
        }
    }
}
