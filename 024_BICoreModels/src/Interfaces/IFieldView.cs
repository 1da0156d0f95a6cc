namespace BICoreModels.Interfaces
{
    using System.ComponentModel.DataAnnotations;

    /// <summary>
    /// Flat field layout row; member names are abbreviated column names and must match the stored
    /// data.
    /// </summary>
    public interface IFieldView
    {
        /// <summary>
        /// FKey is the entity key for this row.
        /// </summary>
        [Key]
        public int FKey { get; set; }

        public string Fild { get; set; }

        public string Gtyp { get; set; }

        public string Name { get; set; }

        public string Ordg { get; set; }

        public string Ordr { get; set; }

        public string Related { get; set; }

        public string Sort { get; set; }

        public string Tabl { get; set; }

        public string Visg { get; set; }

        public string Visi { get; set; }

        public string Wdth { get; set; }

        // This identifies the field of group level 3 that
        // is a child of a group level 2 field, child of
        // a group level 1 field, child of a group level 0 field
        public int GroupLevel { get; set; }
    }
}
