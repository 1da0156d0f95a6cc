/*
 * Request to prepare a query for caching. It holds the query model, the login token, an optional
 * batch size and a flag marking calls from the add-in. Each property reads and writes its own
 * private field, with no checks.
 */
using BICoreModels.BusinessEntities;

namespace BICoreModels.ServiceModels
{
    public class InitializeQueryForCacheRequest
    {
        private QueryAggregateModel _queryModel;
        private string _loginToken;
        /// <summary>
        /// Being nullable, null means no batch size was given, which is not the same as a given
        /// value of 0.
        /// </summary>
        private int? _batchSize;
        /// <summary>
        /// Stays false unless set, so a request counts as not from the add-in by default.
        /// </summary>
        private bool _fromAddin;

        public QueryAggregateModel QueryModel
        {
            get
            {
                return _queryModel;
            }
            set
            {
                _queryModel = value;
            }
        }

        public string LoginToken
        {
            get
            {
                return _loginToken;
            }
            set
            {
                _loginToken = value;
            }
        }

        public int? BatchSize
        {
            get
            {
                return _batchSize;
            }
            set
            {
                _batchSize = value;
            }
        }

        public bool FromAddin
        {
            get
            {
                return _fromAddin;
            }
            set
            {
                _fromAddin = value;
            }
        }
    }
}
