/*
 * Describes a key column used for date tracking: its table, field name, data type, precision and
 * scale. It links to the parent data source through the parent-record attribute. Precision and
 * scale are nullable, so values that were never given stay null rather than zero.
 */
using BICoreModels;
using BICoreModels.DomainModel;
using Insight.Database;

namespace ORMModels.DomainModels
{
    public class OlapDataSourceDateTrackingKey : Entity<string>, IAggregateRoot
    {
        private string _dataSourceID;
        /// <summary>
        /// Holds a table ID. When a data source is copied, this is rewritten to the cloned table's
        /// ID, or set to null if that table was not copied.
        /// </summary>
        private string _tableID;
        private string _fieldName;
        private string _dataType;
        private int? _dataPrecision;
        private int? _dataScale;

        /// <summary>
        /// ID is kept in the base entity; the setter runs the not-null assertion before storing the
        /// value.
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

        public string TableID
        {
            get
            {
                return _tableID;
            }
            set
            {
                _tableID = value;
            }
        }

        public string FieldName
        {
            get
            {
                return _fieldName;
            }
            set
            {
                _fieldName = value;
            }
        }

        public string DataType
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

        public int? DataPrecision
        {
            get
            {
                return _dataPrecision;
            }
            set
            {
                _dataPrecision = value;
            }
        }

        public int? DataScale
        {
            get
            {
                return _dataScale;
            }
            set
            {
                _dataScale = value;
            }
        }
    }
}
