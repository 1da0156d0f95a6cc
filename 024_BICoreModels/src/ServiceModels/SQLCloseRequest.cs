/*
 * Carries only a statement token for a SQL close call and, unlike most requests here, no login
 * token.
 */
using System;

namespace BICoreModels.ServiceModels
{
    public class SQLCloseRequest
    {
        #region Constructors (2)

        public SQLCloseRequest()
        {
        }

        public SQLCloseRequest(string statementToken)
        {
            StatementToken = statementToken;
        }

        #endregion Constructors

        #region Properties (1)

        public String StatementToken { get; set; }  

        #endregion Properties
    }
}
