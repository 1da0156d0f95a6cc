// Stand-in for Oracle's unmanaged ODP.NET (Oracle.DataAccess.Client): only the parameter type enum
// that IDataService names. No Oracle client is loaded.
namespace Oracle.DataAccess.Client
{
    public enum OracleDbType
    {
        BFile = 101, Blob, Byte, Char, Clob, Date, Decimal, Double, Long, LongRaw, Int16, Int32, Int64,
        IntervalDS, IntervalYM, NClob, NChar, NVarchar2, Raw, RefCursor, Single, TimeStamp, TimeStampLTZ,
        TimeStampTZ, Varchar2, XmlType, BinaryDouble, BinaryFloat, Boolean
    }
}
