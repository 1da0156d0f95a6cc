/*
 * Whether null Excel values read as null or as empty; ReadAsNull is the zero value.
 */
namespace Dratalia.DBProviders.Abstractions;
public enum CDataExcelNullValueMode
{
    ReadAsNull,
    ReadAsEmpty
}
