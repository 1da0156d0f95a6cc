using BICoreModels.BusinessEntities;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Saves one calculated field for a process. The saving type selects how the field is stored.
    /// </summary>
    public class SaveCalculatedFieldsRequest
    {
        #region Constructors (2)

        public SaveCalculatedFieldsRequest()
        {
        }

        /// <summary>
        /// Three of the parameters are strings. The order is token, process id and, last, the field
        /// key, with the saving type and field in between.
        /// </summary>
        public SaveCalculatedFieldsRequest(string token, string processId, UserCalculatedColumnSavingType savingType, ProcessField field, string processFieldKey)
        {
            Token = token;
            ProcessId = processId;
            SavingType = savingType;
            Field = field;
            ProcessFieldKey = processFieldKey;
        }

        #endregion Constructors

        #region Properties (5)

        /// <summary>
        /// Gets or sets the field.
        /// </summary>
        /// <value>
        /// The field.
        /// </value>
        public ProcessField Field { get; set; }

        /// <summary>
        /// Gets or sets the process.
        /// </summary>
        /// <value>
        /// The process.
        /// </value>
        public string ProcessId { get; set; }

        /// <summary>
        /// Gets or sets the process field key.
        /// </summary>
        /// <value>
        /// The process field key.
        /// </value>
        public string ProcessFieldKey { get; set; }

        /// <summary>
        /// Gets or sets the saving type.
        /// </summary>
        /// <value>
        /// The saving type.
        /// </value>
        public UserCalculatedColumnSavingType SavingType { get; set; }

        /// <summary>
        /// Gets or sets the token.
        /// </summary>
        /// <value>
        /// The token.
        /// </value>
        public string Token { get; set; }

        #endregion Properties
    }
}
