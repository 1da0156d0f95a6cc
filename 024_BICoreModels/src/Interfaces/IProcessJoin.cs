/*
 * One join in a process: join type, joined and source tables with aliases, plus field-to-field
 * join lines and fixed-value conditions.
 */
namespace BICoreModels.Interfaces
{
    using System.Collections.Generic;

    public interface IProcessJoin
    {
        JOIN_TYPE JoinType { get; set; }

        string JoinTableName { get; set; }

        string JoinTableAlias { get; set; }

        string FromTableName { get; set; }

        string FromTableAlias { get; set; }

        /// <summary>
        /// Both lists are get-only, so callers change their contents rather than replace them.
        /// </summary>
        List<IProcessJoinLine> JoinLines { get; }

        List<IProcessSpecificValueJoin> SpecificValues { get; }
    }
}
