namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// GetFavoritesRequest
    /// </summary>
    public class GetFavoritesRequest
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public GetFavoritesRequest()
        {

        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="loginToken"></param>
        /// <param name="favoritesId"></param>
        public GetFavoritesRequest(string loginToken, string favoritesId)
        {
            // The token and favourites identifier are stored as given, including null.
            LoginToken = loginToken;
            FavoritesId = favoritesId;
        }

        public string LoginToken { get; set; }
        /// <summary>
        /// FavoritesId narrows the lookup; nothing here requires it to be non-empty.
        /// </summary>
        public string FavoritesId { get; set; }
    }
}
