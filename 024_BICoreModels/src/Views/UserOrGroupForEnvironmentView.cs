namespace BICoreModels.Views
{
    /// <summary>
    /// Type holds whether the entry is a user or a group, as a free string.
    /// </summary>
    public class UserOrGroupForEnvironmentView
    {
        #region Constructors

        public UserOrGroupForEnvironmentView()
        { }

        /// <summary>
        /// IsAuthorized and EnvironmentID are not set here and stay false and null.
        /// </summary>
        public UserOrGroupForEnvironmentView(string id, string name, string type)
        {
            ID = id;
            Name = name;
            Type = type;
        }

        #endregion Constructors

        /// <summary>
        /// Id of the user or group
        /// </summary>
        public string ID { get; set; }

        /// <summary>
        /// If its authorized
        /// </summary>
        public bool IsAuthorized { get; set; }

        /// <summary>
        /// The name of the user or group
        /// </summary>
        public string Name { get; set; }

        /// <summary>
        /// The Type, user or group
        /// </summary>
        public string Type { get; set; }

        /// <summary>
        /// The environment this authorization entry belongs to.
        /// </summary>
        public string EnvironmentID { get; set; }
    }
}
