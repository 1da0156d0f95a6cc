/*
 * Represents one field of a data source. A field is either a column on one of the source's tables
 * or a calculated field that carries SQL and JavaScript expressions. There are constructors for
 * building a field with an explicit ID, building one without an ID, and cloning an existing field
 * with a new ID, a new parent and a table ID looked up in an old-to-new table map. All properties
 * simply wrap backing fields, except ID, which goes through the asserter into the base entity.
 */
using System;
using System.Collections.Generic;
using BICoreModels.DomainModel;
using Insight.Database;
using BICoreModels;

namespace ORMModels.DomainModels
{
    public class OlapDataSourceField : Entity<string>, IAggregateRoot
    {
        /// <summary>
        /// String values start as empty strings and precision and scale start as null, so a field
        /// built with the parameterless constructor has no null strings until one is assigned.
        /// </summary>
        private string _dataSourceID = string.Empty;
        private string _tableID = string.Empty;
        private string _name = string.Empty;
        private string _description = string.Empty;
        private string _sqlCalculation = string.Empty; 
        private string _jsCalculation = string.Empty;
        private string _dataType = string.Empty;
        private int? _dataPrecision = null;
        private int? _dataScale = null;
        /// <summary>
        /// Dimensions unless a constructor or caller sets another type.
        /// </summary>
        private OlapElementType _type = OlapElementType.Dimensions;
        private bool _isCalculatedField;

        public OlapDataSourceField() { }

        /// <summary>
        /// Full constructor. Copy uses it for calculated fields and passes null as tableID, since
        /// those fields are not tied to a table.
        /// </summary>
        public OlapDataSourceField(string id,
            string dataSourceID,
            string tableID,
            string name,
            string description, 
            string sqlCalculation,
            string jsCalculation,
            string dataType,
            int? dataPrecision,
            int? dataScale,
            OlapElementType type,
            bool isCalculatedField)
        {
            this.ID = id;
            this.DataSourceID = dataSourceID;
            this.TableID = tableID;
            this.Name = name;
            this.Description = description;
            this.SqlCalculation = sqlCalculation;
            this.JSCalculation = jsCalculation;
            this.DataType = dataType;
            this.DataPrecision = dataPrecision;
            this.DataScale = dataScale;
            this.Type = type;
            this.IsCalculatedField = isCalculatedField;
        }

        /// <summary>
        /// Same as the full constructor, but it never assigns ID, so the ID setter and its not-null
        /// check are not run here.
        /// </summary>
        public OlapDataSourceField(string dataSourceID,
            string tableID,
            string name,
            string description,
            string sqlCalculation,
            string jsCalculation,
            string dataType,
            int? dataPrecision,
            int? dataScale,
            OlapElementType type,
            bool isCalculatedField)
        {
            this.DataSourceID = dataSourceID;
            this.TableID = tableID;
            this.Name = name;
            this.Description = description;
            this.SqlCalculation = sqlCalculation;
            this.JSCalculation = jsCalculation;
            this.DataType = dataType;
            this.DataPrecision = dataPrecision;
            this.DataScale = dataScale;
            this.Type = type;
            this.IsCalculatedField = isCalculatedField;
        }

        /// <summary>
        /// Clone constructor. It copies every value from oldField, takes the given ID and parent,
        /// and maps TableID through _tableDictionary; for example, old TableID a with map {a: b}
        /// gives b. The indexer throws KeyNotFoundException for an unmapped table, so Copy checks
        /// ContainsKey before calling this constructor.
        /// </summary>
        public OlapDataSourceField(OlapDataSourceField oldField, string id, string dataSourceID,
            Dictionary<string, string> _tableDictionary)
        {
            this.ID = id;
            this.DataSourceID = dataSourceID;
            this.DataPrecision = oldField.DataPrecision;
            this.DataScale = oldField.DataScale;
            this.DataType = oldField.DataType;
            this.Description = oldField.Description;
            this.IsCalculatedField = oldField.IsCalculatedField;
            this.JSCalculation = oldField.JSCalculation;
            this.Name = oldField.Name;
            this.SqlCalculation = oldField.SqlCalculation;
            this.TableID = _tableDictionary[oldField.TableID];
            this.Type = oldField.Type;
        }

        /// <summary>
        /// Stored in the base entity Id, after the asserter has been called on the value.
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
        /// Carries the parent-record attribute and holds the owning data source's ID.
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

        /// <summary>
        /// Null for calculated fields that OlapDataSource.Copy has cloned.
        /// </summary>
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

        public string Name
        {
            get
            {
                return _name;
            }
            set
            {
                _name = value;
            }
        }

        public string Description
        {
            get
            {
                return _description;
            }
            set
            {
                _description = value;
            }
        }

        public string SqlCalculation
        {
            get
            {
                return _sqlCalculation;
            }
            set
            {
                _sqlCalculation = value;
            }
        }

        public string JSCalculation
        {
            get
            {
                return _jsCalculation;
            }
            set
            {
                _jsCalculation = value;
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

        public OlapElementType Type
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
        /// Decides which branch Copy takes: calculated fields are cloned without a table, while
        /// other fields are cloned only when their table is mapped.
        /// </summary>
        public bool IsCalculatedField
        {
            get
            {
                return _isCalculatedField;
            }
            set
            {
                _isCalculatedField = value;
            }
        }

    }
}
