/*
 * Maps one row of a field-description table onto properties. Each row is keyed by server,
 * database, schema, table, field and language, and each property is bound to the column named in
 * its Insight.Database Column attribute.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

using Insight.Database;

namespace ORMModels.BusinessEntities
{
    public class DatabaseFieldDictionnaryEntity : EntityBase, IDatabaseFieldDictionnary
    {
        
        [Column("SRVR44")]
        public string Server { get; set; }
        
        [Column("DBAS44")]
        public string Database { get; set; }
        
        [Column("SCHM44")]
        public string Schema { get; set; }
        
        [Column("TBLN44")]
        public string Table { get; set; }
        
        [Column("FLDN44")]
        public string Field { get; set; }
        
        [Column("LANG44")]
        public string Lang { get; set; }
        
        [Column("DESC44")]
        public string FieldDescription { get; set; }
        
    }
}
