/*
 * Base type for a join inside a data source. It holds what both join kinds share: the parent data
 * source, the join type, the order, and the target table and field. Its constructors are
 * protected, so code outside the type and its subclasses cannot create it directly; the table join
 * and the specific join build on it and add their own source side.
 */
using System;
using BICoreModels.DomainModel;
using Insight.Database;
using BICoreModels;
 
namespace ORMModels.DomainModels
{
    public class OlapDataSourceJoin : Entity<string>, IAggregateRoot
    {
        private string _dataSourceID = string.Empty; 
        private JOIN_TYPE _type;
        private int _joinOrder;
        private string _toTableID = string.Empty;
        private string _toField = string.Empty;

        protected OlapDataSourceJoin() { }

        /// <summary>
        /// Subclass clone constructors pass in a target table ID that has already been mapped to
        /// the new table.
        /// </summary>
        protected OlapDataSourceJoin(string id, 
            string dataSourceID, 
            JOIN_TYPE type,
            int joinOrder,
            string toTableID, 
            string toField)
        {
            this.ID = id;
            this.DataSourceID = dataSourceID;
            this.Type = type;
            this.JoinOrder = joinOrder;
            this.ToTableID = toTableID;
            this.ToField = toField;
        }

        [RecordId]
        public string ID
        {
            get
            {
                return base.Id;
            }
            set
            {
                Asserter.AssertArgumentNotNull(value, "ID can not be null.");
                base.Id = value;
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

        public JOIN_TYPE Type
        {
            get
            {
                return _type;
            }
            set
            {
                _type = value;
            }
        }

        /// <summary>
        /// Copied unchanged when a data source is cloned.
        /// </summary>
        public int JoinOrder
        {
            get
            {
                return _joinOrder;
            }
            set
            {
                _joinOrder = value;
            }
        }

        /// <summary>
        /// Target table ID. Copy clones a join only when this ID is in its table map.
        /// </summary>
        public string ToTableID
        {
            get
            {
                return _toTableID;
            }
            set
            {
                _toTableID = value;
            }
        }

        public string ToField
        {
            get
            {
                return _toField;
            }
            set
            {
                _toField = value;
            }
        }
    }
}
