/*
 * Finds the first column whose ColumnFullName_SourceAndField matches the given name
 * case-insensitively, by lower-casing both sides, returning null when none matches.
 */
using System;
using System.Collections.Generic;


namespace Cyrino.Info.Helper
{
    public class FindHelpers
    {
        public static ColumnInfo FindColumnByName(List<ColumnInfo> columnList, string columnName)
        {
            return columnList.Find(c => c.ColumnFullName_SourceAndField.ToLower() == columnName.ToLower());
        }

        public static bool TryGetColumnFromList(List<ColumnInfo> columnList, string columnName, out ColumnInfo column)
        {
            column = columnList.Find(c => c.ColumnFullName_SourceAndField.ToLower() == columnName.ToLower());
            return column != null;
        }
    }
}
