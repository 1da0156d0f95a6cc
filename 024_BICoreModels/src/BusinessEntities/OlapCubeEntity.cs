/*
 * Holds one cube definition row: its id and description, key list, source table id and field name,
 * an integer Active flag and several string settings kept as given.
 */
namespace BICoreModels.BusinessEntities
{
    public class OlapCubeEntity
    {
        public OlapCubeEntity()
        {
        }

        public string CubeId { get; set; }

        public string Description { get; set; }

        public string Keys { get; set; }

        public string TableId { get; set; }

        public string FieldName { get; set; }

        public string PRET { get; set; }

        public int Active { get; set; }

        public string Modflg { get; set; }

        public string Modfl2 { get; set; }

        public string Modfl3 { get; set; }
    }
}
