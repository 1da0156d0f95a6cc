/*
 * Wraps System.DirectoryServices and its AccountManagement and ActiveDirectory namespaces to
 * validate domains, convert between domain name forms, search and check user accounts, and test
 * credentials. Most operations come in two forms: one that uses the current process identity and a
 * domain name, and one that binds to a named server with explicit credentials and optional SSL.
 * DomainLdapFormatting turns a dotted domain name into a DC= distinguished name, which the
 * credentialed overloads and the group searches use as their search container; the ambient
 * overloads first resolve the domain through GetDomain. User searches pass their results through
 * FillUser into ActiveDirectoryUserValues and then remove repeats by UserName. Failure is mostly
 * reported as false, null or an empty string, but several paths let exceptions reach the caller.
 */
using System;
using System.Collections.Generic;
using System.DirectoryServices;
using System.DirectoryServices.ActiveDirectory;
using System.DirectoryServices.AccountManagement;
using System.Linq;
using Shared.Objects;

namespace BICoreModels;

/// <summary>
/// Holds no fields, so calls share no state and can be made in any order; each method builds its
/// own directory connections from its arguments.
/// </summary>
public static class ActiveDirectoryHelpers
{

    /// <summary>
    /// Checks a domain through a specific server with explicit credentials. With SSL it only binds
    /// to the server over LDAPS and returns true once the bind succeeds, without comparing
    /// domainName; without SSL it asks the server for its domain and returns true only when that
    /// name equals domainName under plain string equality. Any exception, such as rejected
    /// credentials or an unreachable server, yields false.
    /// </summary>
    public static bool IsValidDomain(string domainName, string serverName, string userName, string password, bool useSSL)
    {
        try
        {
            if (useSSL)
            {
                using var domainConnection = new DirectoryEntry("LDAP://" + serverName, userName, password, AuthenticationTypes.SecureSocketsLayer);
                // DirectoryEntry connects lazily; reading NativeObject forces the bind, so a
                // failure throws here and lands in the catch.
                _ = domainConnection.NativeObject;
                return true;
            }
            else
            {
                var domain = Domain.GetDomain(new DirectoryContext(DirectoryContextType.DirectoryServer, serverName, userName, password));
                return domain.Name == domainName;
            }
        }
        catch
        {
            return false; // This will catch the exception and return 'false'.
        }

    }

    /// <summary>
    /// Resolves the name as a domain context using the current process identity. Domain.GetDomain
    /// throws when the domain cannot be found or contacted, so in practice false comes from the
    /// catch rather than from the null comparison.
    /// </summary>
    public static bool IsValidDomain(string domainName)
    {
        try
        {
            var context = new DirectoryContext(DirectoryContextType.Domain, domainName);
            return Domain.GetDomain(context) != null;
        }
        catch
        {
            return false; // This will catch the exception and return 'false'.
        }
    }

    /// <summary>
    /// Resolves a domain given by its NetBIOS name and returns the name the directory reports for
    /// it. Domain derives from ActiveDirectoryPartition, so the cast keeps the value; null comes
    /// back only when the lookup throws.
    /// </summary>
    public static string? GetDomainName(string netBiosName)
    {
        try
        {
            var domain = Domain.GetDomain(new DirectoryContext(DirectoryContextType.Domain, netBiosName));
            return (domain as ActiveDirectoryPartition)?.Name;
        }
        catch
        {
            return null;
        }
    }

    /// <summary>
    /// Lists users of a domain reached with the current identity, returning null when GetDomain
    /// reports the domain as not found. A null or empty searchPattern returns every user principal;
    /// otherwise two prefix searches run, one on SamAccountName and one on DisplayName, each
    /// limited to enabled accounts, and their results are merged.
    /// </summary>
    public static List<ActiveDirectoryUserValues> GetActiveDirectoryUsers(string domainName, string searchPattern)
    {
        List<ActiveDirectoryUserValues> retVal = new List<ActiveDirectoryUserValues>();

        var domain = GetDomain(domainName);
        if (domain is null)
        {
            return null;
        }
        using var domainContext = new PrincipalContext(ContextType.Domain, domainName);
        // A blank UserPrincipal used as the filter matches all user objects; it sets no Enabled
        // value, so the unfiltered listing also includes disabled accounts.
        using var searcher = new PrincipalSearcher(new UserPrincipal(domainContext));
        if(string.IsNullOrEmpty(searchPattern))
        {
            var found = searcher.FindAll();
            FillUser(retVal, found);
            return retVal.GroupBy(u => u.UserName).Select(g => g.First()).ToList();
        }
        else
        {
            var searchProperties = new List<UserPrincipal>
            {
                new UserPrincipal(domainContext)
                {
                    // Appending * makes a prefix match: pattern "jo" becomes "jo*" and matches
                    // "john" and "joanna". The pattern is not escaped, so any * already in it also
                    // acts as a wildcard.
                    SamAccountName = searchPattern + "*",
                    Enabled = true
                },
                new UserPrincipal(domainContext)
                {
                    DisplayName = searchPattern + "*",
                    Enabled = true
                }
            };
            // One searcher is reused by swapping QueryFilter before each FindAll. Results
            // accumulate in retVal in order: account-name matches first, then display-name
            // matches.
            foreach (var search in searchProperties)
            {
                searcher.QueryFilter = search;
                var found = searcher.FindAll();
                FillUser(retVal, found);
            }
            // A user whose account name and display name both start with the pattern appears in
            // both result sets. Grouping by UserName and keeping First removes the repeat and
            // keeps the entry from the account-name search. Example: pattern "an" with account
            // "anna" shown as "Anna Berg" yields one entry, not two.
            return retVal.GroupBy(u => u.UserName).Select(g => g.First()).ToList();
        }
    }

    /// <summary>
    /// Maps each found principal to ActiveDirectoryUserValues and appends it to the caller's list,
    /// without clearing or de-duplicating. The foreach casts every result to UserPrincipal, which
    /// holds here because every caller filters with a UserPrincipal. Description falls back to
    /// SamAccountName when the account has no display name.
    /// </summary>
    private static void FillUser(List<ActiveDirectoryUserValues> users, PrincipalSearchResult<Principal> resultSet)
    {
        foreach (UserPrincipal user in resultSet)
        {
            users.Add(new ActiveDirectoryUserValues()
            {
                Description = user.DisplayName ?? user.SamAccountName,
                Email = user.EmailAddress,
                UserName = user.SamAccountName
            });
        }
    }

    /// <summary>
    /// Runs the same search as the ambient overload, but binds to serverName with explicit
    /// credentials and uses the domain's DC= form as the container, so the search is rooted at the
    /// domain head. Returns null when domainName is null or empty, because no container can be
    /// built. No domain lookup happens first, so connection or credential errors surface from the
    /// searches as exceptions.
    /// </summary>
    public static List<ActiveDirectoryUserValues> GetActiveDirectoryUsers(string domainName, string serverName, string userName, string passwd, string searchPattern, bool useSSL)
    {
        List<ActiveDirectoryUserValues> retVal = new List<ActiveDirectoryUserValues>();

        var domainFormat = DomainLdapFormatting(domainName);
        if (string.IsNullOrEmpty(domainFormat))
        {
            return null;
        }

        if (useSSL)
        {
            // In the SSL branch the context is opened with Negotiate and SSL. The other branch uses the
            // default context options.
            using var domainContext = new PrincipalContext(ContextType.Domain, serverName, domainFormat, ContextOptions.Negotiate | ContextOptions.SecureSocketLayer, userName, passwd);
            using var searcher = new PrincipalSearcher(new UserPrincipal(domainContext));
            if (string.IsNullOrEmpty(searchPattern))
            {
                var found = searcher.FindAll();
                FillUser(retVal, found);
                return retVal.GroupBy(u => u.UserName).Select(g => g.First()).ToList();
            }
            else
            {
                var searchProperties = new List<UserPrincipal>
                    {
                        new UserPrincipal(domainContext)
                        {
                            SamAccountName = searchPattern + "*",
                            Enabled = true
                        },
                        new UserPrincipal(domainContext)
                        {
                            DisplayName = searchPattern + "*",
                            Enabled = true
                        }
                    };
                foreach (var search in searchProperties)
                {
                    searcher.QueryFilter = search;
                    var found = searcher.FindAll();
                    FillUser(retVal, found);
                }
                return retVal.GroupBy(u => u.UserName).Select(g => g.First()).ToList();
            }
        }
        else
        {
            using var domainContext = new PrincipalContext(ContextType.Domain, serverName, domainFormat, userName, passwd);
            using var searcher = new PrincipalSearcher(new UserPrincipal(domainContext));
            if (string.IsNullOrEmpty(searchPattern))
            {
                var found = searcher.FindAll();
                FillUser(retVal, found);
                return retVal.GroupBy(u => u.UserName).Select(g => g.First()).ToList();
            }
            else
            {
                var searchProperties = new List<UserPrincipal>
                    {
                        new UserPrincipal(domainContext)
                        {
                            SamAccountName = searchPattern + "*",
                            Enabled = true
                        },
                        new UserPrincipal(domainContext)
                        {
                            DisplayName = searchPattern + "*",
                            Enabled = true
                        }
                    };
                foreach (var search in searchProperties)
                {
                    searcher.QueryFilter = search;
                    var found = searcher.FindAll();
                    FillUser(retVal, found);
                }
                return retVal.GroupBy(u => u.UserName).Select(g => g.First()).ToList();
            }
        }
    }

    /// <summary>
    /// Lists users under a container built from groupNames followed by the domain's DC= components.
    /// The entries are joined in the given order, so ["OU=Sales", "OU=EU"] with "corp.local" gives
    /// "OU=Sales,OU=EU,DC=corp,DC=local"; entries must therefore already be in RDN form such as
    /// OU=... or CN=....
    /// </summary>
    public static List<ActiveDirectoryUserValues> GetActiveDirectoryUsersByGroups(string domainName, IEnumerable<string> groupNames, string searchPattern)
    {
        List<ActiveDirectoryUserValues> retVal = new List<ActiveDirectoryUserValues>();

        // GetDomain runs before either null check, so lookup errors other than not-found propagate
        // from here.
        var domain = GetDomain(domainName);
        var domainContextFormatted = DomainLdapFormatting(domainName);
        if (string.IsNullOrEmpty(domainContextFormatted))
        {
            return null;
        }
        // ToList builds a new list, so adding the DC= string leaves the caller's collection
        // untouched. The DC= part goes last so that the container path ends at the domain root.
        var groupArray = groupNames.ToList();
        groupArray.Add(domainContextFormatted);

        if (domain is null)
        {
            return null;
        }
        // The joined string is the PrincipalContext container, so searches cover objects stored
        // under that container, not members of groups elsewhere.
        using var groupContext = new PrincipalContext(ContextType.Domain, domainName, string.Join(",", groupArray));
        using var searcher = new PrincipalSearcher(new UserPrincipal(groupContext));
        if(string.IsNullOrEmpty(searchPattern))
        {
            var found = searcher.FindAll();
            FillUser(retVal, found);
            return retVal.GroupBy(u => u.UserName).Select(g => g.First()).ToList();
        }
        else
        {
            var searchProperties = new List<UserPrincipal>
            {
                new UserPrincipal(groupContext)
                {
                    SamAccountName = searchPattern + "*",
                    Enabled = true
                },
                new UserPrincipal(groupContext)
                {
                    DisplayName = searchPattern + "*",
                    Enabled = true
                }
            };
            foreach (var search in searchProperties)
            {
                searcher.QueryFilter = search;
                var found = searcher.FindAll();
                FillUser(retVal, found);
            }
            return retVal.GroupBy(u => u.UserName).Select(g => g.First()).ToList();
        }

    }

    /// <summary>
    /// Credentialed form of the container search. It binds to serverName with userName and passwd,
    /// over SSL with Negotiate when useSSL is set, and otherwise follows the same container
    /// building, prefix searches and de-duplication. It does no domain lookup, so only an empty
    /// domainName returns null.
    /// </summary>
    public static List<ActiveDirectoryUserValues> GetActiveDirectoryUsersByGroups(string domainName, string serverName, string userName, string passwd, IEnumerable<string> groupNames, string searchPattern, bool useSSL)
    {
        var domainContextFormatted = DomainLdapFormatting(domainName);
        if (string.IsNullOrEmpty(domainContextFormatted))
        {
            return null;
        }
        var retVal = new List<ActiveDirectoryUserValues>();
        var groupArray = groupNames.ToList();
        groupArray.Add(domainContextFormatted);

        if (useSSL)
        {
            using var groupContext = new PrincipalContext(ContextType.Domain, serverName,
                string.Join(",", groupArray), ContextOptions.Negotiate | ContextOptions.SecureSocketLayer, userName, passwd);
            using var searcher = new PrincipalSearcher(new UserPrincipal(groupContext));
            if (string.IsNullOrEmpty(searchPattern))
            {
                var found = searcher.FindAll();
                FillUser(retVal, found);
                return retVal.GroupBy(u => u.UserName).Select(g => g.First()).ToList();
            }
            else
            {
                var searchProperties = new List<UserPrincipal>
                    {
                        new UserPrincipal(groupContext)
                        {
                            SamAccountName = searchPattern + "*",
                            Enabled = true
                        },
                        new UserPrincipal(groupContext)
                        {
                            DisplayName = searchPattern + "*",
                            Enabled = true
                        }
                    };
                foreach (var search in searchProperties)
                {
                    searcher.QueryFilter = search;
                    var found = searcher.FindAll();
                    FillUser(retVal, found);
                }
                return retVal.GroupBy(u => u.UserName).Select(g => g.First()).ToList();
            }
        }
        else
        {
            using var groupContext = new PrincipalContext(ContextType.Domain, serverName,
                string.Join(",", groupArray), userName, passwd);
            using var searcher = new PrincipalSearcher(new UserPrincipal(groupContext));
            if (string.IsNullOrEmpty(searchPattern))
            {
                var found = searcher.FindAll();
                FillUser(retVal, found);
                return retVal.GroupBy(u => u.UserName).Select(g => g.First()).ToList();
            }
            else
            {
                var searchProperties = new List<UserPrincipal>
                    {
                        new UserPrincipal(groupContext)
                        {
                            SamAccountName = searchPattern + "*",
                            Enabled = true
                        },
                        new UserPrincipal(groupContext)
                        {
                            DisplayName = searchPattern + "*",
                            Enabled = true
                        }
                    };
                foreach (var search in searchProperties)
                {
                    searcher.QueryFilter = search;
                    var found = searcher.FindAll();
                    FillUser(retVal, found);
                }
                return retVal.GroupBy(u => u.UserName).Select(g => g.First()).ToList();
            }
        }
    }

    /// <summary>
    /// Tests a username and password by binding to the domain's default LDAP path. Only the bind
    /// decides the result: any exception, COM or otherwise, leaves retVal false, so wrong
    /// credentials and an unreachable domain look the same to the caller.
    /// </summary>
    public static bool IsAuthenticatedUserFromActiveDirectory(string domainName, string userName, string passwd)
    {
        var retVal = false;
        try
        {
            using var entry = new DirectoryEntry("LDAP://" + domainName, userName, passwd);
            _ = entry.NativeObject;
            retVal = true;
        }
        catch (DirectoryServicesCOMException)
        {
        }
        catch (Exception)
        {
        }
        return retVal;
    }

    public static bool IsAuthenticatedUserFromActiveDirectoryWithAuth(string domainName, string serverName, string userName, string passwd, bool useSSL)
    {
        bool retVal = false;
        try
        {
            var domainExtendedName = DomainLdapFormatting(domainName);

            if (useSSL)
            {
                using var entry = new DirectoryEntry("LDAP://" + serverName + "/CN=Users," + domainExtendedName, userName, passwd, AuthenticationTypes.SecureSocketsLayer);
                _ = entry.NativeObject;
                retVal = true;
            }
            else
            {
                using var entry = new DirectoryEntry("LDAP://" + serverName + "/CN=Users," + domainExtendedName, userName, passwd);
                _ = entry.NativeObject;
                retVal = true;
            }
        }
        catch (DirectoryServicesCOMException)
        {
        }
        catch (Exception)
        {
        }
        return retVal;
    }

    /// <summary>
    /// Finds a domain's NetBIOS name from its DNS name using the ambient identity. RootDSE supplies
    /// the configuration naming context, and the crossRef objects directly under its Partitions
    /// container pair each partition's dnsRoot with its netBIOSName. Returns an empty string when
    /// nothing matches or anything throws.
    /// </summary>
    public static string GetNetbiosDomainName(string dnsDomainName)
    {
        string netBiosName = string.Empty;
        try
        {
            using var rootEntry = new DirectoryEntry(string.Format("LDAP://{0}/RootDSE", dnsDomainName));
            string configNC = rootEntry.Properties["configurationNamingContext"][0].ToString();
            using var searchRoot = new DirectoryEntry("LDAP://cn=Partitions," + configNC);
            using var mySearcher = new DirectorySearcher(searchRoot);
            // OneLevel is enough because crossRef entries are direct children of Partitions.
            mySearcher.SearchScope = SearchScope.OneLevel;
            // The DNS name is escaped before it goes into the filter, so characters such as * or (
            // match literally instead of changing the filter's structure. netBIOSName=* skips
            // crossRefs that have no NetBIOS name.
            mySearcher.Filter = string.Format("(&(objectcategory=Crossref)(dnsRoot={0})(netBIOSName=*))", SanitizeLdapSearchFilter(dnsDomainName));
            var result = mySearcher.FindOne();
            if (result != null)
            {
                netBiosName = result.Properties["netbiosname"][0].ToString();
            }
        }
        catch
        {
        }
        return netBiosName;
    }

    /// <summary>
    /// Server-and-credentials variant of the NetBIOS lookup. The RootDSE read and the Partitions
    /// search both go through serverName with the same credentials, and over LDAPS when useSSL is
    /// set. There is no catch here, so connection, credential or missing-attribute errors reach the
    /// caller, while a search with no match still returns an empty string.
    /// </summary>
    public static string GetNetbiosDomainName(string domainName, string serverName, string userName, string password, bool useSSL)
    {
        string netBiosName = string.Empty;

        if (useSSL)
        {
            using var rootEntry = new DirectoryEntry("LDAP://" + serverName + "/RootDSE", userName, password, AuthenticationTypes.SecureSocketsLayer);
            string configNC = rootEntry.Properties["configurationNamingContext"][0].ToString();
            using var searchRoot = new DirectoryEntry("LDAP://" + serverName + "/cn=Partitions," + configNC, userName, password, AuthenticationTypes.SecureSocketsLayer);
            using var mySearcher = new DirectorySearcher(searchRoot);
            mySearcher.SearchScope = SearchScope.OneLevel;
            mySearcher.Filter = string.Format(CultureSettings.CaltetixDefaultCulture, "(&(objectcategory=Crossref)(dnsRoot={0})(netBIOSName=*))", SanitizeLdapSearchFilter(domainName));
            var result = mySearcher.FindOne();
            if (result != null)
            {
                netBiosName = result.Properties["netbiosname"][0].ToString();
            }
        }
        else
        {
            using var rootEntry = new DirectoryEntry("LDAP://" + serverName + "/RootDSE", userName, password);
            string configNC = rootEntry.Properties["configurationNamingContext"][0].ToString();
            using var searchRoot = new DirectoryEntry("LDAP://" + serverName + "/cn=Partitions," + configNC, userName, password);
            using var mySearcher = new DirectorySearcher(searchRoot);
            mySearcher.SearchScope = SearchScope.OneLevel;
            mySearcher.Filter = string.Format(CultureSettings.CaltetixDefaultCulture, "(&(objectcategory=Crossref)(dnsRoot={0})(netBIOSName=*))", SanitizeLdapSearchFilter(domainName));
            var result = mySearcher.FindOne();
            if (result != null)
            {
                netBiosName = result.Properties["netbiosname"][0].ToString();
            }
        }

        return netBiosName;
    }

    /// <summary>
    /// Looks up an exact SamAccountName with the ambient identity. Unlike the listing searches, no
    /// wildcard is added and disabled accounts still count. Returns false when the domain is not
    /// found or any step throws.
    /// </summary>
    public static bool CheckIfUserAccountExists(string domainName, string userName)
    {
        var userExists = false;
        try
        {
            var domain = GetDomain(domainName);
            if (domain is not null)
            {
                using var domainContext = new PrincipalContext(ContextType.Domain, domainName);
                using var searcher = new PrincipalSearcher(new UserPrincipal(domainContext));
                UserPrincipal user = new UserPrincipal(domainContext) { SamAccountName = userName };
                searcher.QueryFilter = user;
                var found = searcher.FindAll();
                // Count() enumerates the results, and a single match is enough for the account to
                // exist.
                userExists = found != null && found.Count() > 0;
            }
        }
        catch
        {
            userExists = false;
        }
        return userExists;
    }

    /// <summary>
    /// Credentialed existence check. userName is used both to bind and as the account looked up, so
    /// the result shows whether the binding account itself is visible in the domain container. An
    /// empty domainName returns false before any connection is made.
    /// </summary>
    public static bool CheckIfUserAccountExists(string domainName, string serverName, string userName, string passwd, bool useSSL)
    {
        var userExists = false;
        try
        {
            var domainFormat = DomainLdapFormatting(domainName);
            if (string.IsNullOrEmpty(domainFormat))
            {
                return false;
            }
            if (useSSL)
            {
                using var domainContext = new PrincipalContext(ContextType.Domain, serverName, domainFormat, ContextOptions.Negotiate | ContextOptions.SecureSocketLayer, userName, passwd);
                using var searcher = new PrincipalSearcher(new UserPrincipal(domainContext));
                UserPrincipal user = new UserPrincipal(domainContext) { SamAccountName = userName };
                searcher.QueryFilter = user;
                var found = searcher.FindAll();
                userExists = found != null && found.Count() > 0;
            }
            else
            {
                using var domainContext = new PrincipalContext(ContextType.Domain, serverName, domainFormat, userName, passwd);
                using var searcher = new PrincipalSearcher(new UserPrincipal(domainContext));
                UserPrincipal user = new UserPrincipal(domainContext) { SamAccountName = userName };
                searcher.QueryFilter = user;
                var found = searcher.FindAll();
                userExists = found != null && found.Count() > 0;
            }
        }
        catch
        {
            userExists = false;
        }

        return userExists;
    }

    /// <summary>
    /// Same lookup as CheckIfUserAccountExists, but with Enabled = true in the filter, so a
    /// disabled account returns false. There is no try/catch: GetDomain turns only not-found into
    /// null, and any other directory error propagates.
    /// </summary>
    public static bool CheckIfUserAccountEnabled(string domainName, string userName)
    {
        var userExists = false;
        var domain = GetDomain(domainName);
        if (domain is not null)
        {
            using var domainContext = new PrincipalContext(ContextType.Domain, domainName);
            using var searcher = new PrincipalSearcher(new UserPrincipal(domainContext));
            UserPrincipal user = new UserPrincipal(domainContext) { SamAccountName = userName, Enabled = true };
            searcher.QueryFilter = user;
            var found = searcher.FindAll();
            userExists = found != null && found.Count() > 0;
        }
        return userExists;
    }

    /// <summary>
    /// Credentialed enabled check; as in the credentialed existence check, the binding user is also
    /// the account searched for. An empty domainName returns false, while connection and bind
    /// failures throw.
    /// </summary>
    public static bool CheckIfUserAccountEnabled(string domainName, string serverName, string userName, string passwd, bool useSSL)
    {
        var userExists = false;
        var domainFormat = DomainLdapFormatting(domainName);
        if (!string.IsNullOrEmpty(domainFormat))
        {
            if (useSSL)
            {
                using var domainContext = new PrincipalContext(ContextType.Domain, serverName, domainFormat, ContextOptions.Negotiate | ContextOptions.SecureSocketLayer, userName, passwd);
                using var searcher = new PrincipalSearcher(new UserPrincipal(domainContext));
                UserPrincipal user = new UserPrincipal(domainContext) { SamAccountName = userName, Enabled = true };
                searcher.QueryFilter = user;
                var found = searcher.FindAll();
                userExists = found != null && found.Count() > 0;
            }
            else
            {
                using var domainContext = new PrincipalContext(ContextType.Domain, serverName, domainFormat, userName, passwd);
                using var searcher = new PrincipalSearcher(new UserPrincipal(domainContext));
                UserPrincipal user = new UserPrincipal(domainContext) { SamAccountName = userName, Enabled = true };
                searcher.QueryFilter = user;
                var found = searcher.FindAll();
                userExists = found != null && found.Count() > 0;
            }
        }
        return userExists;
    }


    /// <summary>
    /// Returns the domain of the current security context; Domain.GetCurrentDomain throws when
    /// there is none, and that exception is not caught here.
    /// </summary>
    public static Domain GetCurrentDomain()
    {
        return Domain.GetCurrentDomain();
    }

    /// <summary>
    /// Shared lookup for the ambient overloads. Only ActiveDirectoryObjectNotFoundException becomes
    /// null, so callers' null checks cover a missing domain, while other failures such as an
    /// unreachable controller still throw.
    /// </summary>
    private static Domain GetDomain(string domainName)
    {
        try
        {
            return Domain.GetDomain(new DirectoryContext(DirectoryContextType.Domain, domainName));
        }
        catch (ActiveDirectoryObjectNotFoundException)
        {
            return null;
        }
    }

    /// <summary>
    /// Turns a dotted DNS name into distinguished-name components by prefixing each label with DC=.
    /// Example: "corp.example.com" splits into three labels; joining them with ",DC=" gives
    /// "corp,DC=example,DC=com", and the leading "DC=" completes "DC=corp,DC=example,DC=com". Null
    /// or empty input gives an empty string, which callers treat as a failed domain.
    /// </summary>
    private static string DomainLdapFormatting(string domainName)
    {
        string retVal = string.Empty;

        if (!string.IsNullOrEmpty(domainName))
        {
            var splitDomain = domainName.Split('.').ToList<string>();
            retVal = "DC=";
            string secondPart = string.Join(",DC=", splitDomain);
            retVal += secondPart;
        }

        return retVal;
    }

    /// <summary>
    /// Escapes filter metacharacters as a backslash plus two hex digits, so a value is matched
    /// literally. Backslash is replaced first because, if done later, it would re-escape the
    /// backslashes inserted by the other replacements. Example: "a*(b)" becomes "a\2a\28b\29". A
    /// null input returns null through the null-conditional chain.
    /// </summary>
    private static string? SanitizeLdapSearchFilter(string searchFilter)
    {
        return searchFilter?
            .Replace("\\", "\\5c")
            .Replace("*", "\\2a")
            .Replace("(", "\\28")
            .Replace(")", "\\29")
            .Replace("\0", "\\00")
            .Replace("/", "\\2f");
    }

}
