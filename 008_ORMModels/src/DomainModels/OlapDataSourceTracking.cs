/*
 * Describes one trigger-tracking entry of a data source: a table name and a field with its type,
 * precision and scale, plus a tracking table ID and a tracking field name. A clone constructor
 * rebuilds the entry for a copied data source, translating the tracking table ID through an
 * old-to-new table map.
 */
using System.Collections.Generic;
using BICoreModels.DomainModel;
using Insight.Database;
using BICoreModels;

namespace ORMModels.DomainModels
{
    public class OlapDataSourceTracking : Entity<string>, IAggregateRoot
    {
        private string _dataSourceID = string.Empty;
        private string _tableName = string.Empty;
        private string _fieldName = string.Empty;
        private string _trackingFieldName = string.Empty;
        private string _trackingTableID = string.Empty;
        private string _dataType = string.Empty;
        /// <summary>
        /// Scale and precision start as null rather than zero.
        /// </summary>
        private int? _dataScale = null;
        private int? _dataPrecision = null;

        public OlapDataSourceTracking() { }

        /// <summary>
        /// Full constructor; precision and scale may be null.
        /// </summary>
        public OlapDataSourceTracking(string id,
            string dataSourceID,
            string tableName,
            string fieldName,
            string dataType,
            int? dataPrecision,
            int? dataScale,
            string trackingTableID,
            string trackingFieldName)
        {
            this.ID = id;
            this.DataSourceID = dataSourceID;
            this.TableName = tableName;
            this.FieldName = fieldName;
            this.DataType = dataType;
            this.DataPrecision = dataPrecision;
            this.DataScale = dataScale;
            this.TrackingTableID = trackingTableID;
            this.TrackingFieldName = trackingFieldName;
        }

        /// <summary>
        /// Copies values only when oldTracking.TrackingTableID is a key in the map. Otherwise no
        /// property is set, so the object keeps its field defaults and ID is never assigned. For
        /// example, map {a: x} gives TrackingTableID x for a tracking on table a, while map {b: y}
        /// leaves it empty. ContainsKey throws on a null TrackingTableID.
        /// </summary>
        public OlapDataSourceTracking(OlapDataSourceTracking oldTracking, string id,
            string dataSourceID, Dictionary<string, string> _tableDictionary)
        {
            if (_tableDictionary.ContainsKey(oldTracking.TrackingTableID))
            {
                this.ID = id;
                this.DataSourceID = dataSourceID;
                this.DataPrecision = oldTracking.DataPrecision;
                this.DataScale = oldTracking.DataScale;
                this.DataType = oldTracking.DataType;
                this.FieldName = oldTracking.FieldName;
                // TableName is copied as plain text and is not remapped, unlike TrackingTableID.
                this.TableName = oldTracking.TableName; 
                this.TrackingFieldName = oldTracking.TrackingFieldName;
                this.TrackingTableID = _tableDictionary[oldTracking.TrackingTableID];
            }
        }

        /// <summary>
        /// ID is written to the base entity after the asserter check.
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

        /// <summary>
        /// The parent-record attribute links this entry to the owning data source.
        /// </summary>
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

        public string TableName
        {
            get
            {
                return _tableName;
            }
            set
            {
                _tableName = value;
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

        public string TrackingFieldName
        {
            get
            {
                return _trackingFieldName;
            }
            set
            {
                _trackingFieldName = value;
            }
        }

        /// <summary>
        /// Holds a table ID that Copy rewrites to the cloned table's ID. The data source's
        /// HasTriggerTracking counts these entries.
        /// </summary>
        public string TrackingTableID
        {
            get
            {
                return _trackingTableID;
            }
            set
            {
                _trackingTableID = value;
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
