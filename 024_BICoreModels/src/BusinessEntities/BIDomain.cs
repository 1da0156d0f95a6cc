/*
 * Holds server, domain, account and group settings for one domain as an aggregate root. Every
 * string member starts as an empty string and GroupList as an empty list, so none start null; the
 * flags and count start at false and zero.
 */
using BICoreModels.DomainModel;
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities;

public class BIDomain:IAggregateRoot
{
    public string Id { get; set; } = string.Empty;
    public string ServerName { get; set; } = string.Empty;
    public string DomainName {  get; set; } = string.Empty;
    public string NetbiosName {  get; set; } = string.Empty;

    public string UserName {  get; set; } =string.Empty;
    public List<string> GroupList { get; set; } = [];
    public string Password { get; set; }=string.Empty; 
    public BIDomain()
    {

    }
    public bool NeedAuthentication { get; set; }
    public int CurrentUsersCount { get; set; }
    public bool UseSSL { get; set; }
}
