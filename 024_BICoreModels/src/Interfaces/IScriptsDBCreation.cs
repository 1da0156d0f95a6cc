/*
 * Describes database objects to create as nested data. A definition carries its target database,
 * fields, indexes, triggers and a string-to-string Variables map. Each index lists its key names,
 * and each trigger holds a list of SQL statements, each with its own id and description.
 */
using System;
using System.Collections.Generic;

namespace BICoreModels.Interfaces
{
    public interface IScriptsDatabaseCreation
    {
        Guid? Id { get; set; }
        ScriptsDbType Type { get; set; }
        string Name { get; set; }
        string Description { get; set; }
        string Database { get; set; }
        List<IScriptsDatabaseCreationField> Fields { get; set; }
        List<IScriptsDatabaseCreationIndex> Indexes { get; set; }
        List<IScriptsDatabaseCreationTrigger> Triggers { get; set; }
        Dictionary<string, string> Variables { get; set; }
    }

    public interface IScriptsDatabaseCreationField
    {
        string Name { get; set; }
        string Description { get; set; }
        ColumnType Type { get; set; }
        int Length { get; set; }
        int Dec { get; set; }
        bool PrimaryKey { get; set; }
        bool Identity { get; set; }
        bool Nullable { get; set; }
        /// <summary>
        /// DefaultValue is typed object, so the type system does not tie its value to the field's
        /// ColumnType.
        /// </summary>
        object DefaultValue { get; set; }
    }

    public interface IScriptsDatabaseCreationIndex
    {
        string Name { get; set; }
        bool Unique { get; set; }
        string Description { get; set; }
        /// <summary>
        /// IgnoreErrors is kept on each index and on each SQL statement, so each can be flagged on
        /// its own.
        /// </summary>
        bool IgnoreErrors { get; set; }
        List<string> Keys { get; set; }
    }

    public interface IScriptsDatabaseCreationTrigger
    {
        ScriptsTriggerType Type { get; set; }
        List<IScriptsDatabaseSqlStatement> SqlStatement { get; set; }
    }

    public interface IScriptsDatabaseSqlStatement
    {
        Guid? Id { get; set; }
        string Description { get; set; }
        bool IgnoreErrors { get; set; }
        string Statement { get; set; }
    }
}
