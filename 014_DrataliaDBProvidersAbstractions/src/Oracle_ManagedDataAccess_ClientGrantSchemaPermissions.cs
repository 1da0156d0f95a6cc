/*
 * Grant options for the managed Oracle provider. The first eight members match the other Oracle
 * grant enum in name and order, so they share values 0 to 7. Table-level INSERT, DELETE, UPDATE
 * and SELECT follow as 8 to 11, and each Description holds the SQL text.
 */
using System.ComponentModel;

namespace Dratalia.DBProviders.Abstractions
{
    public enum Oracle_ManagedDataAccess_ClientGrantSchemaPermissions
    {
        [Description("CREATE PROCEDURE")]
        CREATE_PROCEDURE,
        [Description("CREATE SESSION")]
        CREATE_SESSION,
        [Description("CREATE TABLE")]
        CREATE_TABLE,
        [Description("CREATE TYPE")]
        CREATE_TYPE,
        [Description("CREATE VIEW")]
        CREATE_VIEW,
        [Description("CREATE SYNONYM")]
        CREATE_SYNONYM,
        [Description("CREATE TRIGGER")]
        CREATE_TRIGGER,
        [Description("RESOURCE")]
        RESOURCE,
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
