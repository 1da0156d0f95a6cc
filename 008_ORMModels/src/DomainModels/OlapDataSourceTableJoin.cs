/*
 * A join between two tables of a data source. The base holds the target table and field, and this
 * type adds the source table ID and field.
 */
using BICoreModels;
using System.Collections.Generic;

namespace ORMModels.DomainModels
{ 
    public class OlapDataSourceTableJoin : OlapDataSourceJoin
    { 
        private string _fromTableID = string.Empty;
        private string _fromField = string.Empty;

        public OlapDataSourceTableJoin() { }

        public OlapDataSourceTableJoin(string id, 
            string dataSourceID,
            string fromTableID,
            string fromField,
            JOIN_TYPE type,
            string toTableID,
            string toField, 
            int order)
            : base(id,
                dataSourceID,
                type,
                order,
                toTableID,
                toField)
        {
            this.FromTableID = fromTableID;
            this.FromField = fromField;
        }

        /// <summary>
        /// Clone constructor. It maps both table IDs through the table map, and either missing key
        /// throws KeyNotFoundException; Copy checks both keys before calling it. For example, a
        /// join from a to b with map {a: x, b: y} becomes a join from x to y. The field names are
        /// copied unchanged.
        /// </summary>
        public OlapDataSourceTableJoin(OlapDataSourceTableJoin oldJoin, string id, 
            string dataSourceID, Dictionary<string, string> _tableDictionary) : base(id, dataSourceID, oldJoin.Type, oldJoin.JoinOrder,
            _tableDictionary[oldJoin.ToTableID], oldJoin.ToField)
        {
            this.FromField = oldJoin.FromField;
            this.FromTableID = _tableDictionary[oldJoin.FromTableID];
        }

        public string FromTableID
        {
            get
            {
                return _fromTableID;
            }
            set
            {
                _fromTableID = value;
            }
        }

        public string FromField
        {
            get
            {
                return _fromField;
            }
            set
            {
                _fromField = value;
            }
        }
    }
}
