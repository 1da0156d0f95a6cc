/*
 * Read-only pair of a CentralPointResourceType key and its ICentralPointResource value.
 */
namespace BICoreModels.Interfaces
{
    using BICoreModels.Enums;
    public interface IKeyValueCentralPointResource
    {
        CentralPointResourceType Key { get; }

        ICentralPointResource Value { get; }
    }
}
