namespace BICoreModels.Views
{
    /// <summary>
    /// Class to hold the view the environment information
    /// </summary>
    public class EnvironmentView
    {
        #region "Constructor(s)

        /// <summary>
        /// Both values are assigned as given; there is no parameterless constructor, so every
        /// instance is built with an id and a name.
        /// </summary>
        public EnvironmentView(string id, string name)
        {
            EnvironmentId = id;
            Name = name;
        }

        #endregion "Constructor(s)

        public string EnvironmentId
        {
            get; set;
        }

        public string Name
        {
            get; set;
        }
    }
}
