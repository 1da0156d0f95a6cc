/*
 * Extends the base table description with a settable list of column entities.
 */
using BICoreModels.BusinessEntities;
using System.Collections.Generic;

namespace BICoreModels.Interfaces
{
    public interface ISQLInfoTable : ISQLInfoTableBase
    {
        IList<SQLInfoColumnEntity> Columns { get; set; }
    }
}
