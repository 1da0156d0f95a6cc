/*
 * Treats two reporting tree filters as equal when both Id and GlobalParameter match, ignoring
 * FilterOrder.
 */
using System;
using System.Collections.Generic;

namespace ORMModels.DomainModels
{
    public class ReportingTreeFilterComparer : IEqualityComparer<ReportingTreeFilter>
    {
        public bool Equals(ReportingTreeFilter x, ReportingTreeFilter y)
        {
            if (x.Id.Equals(y.Id) && x.GlobalParameter.Equals(y.GlobalParameter))
            {
                return true;
            }
            else
            {
                return false;
            }
        }

        public int GetHashCode(ReportingTreeFilter obj)
        {
            // For example, string hashes 1 and 2 give (17*23+1)*23+2 = 9018. Both strings must be
            // non-null, because both methods call members on them.
            int hash = 17;
            hash = hash * 23 + obj.Id.GetHashCode();
            hash = hash * 23 + obj.GlobalParameter.GetHashCode();
            return hash;
        }
    }
}
