/*
 * Delimiter styles for CSV data: CSV-delimited, tab-delimited or custom.
 */
namespace Dratalia.DBProviders.Abstractions;
public enum CDataCSVFormat
{
    CsvDelimited,
    TabDelimited,
    Custom
}
