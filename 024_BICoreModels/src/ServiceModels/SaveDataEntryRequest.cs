/*
 * Submits data-entry rows for a ticket in an environment under a login token.
 */
namespace BICoreModels.ServiceModels
{
    public class SaveDataEntryRequest
    {
        #region Constructors (2)

        public SaveDataEntryRequest()
        {
        }

        public SaveDataEntryRequest(string loginToken, string envID, string ticketId, object[][] data)
        {
            LoginToken = loginToken;
            EnvID = envID;
            TicketId = ticketId;
            Data = data;
        }

        #endregion Constructors

        #region Properties (4)

        /// <summary>
        /// A jagged array: each inner array is a separate row of values, and rows may differ in
        /// length or be null. The constructor stores the caller's array without copying it.
        /// </summary>
        public object[][] Data { get; set; }

        /// <summary>
        /// Gets or sets the env ID.
        /// </summary>
        /// <value>
        /// The env ID.
        /// </value>
        public string EnvID { get; set; }

        public string LoginToken { get; set; }

        public string TicketId { get; set; }

        #endregion Properties
    }
}
