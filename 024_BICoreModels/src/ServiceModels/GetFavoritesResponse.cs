/*
 * Returns favorites entities as an array with a success flag and a trace event, pairing with the
 * favorites request that sends a login token and a favorites identifier.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;
using BICoreModels.ViewModels;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// GetFavoritesResponse
    /// </summary>
    public class GetFavoritesResponse
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public GetFavoritesResponse()
        {

        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="getFavoritesResult"></param>
        /// <param name="favorites"></param>
        /// <param name="eventEntity"></param>
        public GetFavoritesResponse(bool getFavoritesResult, FavoritesEntity[] favorites, IDrataliaTraceEvent eventEntity)
        {
            // Assigns the three arguments in order; the array reference is shared with the caller
            // rather than copied.
            GetFavoritesResult = getFavoritesResult;
            Favorites = favorites;
            EventEntity = eventEntity;
        }

        /// <summary>
        /// A parameterless instance leaves this false and both other members null.
        /// </summary>
        public bool GetFavoritesResult { get; set; }
        public FavoritesEntity[] Favorites { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
