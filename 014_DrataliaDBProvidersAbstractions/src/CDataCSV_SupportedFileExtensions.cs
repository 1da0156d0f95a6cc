/*
 * File extensions accepted for CSV sources: CSV and TXT.
 */
namespace Dratalia.DBProviders.Abstractions;
public enum CDataCSV_SupportedFileExtensions
{
    CSV,
    TXT
}
