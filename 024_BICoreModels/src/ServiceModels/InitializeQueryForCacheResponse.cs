/*
 * Result of preparing a cached query: a request token, a success flag, an error message, the
 * cached data and the column metadata, plus a trace event. Each property reads and writes its own
 * private field with no extra logic. All six fields start at their defaults, false for the flag
 * and null for the rest, so a response nobody fills in shows as a failure with no message and no
 * data.
 */
namespace BICoreModels.ServiceModels
{
    using BICoreModels.BusinessEntities;
    using BICoreModels.Interfaces;
    using Dratalia.DBProviders.Abstractions;
    using System.Collections.Generic;

    public class InitializeQueryForCacheResponse
    {
        /// <summary>
        /// A string token handed back to the caller; nothing in this type creates or checks it.
        /// </summary>
        private string _requestToken;
        private bool _queryForCacheResult;
        private IDrataliaTraceEvent _eventEntity;
        private string _errorMessage;
        /// <summary>
        /// SmartCacheData and the column metadata list are set independently, so one may be present
        /// while the other is null.
        /// </summary>
        private SmartCacheData _data;
        private List<BISqlColumnMetaData> _metaData;

        public string RequestToken
        {
            get
            {
                return _requestToken;
            }
            set
            {
                _requestToken = value;
            }
        }

        public bool QueryForCacheResult
        {
            get
            {
                return _queryForCacheResult;
            }
            set
            {
                _queryForCacheResult = value;
            }
        }

        public IDrataliaTraceEvent EventEntity
        {
            get
            {
                return _eventEntity;
            }
            set
            {
                _eventEntity = value;
            }
        }

        public string ErrorMessage
        {
            get
            {
                return _errorMessage;
            }
            set
            {
                _errorMessage = value;
            }
        }

        public SmartCacheData Data
        {
            get
            {
                return _data;
            }
            set
            {
                _data = value;
            }
        }

        public List<BISqlColumnMetaData> MetaData
        {
            get
            {
                return _metaData;
            }
            set
            {
                _metaData = value;
            }
        }
    }
}
