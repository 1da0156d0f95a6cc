/*
 * Describes one column pair in a join condition: a field on the source alias and a field on the
 * target alias. Equality and hashing use only FromField and ToField, so lines that differ only in
 * their aliases compare equal when ProcessJoinEntity compares its lines.
 */
#region

using BICoreModels.Interfaces;

#endregion

namespace BICoreModels.BusinessEntities
{
    public class ProcessJoinLineEntity : IProcessJoinLine
    {
        public ProcessJoinLineEntity()
        {
        }

        public string FromField { get; set; } = string.Empty;
        public string FromTableAlias { get; set; } = string.Empty;
        public string ToTableAlias { get; set; } = string.Empty;
        public string ToField { get; set; } = string.Empty;

        public override bool Equals(object obj)
        {
            if (obj == null || GetType() != obj.GetType()) return false;

            var other = (ProcessJoinLineEntity)obj;

            if (FromField != other.FromField) return false;
            if (ToField != other.ToField) return false;

            return true;
        }

        public override int GetHashCode()
        {
            unchecked // Overflow is fine, just wrap
            {
                int hash = 17;
                hash = hash * 23 + FromField.GetHashCode();
                hash = hash * 23 + ToField.GetHashCode();
                return hash;
            }
        }
    }
}
