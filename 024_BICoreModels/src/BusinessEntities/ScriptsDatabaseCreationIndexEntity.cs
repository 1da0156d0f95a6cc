using BICoreModels.Interfaces;

using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// One index of a table to be created. Keys is null until assigned, and IgnoreErrors defaults
    /// to false.
    /// </summary>
    public class ScriptsDatabaseCreationIndexEntity : IScriptsDatabaseCreationIndex
    {
        /// <summary>
        /// Gets or sets the name.
        /// </summary>
        /// <value>The name.</value>
        public string Name { get; set; }

        /// <summary>
        /// Gets or sets a value indicating whether this <see cref="IScriptsDatabaseCreationIndex" /> is unique.
        /// </summary>
        /// <value><c>true</c> if unique; otherwise, <c>false</c>.</value>
        public bool Unique { get; set; }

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
        /// Gets or sets the keys.
        /// </summary>
        /// <value>The keys.</value>
        public List<string> Keys { get; set; }

        /// <summary>
        /// Initializes a new instance of the <see cref="ScriptsDatabaseCreationIndexEntity" /> class.
        /// </summary>
        public ScriptsDatabaseCreationIndexEntity()
        {
        }
    }
}
