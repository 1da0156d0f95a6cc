/*
 * Country codes offered for QuickBooks Online: US, AU, CA, IN and UK.
 */
namespace Dratalia.DBProviders.Abstractions;
public enum CDataQuickBooksOnlineCountryCode
{
    US,
    AU,
    CA,
    IN,
    UK
}
