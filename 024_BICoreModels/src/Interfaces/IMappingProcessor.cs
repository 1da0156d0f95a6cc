/*
 * Two-way mapping between FromType and ToType, one Map overload per direction.
 */
namespace BICoreModels.Interfaces
{
    public interface IMappingProcessor<FromType, ToType>
    {
        ToType Map(FromType fromType);
        FromType Map(ToType toType);
    }
}
