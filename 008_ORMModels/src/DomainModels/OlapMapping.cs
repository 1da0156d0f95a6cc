/*
 * Base of OlapDimensionMapping and OlapMeasureMapping, holding the cube, data source and field
 * ids, which default to empty strings. Writes to ID go through Asserter.AssertArgumentNotNull.
 */
using BICoreModels;
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public abstract class OlapMapping : Entity<string>, IAggregateRoot
    {
        public string ID { get => Id;
            set
            {
                Asserter.AssertArgumentNotNull(value, "ID can not be null.");
                Id = value;
            }
        }
        public string CubeID { get; set; } = string.Empty;
        public string DataSourceID { get; set; } = string.Empty;
        public string FieldID { get; set; } = string.Empty;
        public OlapMapping() { }
    }
}
