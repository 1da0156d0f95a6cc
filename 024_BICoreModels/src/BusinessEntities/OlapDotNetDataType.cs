/*
 * Holds a .NET type name with optional precision and scale and turns it into column type text for
 * Snowflake, SQL Server, DB2, Oracle and Pervasive. Each Convert…WithPrecisionAndScale method
 * first calls the matching plain conversion, then appends "(precision)" or "(precision,scale)"
 * when Precision is set. The plain conversions switch on the exact StringDotNetType text, and the
 * DotNetType enum appears only in their error messages. The SQL Server and Pervasive conversions
 * clear Precision and Scale for DateTime, which changes the instance for all later calls.
 */
using System;
using BICoreModels;

namespace BICoreModels.BusinessEntities
{
    public class OlapDotNetDataType
    {
        const string SYSTEM = "System";
        public DotNet4DataType DotNetType { get; set; } = DotNet4DataType.Object;
        /// <summary>
        /// Both start as Object, so a default instance agrees with itself; StringDotNetType is the
        /// text every conversion switches on.
        /// </summary>
        public string StringDotNetType { get; set; } = DotNet4DataType.Object.ToString();

        public int? Precision { get; set; }
        public int? Scale { get; set; }
        /// <summary>
        /// Prefixes the stored name with "System.", so Int32 gives "System.Int32" and Byte[] gives
        /// "System.Byte[]".
        /// </summary>
        public string DotNetTypeString { get { return SYSTEM + "." + StringDotNetType.ToString(); } }

        public OlapDotNetDataType()
        {


        }
        /// <summary>
        /// StringDotNetType keeps dotNetType exactly as passed, so the enum parse below ignores
        /// case but the conversion switches do not: "int32" is accepted here, yet
        /// ConvertDotNetToSqlServer then throws InvalidOperationException.
        /// </summary>
        public OlapDotNetDataType(string dotNetType, int? precision, int? scale)
        {
            StringDotNetType = dotNetType;
            Precision = precision;
            Scale = scale;
            // Byte[] and Char[] are matched first because their bracketed names are not enum
            // member names, and Enum.Parse would reject them.
            if (dotNetType == "Byte[]")
            {
                DotNetType = DotNet4DataType.ByteArray;
            }
            else if (dotNetType == "Char[]")
            {
                DotNetType = DotNet4DataType.CharArray;
            }
            else
            {
                // An unknown name makes Enum.Parse throw ArgumentException and a null one
                // ArgumentNullException, so construction fails rather than keeping a default.
                DotNetType = (DotNet4DataType)Enum.Parse(typeof(DotNet4DataType), dotNetType, true);
            }
        }
        /// <summary>
        /// Decimal with precision 18 and scale 2 gives "Decimal(18,2)"; a scale without a precision
        /// is dropped.
        /// </summary>
        public string ToString()
        {
            if (Precision == null) return this.StringDotNetType;
            else
            {
                if (Scale == null)
                {
                    return this.StringDotNetType + "(" + Precision.ToString() + ")";
                }
                else
                {
                    return this.StringDotNetType + "(" + Precision.ToString() + "," + Scale.ToString() + ")";
                }
            }
        }

        public string ConvertDotNetToSnowflakeWithPrecisionAndScale()
        {
            // Snowflake does not clear Precision for DateTime, so DateTime with precision 9 gives
            // "TIMESTAMP_NTZ(9)".
            string dbType = ConvertDotNetToSnowflake();
            if (Precision == null) return dbType;
            else
            {
                if (Scale == null)
                {
                    return string.Format("{0}({1})", dbType, Precision);
                }
                else
                {
                    return string.Format("{0}({1},{2})", dbType, Precision, Scale);
                }
            }
        }

        public string ConvertDotNetToSqlServerWithPrecisionAndScale()
        {
            // Must run before the Precision check: for DateTime it nulls Precision and Scale, so
            // DateTime with precision 7 yields a plain "datetime2".
            string dbType = ConvertDotNetToSqlServer();
            if (Precision == null) return dbType;
            else
            {
                // A precision of -1 is written as 128, so String with -1 gives "nvarchar(128)";
                // any other value, such as 50, is written unchanged.
                int? newPrecision = Precision == -1 ? 128 : Precision;
                if (Scale == null)
                {
                    return dbType + "(" + newPrecision.ToString() + ")";
                }
                else
                {
                    return dbType + "(" + newPrecision.ToString() + "," + Scale.ToString() + ")";
                }
            }
        }


        public string ConvertDotNetToDb2WithPrecisionAndScale()
        {
            string dbType = ConvertDotNetToDB2();
            if (Precision == null) return dbType;
            else
            {
                if (Scale == null)
                {
                    return dbType + "(" + Precision.ToString() + ")";
                }
                else
                {
                    // Here the scale follows a comma and a space, so Decimal 10,2 gives
                    // "decimal(10, 2)".
                    return dbType + "(" + Precision.ToString() + ", " + Scale.ToString() + ")";
                }
            }
        }


        public string ConvertDotNetToOracleWithPrecisionAndScale()
        {
            string dbType = ConvertDotNetToOracle();
            if (Precision == null) return dbType;
            else
            {
                if (Scale == null)
                {
                    return dbType + "(" + Precision.ToString() + ")";
                }
                else
                {
                    return dbType + "(" + Precision.ToString() + "," + Scale.ToString() + ")";
                }
            }
        }

        public string ConvertDotNetToPervasiveWithPrecisionAndScale()
        {
            string dbType = ConvertDotNetToPervasive();
            if (Precision == null) return dbType;
            else
            {
                if (Scale == null)
                {
                    return dbType + "(" + Precision.ToString() + ")";
                }
                else
                {
                    return dbType + "(" + Precision.ToString() + "," + Scale.ToString() + ")";
                }
            }
        }

        public string ConvertDotNetToPervasive()
        {
            switch (StringDotNetType)
            {
                case "Int64": return "bigint";
                case "Byte[]": return "binary";
                case "Boolean": return "bit";
                case "String": return "NVARCHAR";
                case "Char[]": return "NVARCHAR";
                case "DateTime":
                    // Clearing Precision and Scale makes the WithPrecisionAndScale caller return
                    // the bare name, and the instance stays cleared afterwards.
                    Precision = null;
                    Scale = null;
                    return "DATETIME";
                case "Decimal": return "DECIMAL";
                case "Double": return "DOUBLE";
                case "Int32": return "INTEGER";
                case "Single": return "REAL";
                case "Int16": return "SMALLINT";
                case "Byte": return "tinyint";
                case "Guid": return "uniqueidentifier";
                case "TimeSpan": return "TIMESTAMP";
                // The message names DotNetType, the parsed enum, not the StringDotNetType text
                // that failed to match.
                default: throw new InvalidOperationException("Cannot convert the .Net type: " + DotNetType.ToString() + " to DB type");
            }
        }

        /// <summary>
        /// Unlike the other mappings, this one also matches "ByteArray" and "CharArray", besides
        /// "Byte[]" and "Char[]".
        /// </summary>
        public string ConvertDotNetToSnowflake()
        {
            switch (StringDotNetType)
            {
                // All integer and decimal types map to NUMBER, so digits come only from Precision
                // and Scale in the WithPrecisionAndScale form; Int32 with no precision gives plain
                // "NUMBER".
                case "Decimal":
                case "Int64":
                case "Int32":
                case "Int16":
                case "Byte": return "NUMBER";
                case "Single":
                case "Double": return "FLOAT";
                case "Byte[]":
                case "ByteArray": return "BINARY";
                case "String":
                case "Char[]":
                case "CharArray": return "VARCHAR";
                case "Guid": return "VARCHAR";
                case "Boolean": return "BOOLEAN";
                case "DateTime": return "TIMESTAMP_NTZ";
                case "DateTimeOffset": return "TIMESTAMP_TZ";
                case "TimeSpan": return "TIME";
                default: throw new InvalidOperationException("Cannot convert the .Net type: " + DotNetType.ToString() + " to DB type");
            }
        }

        public string ConvertDotNetToSqlServer()
        {
            switch (StringDotNetType)
            {
                case "Int64": return "bigint";
                case "Byte[]": return "binary";
                case "Boolean": return "bit";
                case "String": return "nvarchar";
                case "Char[]": return "nvarchar";
                // Same reset as in the Pervasive mapping.
                case "DateTime":
                    Precision = null;
                    Scale = null;
                    return "datetime2";
                case "Decimal": return "decimal";
                case "Double": return "float";
                case "Int32": return "int";
                case "Single": return "real";
                case "Int16": return "smallint";
                case "Object *": return "sql_variant";
                case "Byte": return "tinyint";
                case "Guid": return "uniqueidentifier";
                case "Xml": return "xml";
                case "TimeSpan": return "time";
                case "DateTimeOffset": return "DateTimeOffset";
                default: throw new InvalidOperationException("Cannot convert the .Net type: " + DotNetType.ToString() + " to DB type");
            }
        }

        public string ConvertDotNetToOracle()
        {
            if (StringDotNetType == "String" || StringDotNetType == "Char[]")
            {
                // Length picks the type: a Precision below 3999 gives NVARCHAR2, 3999 or more
                // gives NCLOB, and a null Precision also gives NCLOB because a lifted comparison
                // with null is false.
                return Precision < 3999 ? "NVARCHAR2" : "NCLOB";
            }
            switch (StringDotNetType)
            {
                case "Byte[]": return "BLOB";
                case "Decimal": return "NUMBER";
                case "Int16":
                case "Int32":
                case "Int64": return "INTEGER";
                case "Double":
                case "Single":
                case "Float": return "FLOAT";
                case "TimeSpan":
                case "DateTime": return "TIMESTAMP";
                default: throw new InvalidOperationException("Cannot convert the .Net type: " + DotNetType.ToString() + " to DB type");
            }
        }

        public string ConvertDotNetToDB2()
        {
            if (StringDotNetType == "String" || StringDotNetType == "Char[]")
            {
                // Same rule with 32765: Precision 255 gives VARCHAR, while 40000 or a null
                // Precision gives CLOB.
                return Precision < 32765 ? "VARCHAR" : "CLOB";
            }
            switch (StringDotNetType)
            {
                case "Int64": return "bigint";
                case "Int32": return "integer";
                case "Int16": return "smallint";
                case "Single": return "float";
                case "Decimal": return "decimal";
                case "Double": return "float";
                case "DateTime": return "timestamp";
                case "Byte[]": return "binary";
                default: throw new InvalidOperationException("Cannot convert the .Net type: " + DotNetType.ToString() + " to DB type");
            }
        }






    }

}
