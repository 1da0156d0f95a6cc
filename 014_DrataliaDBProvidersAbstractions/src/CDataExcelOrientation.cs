/*
 * Layout of Excel data: vertical or horizontal orientation.
 */
namespace Dratalia.DBProviders.Abstractions;
public enum CDataExcelOrientation
{
    Vertical,
    Horizontal
}
