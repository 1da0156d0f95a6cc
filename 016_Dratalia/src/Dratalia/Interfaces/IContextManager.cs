using BICoreModels;
using BICoreModels.Interfaces;

namespace Dratalia.Interfaces
{
    public interface IContextManager
    {
        /// <summary>
        /// Used to look up other services for this session.
        /// </summary>
        IServiceManager ServiceManager { get; set; }

        // current datasource up to datamodel level
        IDataSource CurrentDataSource { get; set; }

        // current datasource down to environment level
        IDataSource DataSourceContext { get; set; }

        ICentralPoint CentralPoint { get; set; }

        IRequest Request { get; set; }

        bool Authenticated { get; set; }

        string ConnectionKey { get; set; }

        string RememberMeToken { get; set; }

        // set based on the users profile language
        string LanguageCode { get; set; }

        // content language code set based on datamodel & document content access level
        string LanguageCodeContent { get; set; }

        string UserName { get; set; }

        string Domain { get; set; }

        int AuthGlobLevel { get; set; }

        int MaxAutlLevelId { get; set; }

        /// <summary>
        /// Read-only; derived by the implementation rather than set by callers.
        /// </summary>
        DatabaseType CurrentDatabaseType { get; }

        string ProductId { get; set; }

        bool IsSageMode { get; set; }

        string UserId { get; set; }

        bool IsDomainUser { get; set; }

        UserType UserType { get; set; }

        string WebUrl { get; set; }

        IUser CurrentUser { get; set; }

        ICentralPointMapping CentralPointMapping { get; set; }

        IDrataliaLicense License { get; set; }

        // contains sAM account name of user that impersonates the session user
        string ImpersonatedBy { get; set; }

        string[] AvailableProcesses { get; set; }

        /// <summary>
        /// Profiles are stored per environment id and data source id pair.
        /// </summary>
        IProfile Get(string envid, string dsid);

        void Add(string envid, string dsid, IProfile p);

        bool IsLegacyAddIn { get; set; }
    }
}
