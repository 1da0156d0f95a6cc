/*
 * Maps resources to add, update and delete operations; adds and updates return IDs of type IdType,
 * batch forms take arrays, only Add has an async form, and the mapper is disposable.
 */
namespace BICoreModels.Interfaces
{
    using System;
    using System.Threading;
    using System.Threading.Tasks;

    public interface IResourceToCommandMapper<ResourceType, IdType> : IDisposable
    {
        IdType Add(ResourceType resource);

        Task<IdType> AddAsync(ResourceType resource, CancellationToken cancellationToken = default);

        IdType[] AddMany(ResourceType[] resources);

        IdType Update(ResourceType resource);

        IdType[] UpdateMany(ResourceType[] resources);

        void Delete(ResourceType resource);

        void DeleteMany(ResourceType[] resources);
    }
}
