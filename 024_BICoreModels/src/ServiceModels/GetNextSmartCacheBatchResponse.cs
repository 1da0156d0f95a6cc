/*
 * Returns a result flag and one smart-cache data object for the next batch request.
 */
using BICoreModels.BusinessEntities;

namespace BICoreModels.ServiceModels
{
    public class GetNextSmartCacheBatchResponse
    {
        /// <summary>
        /// Both members are plain wrappers over private fields; a new instance has the flag false
        /// and Data null.
        /// </summary>
        private bool _queryForCacheResult;
        public bool QueryForCacheResult
        {
            get { return _queryForCacheResult; }
            set { _queryForCacheResult = value; }
        }

        private SmartCacheData _data;
        public SmartCacheData Data
        {
            get { return _data; }
            set { _data = value; }
        }

        public GetNextSmartCacheBatchResponse()
        { }
    }
}
