/*
 * Selects JSON or XML as the custom field format.
 */
using Dratalia.DBProviders.Abstractions;

namespace Dratalia.DBProviders.Abstractions
{
    public enum CustomFieldMode
    {
        JSON,
        XML
    }
}
