/*
 * Oracle privileges used for schema grants. Each Description holds the privilege as SQL text: the
 * member name with its underscore turned into a space, for example CREATE_TABLE becomes "CREATE
 * TABLE".
 */
using System.ComponentModel;

namespace Dratalia.DBProviders.Abstractions
{
    public enum Oracle_DataAccess_ClientGrantSchemaPermissions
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
        RESOURCE
    }
}
