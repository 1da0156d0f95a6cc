/*
 * Describes a column type in linked forms: an OLAP type with optional precision and scale, a
 * matching .NET type, and text renderings of both. An instance is built either from OLAP text such
 * as Decimal(10,2), which is parsed and then mapped to a .NET type, or from a database type name
 * plus precision and scale for SQL Server or Oracle. OlapTypeString writes the OLAP text back in
 * the shape the string constructor reads, and ConvertOlapDataTypeToSQLServerDataType renders a SQL
 * Server column type. DotNetTypeString yields full names such as System.Int32, the names
 * SortOrderComparer.GenerateComparerByType switches on.
 */
using System;
using Shared.Objects;

namespace BICoreModels.BusinessEntities
{
    public class OlapElementsDataType
    {
        public OlapDataType DataType { get; set; }
        public int? Precision { get; set; }
        public int? Scale { get; set; }

        /// <summary>
        /// Prefixes the enum name with System., so DotNetDataTypes.Decimal gives System.Decimal and
        /// the initial Object gives System.Object.
        /// </summary>
        public string DotNetTypeString
        {
            get
            {
                return "System." + DotNetType.ToString();
            }
        }

        /// <summary>
        /// Starts as Object and stays so until a mapping sets it; the sql_variant mapping leaves it
        /// there.
        /// </summary>
        public DotNetDataTypes DotNetType { get; set; } = DotNetDataTypes.Object;

        public OlapElementsDataType()
        {
        }

        /// <summary>
        /// Parses OLAP type text. Tracing Decimal(10,2): splitting on ( gives Decimal and 10,2),
        /// splitting the tail on a comma gives 10 and 2), so Precision is 10 and Scale is 2 once
        /// the last character is dropped. Varchar(50) has no comma, so only Precision is set to 50
        /// and Scale stays null. Integer has no parenthesis and is parsed whole. Type names match
        /// case-insensitively; an unknown name makes Enum.Parse throw, and a null value throws as
        /// well.
        /// </summary>
        public OlapElementsDataType(string value)
        {
            try
            {
                var splitter = value.Split(new[] { '(' });
                if (splitter.Length > 1)
                {
                    var sp2 = splitter[1].Split(new[] { ',' });
                    if (sp2.Length > 1)
                    {
                        DataType = (OlapDataType)Enum.Parse(typeof(OlapDataType), splitter[0], true);
                        int num = 0;
                        // An unparsable number yields 0 rather than an error, so Char(x) gets
                        // Precision 0.
                        int.TryParse(sp2[0], out num);
                        Precision = num;
                        int num2 = 0;
                        // Remove drops the last character, which the format expects to be the
                        // closing parenthesis.
                        int.TryParse(sp2[1].Remove(sp2[1].Length - 1), out num2);
                        Scale = num2;
                    }
                    else
                    {
                        DataType = (OlapDataType)Enum.Parse(typeof(OlapDataType), splitter[0], true);
                        int num3 = 0;
                        int.TryParse(splitter[1].Remove(splitter[1].Length - 1), out num3);
                        Precision = num3;
                    }
                }
                else
                {
                    DataType = (OlapDataType)Enum.Parse(typeof(OlapDataType), value, true);
                }

                // Runs once DataType is known, so on success the .NET type follows from the parsed
                // OLAP type; a parsed None throws here.
                SetDotNetType();
            }
            catch (Exception)
            {

                throw;
            }
        }

        /// <summary>
        /// Maps a database type name through the converter for the given source. ISERIES is
        /// accepted without setting any property, so the instance keeps its defaults, and any other
        /// source throws with its name in the message.
        /// </summary>
        public OlapElementsDataType(string dbValue, int? precision, int? scale, DataSourceType dataBaseType)
        {
            try
            {
                switch (dataBaseType)
                {
                    case DataSourceType.SQLSERVER:
                        ConvertSQLServerDataTypeToOlapDataType(dbValue, precision, scale);
                        break;
                    case DataSourceType.ORACLE:
                        ConvertOracleDataTypeToOlapDataType(dbValue, precision, scale);
                        break;
                    case DataSourceType.ISERIES:
                        break;
                    default:
                        throw new Exception("The dataSource (" + dataBaseType.ToString() + ") is not supported ");
                }
            }
            catch (Exception)
            {
                throw;
            }
        }

       
        /// <summary>
        /// Renders the SQL Server column type: Varchar with Precision 50 gives Nvarchar(50),
        /// Decimal with 18 and 4 gives Decimal(18,4), and Long gives Float. Char and Varchar become
        /// the Unicode N types. A null Precision renders as nothing, as in Nvarchar(); None and
        /// other values give an empty string.
        /// </summary>
        public string ConvertOlapDataTypeToSQLServerDataType()
        {
            switch (DataType)
            {
                case OlapDataType.Char:
                    return "Nchar(" + Precision.ToString() + ")";
                case OlapDataType.Varchar:
                    return "Nvarchar(" + Precision.ToString() + ")";
                case OlapDataType.DateTime:
                    return "Datetime";
                case OlapDataType.Integer:
                    return "Integer";
                case OlapDataType.Long:
                    return "Float";
                case OlapDataType.Decimal:
                    return "Decimal(" + Precision.ToString() + "," + Scale.ToString() + ")";
                default:
                    return string.Empty;
            }
        }

        /// <summary>
        /// Maps an upper-case Oracle type name; the match is exact and case-sensitive. Precision
        /// and scale are copied only for names that match, and the listed interval, time-zone,
        /// cursor and RAW names share the default branch and throw like an unknown name.
        /// </summary>
        private void ConvertOracleDataTypeToOlapDataType(string dbValue, int? precision, int? scale)
        {
            switch (dbValue)
            {
                case "CLOB":
                case "LONG":
                case "NCLOB":
                case "ROWID":
                case "NVARCHAR2":
                case "VARCHAR2":
                    DataType = OlapDataType.Varchar;
                    Precision = precision;
                    Scale = scale;
                    break;
                case "DATE":
                case "TIMESTAMP":
                    DataType = OlapDataType.DateTime;
                    Precision = precision;
                    Scale = scale;
                    break;
                case "INTEGER":
                    DataType = OlapDataType.Integer;
                    Precision = precision;
                    Scale = scale;
                    break;
                case "FLOAT":
                case "UNSIGNED INTEGER":
                    DataType = OlapDataType.Long;
                    Precision = precision;
                    Scale = scale;
                    break;
                case "CHAR":
                case "NCHAR":
                    DataType = OlapDataType.Char;
                    Precision = precision;
                    Scale = scale;
                    break;
                case "NUMBER":
                    DataType = OlapDataType.Decimal;
                    Precision = precision;
                    Scale = scale;
                    break;
                case "INTERVAL YEAR TO MONTH *":
                case "INTERVAL DAY TO SECOND *":
                case "REF CURSOR":
                case "TIMESTAMP WITH LOCAL TIME ZONE *":
                case "TIMESTAMP WITH TIME ZONE *":
                case "RAW":
                default:
                    throw new Exception("Cannot convert the database type: " + dbValue);
            }
        }

        /// <summary>
        /// Maps a SQL Server type name, matched exactly and case-sensitively, to an OLAP type and a
        /// .NET type. Precision and scale are stored before the switch, so they are already set
        /// even when an unknown name throws. For example bigint gives Long with Int64, time gives
        /// DateTime with TimeSpan, and uniqueidentifier gives Varchar with Guid.
        /// </summary>
        private void ConvertSQLServerDataTypeToOlapDataType(string dbValue, int? precision, int? scale)
        {
            Precision = precision;
            Scale = scale;
            switch (dbValue)
            {
                case "nvarchar":
                case "ntext":
                case "text":
                case "varchar":
                case "xml":
                    DataType = OlapDataType.Varchar;
                    DotNetType = DotNetDataTypes.String;
                    break;
                case "uniqueidentifier":
                    DataType = OlapDataType.Varchar;
                    DotNetType = DotNetDataTypes.Guid;
                    break;
                case "datetime":
                case "date":
                case "datetime2":
                case "datetimeoffset":
                case "smalldatetime":
                    DataType = OlapDataType.DateTime;
                    DotNetType = DotNetDataTypes.DateTime;
                    break;
                case "time":
                    DataType = OlapDataType.DateTime;
                    DotNetType = DotNetDataTypes.TimeSpan;
                    break;
                case "int":
                    DataType = OlapDataType.Integer;
                    DotNetType = DotNetDataTypes.Int32;
                    break;
                case "smallint":
                    DataType = OlapDataType.Integer;
                    DotNetType = DotNetDataTypes.Int16;
                    break;
                case "tinyint":
                    DataType = OlapDataType.Integer;
                    DotNetType = DotNetDataTypes.Byte;
                    break;
                case "bigint":
                    DataType = OlapDataType.Long;
                    DotNetType = DotNetDataTypes.Int64;
                    break;
                case "real":
                    DataType = OlapDataType.Long;
                    DotNetType = DotNetDataTypes.Single;
                    break;
                case "float":
                    DataType = OlapDataType.Long;
                    DotNetType = DotNetDataTypes.Double;
                    break;
                // Fixed-length text, binary, bit and row-version types all become Char with a
                // String .NET type.
                case "nchar":
                case "image":
                case "char":
                case "bit":
                case "timestamp":
                case "varbinary":
                case "binary":
                case "rowversion":
                case "FILESTREAM":
                    DotNetType = DotNetDataTypes.String;
                    DataType = OlapDataType.Char;
                    break;
                case "money":
                case "decimal":
                case "numeric":
                case "smallmoney":
                    DataType = OlapDataType.Decimal;
                    DotNetType = DotNetDataTypes.Decimal;
                    break;
                // sql_variant maps to None and leaves DotNetType unchanged.
                case "sql_variant":
                    DataType = OlapDataType.None;
                    break;
                default:
                    throw new Exception("Cannot convert the database type: " + dbValue);
            }
        }

        /// <summary>
        /// Derives the .NET type from DataType alone for text-built instances: Long becomes Double
        /// and Integer becomes Int32. None or any other value throws.
        /// </summary>
        private void SetDotNetType()
        {
            switch (DataType)
            {
                case OlapDataType.DateTime:
                    DotNetType = DotNetDataTypes.DateTime;
                    break;
                case OlapDataType.Varchar:
                case OlapDataType.Char:
                    DotNetType = DotNetDataTypes.String;
                    break;
                case OlapDataType.Decimal:
                    DotNetType = DotNetDataTypes.Decimal;
                    break;
                case OlapDataType.Integer:
                    DotNetType = DotNetDataTypes.Int32;
                    break;
                case OlapDataType.Long:
                    DotNetType = DotNetDataTypes.Double;
                    break;
                case OlapDataType.None:
                    throw new Exception("Cannot convert the database type: " + DataType.ToString());
                default:
                    throw new Exception("Cannot convert the database type: " + DataType.ToString());
            }
        }

        /// <summary>
        /// Writes the OLAP text that the string constructor parses back: Varchar with 50 gives
        /// Varchar(50), Decimal with 10 and 2 gives Decimal(10,2), and Integer, DateTime and Long
        /// carry no parentheses. Other values give an empty string.
        /// </summary>
        public string OlapTypeString()
        {
            switch (DataType)
            {
                case OlapDataType.Varchar:
                case OlapDataType.Char:
                    return DataType.ToString() + "(" + Precision.ToString() + ")";
                case OlapDataType.Integer:
                case OlapDataType.DateTime:
                case OlapDataType.Long:
                    return DataType.ToString();
                case OlapDataType.Decimal:
                    return DataType.ToString() + "(" + Precision.ToString() + "," + Scale.ToString() + ")";
                default:
                    return string.Empty;
            }
        }
    }
}
