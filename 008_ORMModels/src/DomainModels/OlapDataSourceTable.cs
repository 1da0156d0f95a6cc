/*
 * Represents one table placed in a data source. It holds the table's name, alias, a fact-table
 * flag, a columns-shown flag, and a box given by height, left, top and width. It offers
 * constructors with and without an explicit ID, plus a clone constructor that keeps every value
 * except the ID and the parent. Two read-only properties build name strings from Name and Alias.
 */
using BICoreModels.DomainModel;
using Insight.Database;
using BICoreModels;

namespace ORMModels.DomainModels
{
    public class OlapDataSourceTable : Entity<string>, IAggregateRoot
    {
        private string _dataSourceID = string.Empty;
        private string _name = string.Empty;
        private string _alias = string.Empty;
        /// <summary>
        /// Columns are shown by default, and both value constructors also default isColumnsShown to
        /// true.
        /// </summary>
        private bool _isColumnsShown = true;

        /// <summary>
        /// Position and size are plain integers with no range check; they start at 0.
        /// </summary>
        private int _height;
        private int _left;
        private int _top;
        private int _width;
        
        private bool _isFactTable;
         
        public OlapDataSourceTable() { }
        
        /// <summary>
        /// Full constructor; the last two flags are optional and default to not a fact table and
        /// columns shown.
        /// </summary>
        public OlapDataSourceTable(string id,
            string dataSourceID,
            string name,
            string alias,
            int height,
            int left,
            int top,
            int width,
            bool isFactTable = false,
            bool isColumnsShown = true)
        {
            this.ID = id;
            this.DataSourceID = dataSourceID;
            this.Name = name;
            this.Alias = alias;
            this.Height = height;
            this.Left = left;
            this.Top = top;
            this.Width = width;
            this.IsFactTable = isFactTable;
            this.IsColumnsShown = isColumnsShown;
        }

        /// <summary>
        /// Never assigns ID, so the ID setter and its not-null check are not run here.
        /// </summary>
        public OlapDataSourceTable(string dataSourceID,
            string name,
            string alias,
            int height,
            int left,
            int top,
            int width,
            bool isFactTable = false,
            bool isColumnsShown = true)
        {
            this.DataSourceID = dataSourceID;
            this.Name = name;
            this.Alias = alias;
            this.Height = height;
            this.Left = left;
            this.Top = top;
            this.Width = width;
            this.IsFactTable = isFactTable;
            this.IsColumnsShown = isColumnsShown;
        }

        /// <summary>
        /// OlapDataSource.Copy calls this with a new 32-hex-digit ID and the new data source ID;
        /// every layout and flag value comes from oldTable.
        /// </summary>
        public OlapDataSourceTable(OlapDataSourceTable oldTable, string id, string dataSourceID)
        {
            this.ID = id;
            this.Alias = oldTable.Alias;
            this.DataSourceID = dataSourceID;
            this.Height = oldTable.Height;
            this.IsColumnsShown = oldTable.IsColumnsShown;
            this.IsFactTable = oldTable.IsFactTable;
            this.Left = oldTable.Left;
            this.Name = oldTable.Name;
            this.Top = oldTable.Top;
            this.Width = oldTable.Width;
        }

        /// <summary>
        /// The setter runs the asserter before writing the base Id. Copy also uses this ID as the
        /// table's key in the Tables dictionary.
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

        public string Alias
        {
            get
            {
                return _alias;
            }
            set
            {
                _alias = value;
            }
        }

        public int Height
        {
            get
            {
                return _height;
            }
            set
            {
                _height = value;
            }
        }

        public int Left
        {
            get
            {
                return _left;
            }
            set
            {
                _left = value;
            }
        }

        public int Top
        {
            get
            {
                return _top;
            }
            set
            {
                _top = value;
            }
        }

        public int Width
        {
            get
            {
                return _width;
            }
            set
            {
                _width = value;
            }
        }

        public bool IsFactTable
        {
            get
            {
                return _isFactTable;
            }
            set
            {
                _isFactTable = value;
            }
        }

        /// <summary>
        /// Joins name and alias with an underscore; for example, Name Sales and Alias s give
        /// Sales_s. A null alias just leaves the text after the underscore empty, as in Sales_.
        /// </summary>
        public string TableNameWithAlias
        {
            get
            {
                return this.Name + "_" + this.Alias;
            }
        }

        /// <summary>
        /// Puts the plain name, a space, then TableNameWithAlias; for example, Sales and s give
        /// Sales Sales_s.
        /// </summary>
        public string TableNameAndTableAlias
        {
            get
            {
                return this.Name + " " + this.TableNameWithAlias;
            }
        }

        public bool IsColumnsShown
        {
            get
            {
                return _isColumnsShown;
            }
            set
            {
                _isColumnsShown = value;
            }
        }
    }
}
