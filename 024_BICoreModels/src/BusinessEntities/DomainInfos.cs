/*
 * Pairs an Id with a domain's JSON text as an aggregate root; Id defaults to empty, DomainJson to
 * null.
 */
using BICoreModels.DomainModel;

namespace BICoreModels.BusinessEntities;

public class DomainInfos: IAggregateRoot
{
    public string Id { get; set; }= string.Empty;
    public DomainInfos()
    {

    }
    public DomainInfos(string id, string domainJson)
    {
        this.Id = id;
        this.DomainJson = domainJson;
    }
    public string DomainJson { get; set; } 
}
