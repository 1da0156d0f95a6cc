using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// One field of a table to be created. Nullable defaults to true, and every other flag and
    /// number defaults to false or zero.
    /// </summary>
    public class ScriptsDatabaseCreationFieldsEntity : IScriptsDatabaseCreationField
    {
        /// <summary>
        /// Gets or sets the name.
        /// </summary>
        /// <value>The name.</value>
        public string Name { get; set; }

        /// <summary>
        /// Gets or sets the description.
        /// </summary>
        /// <value>The description.</value>
        public string Description { get; set; }

        /// <summary>
        /// Gets or sets the type.
        /// </summary>
        /// <value>The type.</value>
        public ColumnType Type { get; set; }

        /// <summary>
        /// Gets or sets the length.
        /// </summary>
        /// <value>The length.</value>
        public int Length { get; set; }

        /// <summary>
        /// Gets or sets the dec.
        /// </summary>
        /// <value>The dec.</value>
        public int Dec { get; set; }

        /// <summary>
        /// Gets or sets a value indicating whether [primary key].
        /// </summary>
        /// <value><c>true</c> if [primary key]; otherwise, <c>false</c>.</value>
        public bool PrimaryKey { get; set; }

        /// <summary>
        /// Gets or sets a value indicating whether [nullable].
        /// </summary>
        /// <value><c>true</c> if [nullable]; otherwise, <c>false</c>.</value>
        public bool Nullable { get; set; } = true;

        /// <summary>
        /// Gets or sets a value indicating whether this instance is identity.
        /// </summary>
        /// <value><c>true</c> if this instance is identity; otherwise, <c>false</c>.</value>
        public bool Identity { get; set; }

        /// <summary>
        /// Gets or sets the default value.
        /// </summary>
        /// <value>The default value.</value>
        public object DefaultValue { get; set; }
    }
}
