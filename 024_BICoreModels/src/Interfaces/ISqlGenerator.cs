/*
 * A disposable generator that exposes its statement entities and formats a statement for logging,
 * returning a string and a string array.
 */
using BICoreModels.BusinessEntities;
using System;
using System.Collections.Generic;
using System.Data.Common;

namespace BICoreModels.Interfaces
{
    public interface ISqlGenerator : IDisposable
    {
        IList<StatementEntity> StatementEntityList { get; set; }

        (string, string[]) FormatStatementForLog(string statement, IDictionary<string, (Object parameterValue, System.Data.DbType parameterDbType)> statementParameter = default(IDictionary<string, (Object parameterValue, System.Data.DbType parameterDbType)>), bool useDefault = false);
    }
}
