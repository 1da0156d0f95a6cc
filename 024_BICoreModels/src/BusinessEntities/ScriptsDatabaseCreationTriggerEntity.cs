using BICoreModels.Interfaces;
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// One trigger made of SQL statements. SqlStatement is null until assigned.
    /// </summary>
    public class ScriptsDatabaseCreationTriggerEntity : IScriptsDatabaseCreationTrigger
    {
        /// <summary>
        /// Gets or sets the type.
        /// </summary>
        /// <value>The type.</value>
        public ScriptsTriggerType Type { get; set; }

        /// <summary>
        /// Gets or sets the SQL statement.
        /// </summary>
        /// <value>The SQL statement.</value>
        public List<IScriptsDatabaseSqlStatement> SqlStatement { get; set; }

        /// <summary>
        /// Initializes a new instance of the <see cref="ScriptsDatabaseCreationTriggerEntity" /> class.
        /// </summary>
        public ScriptsDatabaseCreationTriggerEntity()
        {
        }
    }
}
