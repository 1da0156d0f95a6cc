/*
 * Links a script, by its ID, to a data source and gives it an order number. Unlike the other child
 * types, it does not derive from Entity and has no record-ID property; only DataSourceID carries
 * the parent-record attribute.
 */
using BICoreModels.DomainModel;
using Insight.Database;

namespace ORMModels.DomainModels
{ 
    public class OlapDataSourceScript : IAggregateRoot
    {
        private string _scriptID = string.Empty;
        private string _dataSourceID = string.Empty;
        private int _scriptOrder;

        public OlapDataSourceScript() { }

        /// <summary>
        /// Copy builds one of these per old script, with the same ScriptID and order but the new
        /// parent ID.
        /// </summary>
        public OlapDataSourceScript(string scriptID, string dataSourceID, int order)
        {
            this.ScriptID = scriptID;
            this.DataSourceID = dataSourceID;
            this.ScriptOrder = order;
        }

        public string ScriptID
        {
            get
            {
                return _scriptID;
            }
            set
            {
                _scriptID = value;
            }
        }

        [ParentRecordId]
        public string DataSourceID
        {
            get
            {
                return _dataSourceID;
            }
            set
            {
                _dataSourceID = value;
            }
        }

        public int ScriptOrder
        {
            get
            {
                return _scriptOrder;
            }
            set
            {
                _scriptOrder = value;
            }
        }
    }
}
