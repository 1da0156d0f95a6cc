/*
 * Maps one field row with FKey as its key, PKey, Name, the Tabl and Fild strings, several short
 * string settings and an integer GroupLevel.
 */
using System.ComponentModel.DataAnnotations;
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class FieldViewEntity : IFieldView
    {
        /// <summary>
        /// The Key attribute marks FKey as the primary key for code that reads data annotations.
        /// </summary>
        [Key]
        public int FKey { get; set; }

        public int PKey { get; set; }

        public string Name { get; set; }

        public string Tabl { get; set; }

        public string Fild { get; set; }

        public string Ordr { get; set; }

        public string Ordg { get; set; }

        public string Wdth { get; set; }

        public string Sort { get; set; }

        public string Visi { get; set; }

        public string Visg { get; set; }

        public string Gtyp { get; set; }

        public string Related { get; set; }

        public int GroupLevel { get; set; }
    }
}
