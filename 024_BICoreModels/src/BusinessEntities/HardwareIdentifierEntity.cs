/*
 * Wraps a hardware identifier string, set through the constructor.
 */
namespace BICoreModels.BusinessEntities
{
    public class HardwareIdentifierEntity
    {
        public HardwareIdentifierEntity(string id)
        {
            HardwareId = id;
        }
        public string HardwareId { get; set; }
    }
}
