/*
 * Generic contract exposing a read-only Id whose type each implementer chooses.
 */
namespace BICoreModels.DomainModel
{
    public interface IIdentity<IdType>
    {
        IdType Id { get; }
    }
}
