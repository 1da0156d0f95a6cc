/*
 * Pairs a resource type with a resource, as built by CentralPointEntity.ResourcePathsFilesKV.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class KeyValueCentralPointResourceEntity : KeyValueEntity<CentralPointResourceType, ICentralPointResource>, IKeyValueCentralPointResource{}
}
