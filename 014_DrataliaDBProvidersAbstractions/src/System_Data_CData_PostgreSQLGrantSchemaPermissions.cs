/*
 * PostgreSQL schema grant privileges. Each Description equals its member name, and INSERT through
 * SELECT take values 0 to 3.
 */
using System.ComponentModel;

namespace Dratalia.DBProviders.Abstractions
{
    public enum System_Data_CData_PostgreSQLGrantSchemaPermissions
    {
        [Description("INSERT")]
        INSERT,
        [Description("DELETE")]
        DELETE,
        [Description("UPDATE")]
        UPDATE,
        [Description("SELECT")]
        SELECT
    }
}
