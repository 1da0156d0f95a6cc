/*
 * Whether empty Excel cells read as empty values or as null.
 */
namespace Dratalia.DBProviders.Abstractions;
public enum CDataExcelEmptyValueMode
{
    ReadAsEmpty,
    ReadAsNull
}
