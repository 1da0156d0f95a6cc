namespace BICoreModels.Views
{
    /// <summary>
    /// Both levels start at -1, which keeps an unset level apart from a real level of zero.
    /// </summary>
    public class EditDiplayLevelView
    {
        /// <summary>
        /// Entity that have edit level information
        /// </summary>
        public int EditLevel { get; set; } = -1;

        /// <summary>
        /// Display level of the entity
        /// </summary>
        public int DisplayLevel { get; set; } = -1;
    }
}
