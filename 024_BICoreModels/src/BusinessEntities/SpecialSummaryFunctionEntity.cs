/*
 * Holds the columns of a special summary function and joins each column's own statement text into
 * one comma-separated string.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class SpecialSummaryFunctionEntity
    {
        public List<ColumnSFuncEntity> Columns { get; set; }
            = new List<ColumnSFuncEntity>();

        /// <summary>
        /// Built again on every read. For two columns whose statements are "x" and "y", the result
        /// is "x,y". A null or empty list gives an empty string.
        /// </summary>
        public string ToStatement
        {
            get
            {
                string statement = string.Empty;
                if (Columns is not null)
                {
                    bool isFirstColumn = true;
                    foreach (var column in Columns)
                    {
                        // The comma goes before every column except the first, so the result has
                        // no leading or trailing comma.
                        if(!isFirstColumn)
                        {
                            statement += ",";
                        }
                        isFirstColumn = false;
                        statement += column.ToStatement;
                    }
                }
                return statement;
            }
        }
    }
}
