/*
 * Describes one date-tracking entry of a data source, made of a calculation text and a data type.
 * DataSourceID carries the parent-record attribute, and ID is stored in the base entity.
 */
using BICoreModels;
using BICoreModels.DomainModel;
using Insight.Database;

namespace ORMModels.DomainModels
{
    public class OlapDataSourceDateTrackingField : Entity<string>, IAggregateRoot
    {
        private string _dataSourceID;
        private string _dateCalculation;
        private OlapDataSourceDateTrackingDataType _dataType;

        /// <summary>
        /// The setter passes the value to Asserter.AssertArgumentNotNull before writing the base
        /// Id. When a data source is cloned, Copy assigns a fresh 32-hex-digit ID here.
        /// </summary>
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

        public string DateCalculation
        {
            get
            {
                return _dateCalculation;
            }
            set
            {
                _dateCalculation = value;
            }
        }

        public OlapDataSourceDateTrackingDataType DataType
        {
            get
            {
                return _dataType;
            }
            set
            {
                _dataType = value;
            }
        }
    }
}
