/*
 * Models a data source definition as an aggregate whose tables, joins, fields, trackings,
 * date-tracking fields and keys, and scripts are held as child record collections. Copy clones one
 * data source into a new instance with fresh identifiers. It first copies the scalar settings,
 * then maps each old table key to a new table ID, and uses that map to point fields, joins,
 * trackings and date-tracking keys at the cloned tables. Fields and joins whose tables cannot be
 * mapped are dropped. Two computed flags report whether trigger-based or date-based tracking is
 * fully set up.
 */
using System;
using System.Collections.Generic;
using BICoreModels;
using BICoreModels.DomainModel;
using Insight.Database;

namespace ORMModels.DomainModels
{
    public class OlapDataSource : Entity<string>, IAggregateRoot
    {
        private int version;
        private DateTime? createdDate;
        private DateTime? modifiedDate;
        private bool isActive;
        private bool isDynamicData;
        private bool isGroupBy;
        private OlapDataSourceTrackingType trackingType;

        /// <summary>
        /// Keyed by table ID; Copy adds each cloned table under its new ID, so for tables it
        /// creates the key and the table's ID are the same string.
        /// </summary>
        private Dictionary<string, OlapDataSourceTable> _tables = new Dictionary<string, OlapDataSourceTable>();
        private List<OlapDataSourceJoin> _joins = new List<OlapDataSourceJoin>();
        private string cubeID = string.Empty;
        private string storeProcedure = string.Empty;
        private string dateTrackingFieldName = string.Empty; 
        private string dateTrackingTableID = string.Empty; 
        private string description = string.Empty;
        private string dataSourceID = string.Empty;
        private string whereClause = string.Empty;
        private string createdBy = string.Empty;
        private string modifiedBy = string.Empty; 
        private List<OlapDataSourceField> fields = new List<OlapDataSourceField>();
        private List<OlapDataSourceTracking> trackings = new List<OlapDataSourceTracking>();
        private List<OlapDataSourceDateTrackingField> dateTrackingFields = new List<OlapDataSourceDateTrackingField>();
        private List<OlapDataSourceDateTrackingKey> dateTrackingKeys = new List<OlapDataSourceDateTrackingKey>();
        private List<OlapDataSourceScript> scripts = new List<OlapDataSourceScript>();

        public OlapDataSource()
        {
            Trackings = new List<OlapDataSourceTracking>();
        }

        /// <summary>
        /// Clones oldDataSource into newDataSource and returns a map from each old field ID to the
        /// new field ID made for it. It reads only its parameters, never the instance it is called
        /// on. A null or empty cubeID keeps the old cube ID. Every old field gets a map entry, even
        /// when the field itself is not copied.
        /// </summary>
        public Dictionary<string, string> Copy(OlapDataSource oldDataSource,
            string description,
            string dataSourceID, 
            bool isDynamic, 
            bool isActive,
            out OlapDataSource newDataSource, 
            string cubeID = "")
        {
            newDataSource = new OlapDataSource();
            var _tableDictionary = new Dictionary<string, string>();
            Dictionary<string, string> _fieldDictionary = new Dictionary<string, string>();

            // The data source and field IDs use the short GUID form, while tables, joins,
            // trackings and date-tracking rows use the 32-hex-digit GUID from format N.
            newDataSource.ID = Shared.Objects.GuidExtensions.GenerateShortGuid(Guid.NewGuid());
            // The creator is kept, but the creation time is reset to now and both modification
            // values are set to null.
            newDataSource.CreatedBy = oldDataSource.CreatedBy;
            newDataSource.CreatedDate = DateTime.Now;
            newDataSource.CubeID = string.IsNullOrEmpty(cubeID) ? oldDataSource.CubeID : cubeID;
            newDataSource.DataSourceID = dataSourceID;
            newDataSource.Description = description;
            newDataSource.ModifiedBy = null;
            newDataSource.ModifiedDate = null;
            newDataSource.Version = oldDataSource.Version;
            newDataSource.WhereClause = oldDataSource.WhereClause;
            newDataSource.IsActive = isActive;
            newDataSource.IsDynamicData = isDynamic;
            newDataSource.StoreProcedure = oldDataSource.StoreProcedure;
            // Copied as is; DateTrackingTableID is remapped to the new table ID once the table map
            // is built.
            newDataSource.DateTrackingFieldName = oldDataSource.DateTrackingFieldName;
            newDataSource.DateTrackingTableID = oldDataSource.DateTrackingTableID;
            newDataSource.TrackingType = oldDataSource.TrackingType;
            newDataSource.IsGroupBy = oldDataSource.IsGroupBy;

            //Add OlapDataSourceTables
            foreach (KeyValuePair<string, OlapDataSourceTable> dop_entry in oldDataSource.Tables)
            {
                // Builds the old-to-new table map. Every later step reads this map, so it must be
                // complete before any field, join or tracking is copied.
                string newTableFromDSID = Guid.NewGuid().ToString("N");
                _tableDictionary.Add(dop_entry.Key, newTableFromDSID);
                // The clone keeps the old table's name, alias, layout and flags, but takes the new
                // ID and the new data source as its parent.
                var newTable = new OlapDataSourceTable(dop_entry.Value, newTableFromDSID, newDataSource.ID);
                newDataSource.Tables.Add(newTable.ID, newTable);
            }

            string _newDateTrackingTableID;
            // The null check matters because TryGetValue throws on a null key. If the old
            // date-tracking table was not among the copied tables, the old ID copied above stays
            // in place.
            if (oldDataSource.DateTrackingTableID != null && _tableDictionary.TryGetValue(oldDataSource.DateTrackingTableID, out _newDateTrackingTableID))
            {
                newDataSource.DateTrackingTableID = _newDateTrackingTableID;
            }

            //Add OlapDataSourceFields
            foreach (OlapDataSourceField olapField in oldDataSource.Fields)
            {
                string newFieldID = Shared.Objects.GuidExtensions.GenerateShortGuid(Guid.NewGuid());
                // Recorded before the branch below, so skipped fields are mapped as well. A
                // repeated old field ID would make Add throw.
                _fieldDictionary.Add(olapField.ID, newFieldID);

                // A plain field is copied only when its table was copied, and its TableID is
                // rewritten. For example, a field on table a with map {a: x} gets TableID x. A
                // plain field whose table is missing is dropped. TableID must not be null here,
                // because ContainsKey throws on a null key.
                if (!olapField.IsCalculatedField && _tableDictionary.ContainsKey(olapField.TableID))
                {
                    newDataSource.Fields.Add(new OlapDataSourceField(olapField, newFieldID, newDataSource.ID, _tableDictionary));
                }
                else if (olapField.IsCalculatedField)
                {
                   // A calculated field is copied with a null table. Its name, description, both
                   // calculations, data type, precision, scale and element type are kept.
                   newDataSource.Fields.Add(new OlapDataSourceField(newFieldID, 
                        newDataSource.ID, 
                        null, 
                        olapField.Name, 
                        olapField.Description,
                        olapField.SqlCalculation,
                        olapField.JSCalculation,
                        olapField.DataType, 
                        olapField.DataPrecision, 
                        olapField.DataScale, 
                        olapField.Type, 
                        olapField.IsCalculatedField));
                }
            }

            foreach (OlapDataSourceJoin olapJoin in oldDataSource.Joins)
            {
                // A new ID is drawn for every join, including joins that the checks below then
                // skip.
                string joinID = Guid.NewGuid().ToString("N");
                if (olapJoin is OlapDataSourceTableJoin)
                {
                    OlapDataSourceTableJoin oldTableJoin = (OlapDataSourceTableJoin)olapJoin;
                    // A table join is cloned only when both its source and target tables are in
                    // the map.
                    if (_tableDictionary.ContainsKey(oldTableJoin.ToTableID) && _tableDictionary.ContainsKey(oldTableJoin.FromTableID))
                    {
                        newDataSource.Joins.Add(new OlapDataSourceTableJoin((OlapDataSourceTableJoin)olapJoin, joinID, newDataSource.ID, _tableDictionary));
                    }
                }
                else if (olapJoin is OlapDataSourceSpecificJoin && _tableDictionary.ContainsKey(olapJoin.ToTableID))
                {
                    // A specific join needs only its target table mapped. Any join that is neither
                    // of these two kinds is not copied.
                    newDataSource.Joins.Add(new OlapDataSourceSpecificJoin((OlapDataSourceSpecificJoin)olapJoin, joinID, newDataSource.ID, _tableDictionary));
                }
            }

            foreach (OlapDataSourceTracking olapTrack in oldDataSource.Trackings)
            {
                string trackingID = Guid.NewGuid().ToString("N");
                // Each old tracking produces one entry in the clone, built by the tracking copy
                // constructor from the table map.
                newDataSource.Trackings.Add(new OlapDataSourceTracking(olapTrack, trackingID, newDataSource.ID, _tableDictionary));
            }
            
            // Date-tracking fields and keys are cloned only for DATE tracking; for any other
            // tracking type these lists stay empty in the clone.
            if(oldDataSource.TrackingType == OlapDataSourceTrackingType.DATE)
            {
                foreach(var olapDateField in oldDataSource.DateTrackingFields)
                {
                    newDataSource.DateTrackingFields.Add(new OlapDataSourceDateTrackingField()
                    {
                        ID = Guid.NewGuid().ToString("N"),
                        DataSourceID = newDataSource.ID,
                        DataType = olapDateField.DataType,
                        DateCalculation = olapDateField.DateCalculation
                    });
                }

                foreach(var olapKeyField in oldDataSource.DateTrackingKeys)
                {
                    string _newTableID;
                    // If the key's table is not mapped, TryGetValue sets _newTableID to null, so
                    // the copied key has no table. A null TableID would make TryGetValue throw.
                    _tableDictionary.TryGetValue(olapKeyField.TableID, out _newTableID);

                    newDataSource.DateTrackingKeys.Add(new OlapDataSourceDateTrackingKey()
                    {
                        ID = Guid.NewGuid().ToString("N"),
                        DataSourceID = newDataSource.ID,
                        DataPrecision = olapKeyField.DataPrecision,
                        DataScale = olapKeyField.DataScale,
                        DataType = olapKeyField.DataType,
                        FieldName = olapKeyField.FieldName,
                        TableID = _newTableID
                    });
                }
            }

            foreach(OlapDataSourceScript olapScript in oldDataSource.Scripts)
            {
                // Scripts keep their ScriptID and order and take the new parent ID; no new ID is
                // generated for them.
                newDataSource.Scripts.Add(new OlapDataSourceScript(olapScript.ScriptID, newDataSource.ID, olapScript.ScriptOrder));
            }

            // Callers get only the field ID map; the new data source comes back through the out
            // parameter.
            return _fieldDictionary;
        }

        /// <summary>
        /// Stored in the base entity Id, after the value has been passed to
        /// Asserter.AssertArgumentNotNull.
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
        public string CubeID
        {
            get
            {
                return cubeID;
            }
            set
            {
                cubeID = value;
            }
        }

        public string StoreProcedure
        {
            get
            {
                return storeProcedure;
            }
            set
            {
                storeProcedure = value;
            }
        }

        public string DateTrackingFieldName
        {
            get
            {
                return dateTrackingFieldName;
            }
            set
            {
                dateTrackingFieldName = value;
            }
        }

        public string DateTrackingTableID
        {
            get
            {
                return dateTrackingTableID;
            }
            set
            {
                dateTrackingTableID = value;
            }
        }

        public string Description
        {
            get
            {
                return description;
            }
            set
            {
                description = value;
            }
        }

        public string DataSourceID
        {
            get
            {
                return dataSourceID;
            }
            set
            {
                dataSourceID = value;
            }
        }

        public int Version
        {
            get
            {
                return version;
            }
            set
            {
                version = value;
            }
        }

        public string WhereClause
        {
            get
            {
                return whereClause;
            }
            set
            {
                whereClause = value;
            }
        }

        public DateTime? CreatedDate
        {
            get
            {
                return createdDate;
            }
            set
            {
                createdDate = value;
            }
        }

        public DateTime? ModifiedDate
        {
            get
            {
                return modifiedDate;
            }
            set
            {
                modifiedDate = value;
            }
        }

        public string CreatedBy
        {
            get
            {
                return createdBy;
            }
            set
            {
                createdBy = value;
            }
        }
        public string ModifiedBy
        {
            get
            {
                return modifiedBy;
            }
            set
            {
                modifiedBy = value;
            }
        }
        public bool IsActive
        {
            get
            {
                return isActive;
            }
            set
            {
                isActive = value;
            }
        }

        public bool IsDynamicData
        {
            get
            {
                return isDynamicData;
            }
            set
            {
                isDynamicData = value;
            }
        }

        public bool IsGroupBy
        {
            get
            {
                return isGroupBy;
            }
            set
            {
                isGroupBy = value;
            }
        }

        public OlapDataSourceTrackingType TrackingType
        {
            get
            {
                return trackingType;
            }
            set
            {
                trackingType = value;
            }
        } 

        /// <summary>
        /// Unlike the list setters further down, the Tables and Joins setters send the value
        /// through the asserter before storing it.
        /// </summary>
        [ChildRecords]
        public Dictionary<string, OlapDataSourceTable> Tables
        {
            get
            {
                return _tables;
            }
            set
            {
                Asserter.AssertArgumentNotNull(value, "Tables can not be null."); 
                _tables = value;
            }
        }

        [ChildRecords]
        public List<OlapDataSourceJoin> Joins
        {
            get
            {
                return _joins;
            }
            set
            {
                Asserter.AssertArgumentNotNull(value, "Joins can not be null.");
                _joins = value;
            }
        }

        [ChildRecords]
        public List<OlapDataSourceField> Fields
        {
            get
            {
                return fields;
            }
            set
            {
                fields = value;
            }
        }

        [ChildRecords]
        public List<OlapDataSourceTracking> Trackings
        {
            get
            {
                return trackings;
            }
            set
            {
                trackings = value;
            }
        }

        [ChildRecords]
        public List<OlapDataSourceDateTrackingField> DateTrackingFields
        {
            get
            {
                return dateTrackingFields;
            }
            set
            {
                dateTrackingFields = value;
            }
        }

        [ChildRecords]
        public List<OlapDataSourceDateTrackingKey> DateTrackingKeys
        {
            get
            {
                return dateTrackingKeys;
            }
            set
            {
                dateTrackingKeys = value;
            }
        }

        [ChildRecords]
        public List<OlapDataSourceScript> Scripts
        {
            get
            {
                return scripts;
            }
            set
            {
                scripts = value;
            }
        }

        /// <summary>
        /// True only when data is dynamic, the tracking type is TRIGGER and at least one tracking
        /// exists; a null Trackings list gives false.
        /// </summary>
        public bool HasTriggerTracking
        {
            get
            {
                return (IsDynamicData
                    && TrackingType == OlapDataSourceTrackingType.TRIGGER
                    && Trackings != null
                    && Trackings.Count > 0);
            }
        }

        /// <summary>
        /// Needs dynamic data, DATE tracking, and at least one date-tracking field and at least one
        /// key. For example, two fields and zero keys give false.
        /// </summary>
        public bool HasDateTracking
        {
            get
            {
                return (IsDynamicData
                    && TrackingType == OlapDataSourceTrackingType.DATE
                    && DateTrackingFields != null
                    && DateTrackingKeys != null
                    && DateTrackingFields.Count > 0
                    && DateTrackingKeys.Count > 0);
            }
        }
    }
}
