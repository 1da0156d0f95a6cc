namespace Dratalia.DBProviders.Abstractions;
/// <summary>
/// Enum for CSV Type detection
/// </summary>
public enum CDataCSVTypeDetectionScheme 
{
    RowScan,
    None
}
