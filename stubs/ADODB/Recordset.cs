// Stand-in for ADO's Recordset (the ADODB COM library, not to be had here): a disconnected,
// client-side recordset whose rows are held in memory. Only the members the add-in uses, and the
// cursor moves a reader of the recordset needs.
using System.Collections.Generic;
using System.Linq;

namespace ADODB
{
    public enum CursorLocationEnum { adUseServer = 2, adUseClient = 3 }

    public enum CursorTypeEnum { adOpenUnspecified = -1, adOpenStatic = 3 }

    public enum LockTypeEnum { adLockUnspecified = -1, adLockOptimistic = 3 }

    public enum FieldAttributeEnum { adFldUnspecified = -1, adFldIsNullable = 32 }

    public enum DataTypeEnum
    {
        adSmallInt = 2, adInteger = 3, adSingle = 4, adDouble = 5, adCurrency = 6, adDate = 7, adBoolean = 11,
        adVariant = 12, adTinyInt = 16, adUnsignedTinyInt = 17, adUnsignedSmallInt = 18, adUnsignedInt = 19,
        adBigInt = 20, adUnsignedBigInt = 21, adChar = 129, adDBTime = 134, adVarChar = 200
    }

    public class Recordset
    {
        internal readonly List<object[]> Rows = new List<object[]>();
        internal int Position = -1;

        public Recordset()
        {
            Fields = new Fields(this);
        }

        public CursorLocationEnum CursorLocation { get; set; } = CursorLocationEnum.adUseServer;
        public Fields Fields { get; }
        public int RecordCount => Rows.Count;
        public bool EOF => Rows.Count == 0 || Position >= Rows.Count;
        public bool BOF => Rows.Count == 0 || Position < 0;

        /// <summary>
        /// Every argument is ignored in this stub and no rows are fetched; ADO's Open uses Source
        /// and ActiveConnection to fill the recordset.
        /// </summary>
        public void Open(object Source = null, object ActiveConnection = null, CursorTypeEnum CursorType = CursorTypeEnum.adOpenUnspecified, LockTypeEnum LockType = LockTypeEnum.adLockUnspecified, int Options = -1)
        {
            Fields.IsOpen = true;
        }

        public void AddNew()
        {
            Rows.Add(new object[Fields.Count]);
            Position = Rows.Count - 1;
        }

        /// <summary>
        /// Position becomes 0 even when there are no rows, where ADO raises an error on an empty
        /// recordset.
        /// </summary>
        public void MoveFirst() => Position = 0;

        /// <summary>
        /// The position keeps growing past the end here; ADO raises an error when MoveNext is
        /// called while EOF is already true.
        /// </summary>
        public void MoveNext() => Position++;
    }

    public class Fields
    {
        private readonly Recordset _recordset;
        private readonly List<Field> _fields = new List<Field>();

        internal Fields(Recordset recordset)
        {
            _recordset = recordset;
        }

        internal bool IsOpen { get; set; }
        public int Count => _fields.Count;

        public Field this[object index] => index is string name
            ? _fields.First(f => string.Equals(f.Name, name, System.StringComparison.OrdinalIgnoreCase))
            : _fields[System.Convert.ToInt32(index)];

        public void Append(string Name, DataTypeEnum Type, int DefinedSize = 0, FieldAttributeEnum Attrib = FieldAttributeEnum.adFldUnspecified, object FieldValue = null)
        {
            if (IsOpen)
            {
                throw new System.InvalidOperationException("Fields cannot be appended to an open recordset.");
            }

            _fields.Add(new Field(_recordset, _fields.Count) { Name = Name, Type = Type, DefinedSize = DefinedSize, Attributes = Attrib });
        }
    }

    public class Field
    {
        private readonly Recordset _recordset;
        private readonly int _ordinal;

        internal Field(Recordset recordset, int ordinal)
        {
            _recordset = recordset;
            _ordinal = ordinal;
        }

        public string Name { get; internal set; }
        public DataTypeEnum Type { get; internal set; }
        public int DefinedSize { get; internal set; }
        public FieldAttributeEnum Attributes { get; set; }
        public byte Precision { get; set; }
        public byte NumericScale { get; set; }

        public object Value
        {
            get => _recordset.Rows[_recordset.Position][_ordinal];
            set => _recordset.Rows[_recordset.Position][_ordinal] = value;
        }
    }
}
