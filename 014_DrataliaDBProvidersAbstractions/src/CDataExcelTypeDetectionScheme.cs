namespace Dratalia.DBProviders.Abstractions;
/// <summary>
/// Enum for Excel Type detection
/// </summary>
public enum CDataExcelTypeDetectionScheme
{
    ColumnFormat,
    RowScan,
    None
}
