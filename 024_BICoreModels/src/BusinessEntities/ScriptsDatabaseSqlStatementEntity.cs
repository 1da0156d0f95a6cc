using BICoreModels.Interfaces;
using System;

namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// One parsed SQL statement. Id is nullable and IgnoreErrors defaults to false.
    /// </summary>
    public class ScriptsDatabaseSqlStatementEntity : IScriptsDatabaseSqlStatement
    {
        /// <summary>
        /// Gets or sets the id.
        /// </summary>
        /// <value>The id.</value>
        public Guid? Id { get; set; }

        /// <summary>
        /// Gets or sets the description.
        /// </summary>
        /// <value>The description.</value>
        public string Description { get; set; }

        /// <summary>
        /// Gets or sets a value indicating whether [ignore errors].
        /// </summary>
        /// <value><c>true</c> if [ignore errors]; otherwise, <c>false</c>.</value>
        public bool IgnoreErrors { get; set; }

        /// <summary>
        /// Gets or sets the statement.
        /// </summary>
        /// <value>The statement.</value>
        public string Statement { get; set; }

        /// <summary>
        /// Initializes a new instance of the <see cref="ScriptsDatabaseSqlStatementEntity" /> class.
        /// </summary>
        public ScriptsDatabaseSqlStatementEntity()
        {
        }
    }
}
