/*
 * Lists the two formats, XML and JSON, that an API response can take.
 */
namespace Dratalia.DBProviders.Abstractions;
public enum APIResponseFormat
{
    XML,
    JSON
}
