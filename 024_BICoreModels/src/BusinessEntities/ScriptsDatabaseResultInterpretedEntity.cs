using System;
using System.Collections.Generic;

using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// Result of interpreting a database script file: the target database and the statements parsed
    /// from the file.
    /// </summary>
    public class ScriptsDatabaseResultInterpretedEntity : IScriptsDatabaseResultInterpreted
    {
        public ScriptsDatabaseResultInterpretedEntity()
        {
        }

        /// <summary>
        /// Gets or sets the id of the Database registry.
        /// </summary>
        /// <value>The id.</value>
        public Guid? Id { get; set; }

        /// <summary>
        /// Gets or sets the type of the database server (Caltetix, SqlServer, MySql).
        /// </summary>
        /// <value>The type.</value>
        public ScriptsDbType Type { get; set; }

        /// <summary>
        /// Gets or sets the name of the database.
        /// </summary>
        /// <value>The name of the database.</value>
        public string Name { get; set; }

        /// <summary>
        /// Gets or sets the description of the database.
        /// </summary>
        /// <value>The description.</value>
        public string Description { get; set; }

        /// <summary>
        /// Gets or sets the database name for MySql and SqlServer types.
        /// </summary>
        /// <value>The database.</value>
        public string Database { get; set; }

        /// <summary>
        /// Gets or sets the sql statements content, this property will be setted when the
        /// parser receibe the content of an file.
        /// </summary>
        /// <value>The sql statement.</value>
        public List<IScriptsDatabaseSqlStatement> SqlStatements { get; set; }
    }
}
