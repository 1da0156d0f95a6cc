/*
 * A disposable lookup of resources by one id, by many ids, or all at once.
 */
using System;

namespace BICoreModels.Interfaces
{
    public interface IViewToResourceMapper<ResourceType, IdType> : IDisposable
    {
        ResourceType GetBy(IdType id);
        ResourceType[] GetByMany(IdType[] ids);
        ResourceType[] GetAll();
    }
}
