using System;
using System.IO;
using System.Threading;
using System.Windows.Threading;
using BICoreModels;
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;
using BICoreModels.ServiceModels;
using BICoreModels.ViewModels;
using Cyrino.BusinessLogic;
using Cyrino.DataAccess;
using Dratalia.Interfaces;
using Dratalia.SharedResources;
using Excel.GartaZo;
using LoginAuth;
using Newtonsoft.Json.Linq;
using Session;
using Shared.Objects;

namespace LoginWPF
{
    /// <summary>
    /// Signs the add-in in to a central point and tells it the outcome: LoginSuccessful, the
    /// session's LoginToken, the central point, the user and whether another session of the user
    /// must be evicted. Built with a remembered token, or with a user and password, it signs in
    /// at once and the window need not be shown; ShowDialog opens the window, where the user signs
    /// in with a password or through one of the central point's single sign-on providers. A
    /// sign-in the licence refuses does not succeed. The window itself (WPF) is made only in
    /// ShowDialog, so this class loads where WPF is missing.
    /// </summary>
    public class LoginWindow
    {
        private const string VersionInfoFileName = "{0} Excel Add-in.exe.json";

        private readonly string _centralPointAddress;

        public LoginWindow(string domain, string userName, string password, string centralPointUrl, string productId, string token, string userId, string centralPointPath, string webUrl)
        {
            Dispatcher = Dispatcher.CurrentDispatcher;
            LoginDomain = domain ?? string.Empty;
            LoginUserName = userName ?? string.Empty;
            ProductID = productId;
            UserId = userId ?? string.Empty;
            LoginWebURL = webUrl;
            _centralPointAddress = string.IsNullOrEmpty(centralPointUrl) ? centralPointPath ?? string.Empty : centralPointUrl;

            if (!string.IsNullOrEmpty(token))
            {
                SignInWithRememberedToken();
            }
            else if (!string.IsNullOrEmpty(LoginUserName) && !string.IsNullOrEmpty(password))
            {
                SignInWithPassword(_centralPointAddress, LoginDomain, LoginUserName, password, LoginRememberMePolicy.ShouldRememberMe(false, null));
            }
        }

        /// <summary>The dispatcher of the thread that built the window.</summary>
        public Dispatcher Dispatcher { get; }

        public bool LoginSuccessful { get; private set; }

        public string LoginToken { get; private set; } = string.Empty;

        /// <summary>An empty central point (no path) until a sign-in succeeds.</summary>
        public CentralPointEntityForExcelAddIn CurrentCentralPoint { get; private set; } = new CentralPointEntityForExcelAddIn();

        public string LoginUserName { get; private set; }

        public string LoginDomain { get; private set; }

        public string UserId { get; private set; }

        public string ProductID { get; }

        public string LoginWebURL { get; private set; }

        /// <summary>
        /// True when the user is signed in elsewhere too and the other session must be closed
        /// before this one goes on; Nothing until a password sign-in answered.
        /// </summary>
        public bool? IsEvictionNeeded { get; private set; }

        /// <summary>Why the last sign-in failed, as shown in the window.</summary>
        public string LoginError { get; private set; } = string.Empty;

        /// <summary>The central point the window starts with.</summary>
        internal string CentralPointAddress => _centralPointAddress;

        /// <summary>
        /// Opens the login window and waits until the user signed in or gave up.
        /// </summary>
        public bool? ShowDialog()
        {
            return new LoginView(this).ShowDialog();
        }

        /// <summary>
        /// Reads the add-in's version (Version, Release, Build) from the release file the
        /// installer puts beside it, the same file the download site holds for each release.
        /// False when there is none or it can't be read.
        /// </summary>
        public static bool TryGetApplicationVersionInfoObject(ref JObject appVersionInfo)
        {
            try
            {
                var folder = Path.GetDirectoryName(typeof(LoginWindow).Assembly.Location);
                var file = Path.Combine(folder, string.Format(VersionInfoFileName, SessionVariables.IsSage ? "SEI" : "Dratalia"));
                if (!File.Exists(file))
                {
                    return false;
                }
                appVersionInfo = JObject.Parse(File.ReadAllText(file));
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Signs in with the remembered token (CentralPointBL replaces it with the new one the
        /// server gives).
        /// </summary>
        internal bool SignInWithRememberedToken()
        {
            var centralPointLogic = new CentralPointBL(SessionVariables.ServiceManager);
            string accessKey = null;
            CentralPointEntityForExcelAddIn centralPoint = null;
            IDrataliaTraceEvent traceEvent = null;
            try
            {
                if (!centralPointLogic.GetCentralPointKey(ProductID, ref accessKey, ref centralPoint, ref traceEvent))
                {
                    return Refuse(traceEvent);
                }
            }
            catch (Exception ex)
            {
                return Refuse(ex.Message);
            }
            return Complete(accessKey);
        }

        /// <summary>
        /// Signs in with a user and password; with rememberMe the server's remember-me token is
        /// kept for the next start.
        /// </summary>
        internal bool SignInWithPassword(string centralPointAddress, string domain, string userName, string password, bool rememberMe)
        {
            var centralPointAccess = new CentralPointDAL(SessionVariables.ServiceManager);
            var errorMessage = string.Empty;
            CentralPointEntityForExcelAddIn centralPoint;
            bool isEvictionNeeded = false, licenseWillExpire = false, isAdmin = false, hasUpdateToDo = false;
            int daysLeft = 0;
            string accessKey = null, culture = null, email = null, rememberMeToken = null;
            LicenseErrorType licenseStatus = LicenseErrorType.None;
            LoginErrorType loginStatus = LoginErrorType.None;
            UserType userType = default;
            var language = SharedResourceManager.DefaultResourceCulture?.Name ?? string.Empty;
            bool connected;
            try
            {
                centralPoint = centralPointAccess.GetSingleObject(centralPointAddress, ref errorMessage);
                if (centralPoint == null)
                {
                    return Refuse($"No central point {centralPointAddress}.");
                }
                connected = centralPointAccess.Connect(centralPoint, domain, userName, password, ProductID, SessionVariables.IsSage, language, rememberMe,
                    ref isEvictionNeeded, ref licenseWillExpire, ref daysLeft, ref accessKey, ref isAdmin, ref culture, ref hasUpdateToDo,
                    ref licenseStatus, ref loginStatus, ref email, ref userType, ref rememberMeToken, Environment.MachineName);
            }
            catch (Exception ex)
            {
                return Refuse(string.IsNullOrEmpty(errorMessage) ? ex.Message : errorMessage);
            }

            if (!connected || licenseStatus != LicenseErrorType.None)
            {
                return Refuse($"LoginStatus {loginStatus}, LicenseStatus {licenseStatus}");
            }

            IsEvictionNeeded = isEvictionNeeded;
            if (!Complete(accessKey))
            {
                return false;
            }
            if (rememberMe && !string.IsNullOrEmpty(rememberMeToken))
            {
                new CentralPointBL(SessionVariables.ServiceManager).SetCredentialKeepMe(rememberMeToken, domain, CurrentCentralPoint.Path, language);
                SessionVariables.ServiceManager.GetService<IUserSettingsManager>().StoreSetting(UserSettingTypes.KeepMeSignUser, UserId);
            }
            return true;
        }

        /// <summary>
        /// Signs in through the central point's single sign-on provider: the provider names the
        /// user, who is then signed in to the central point under that provider.
        /// </summary>
        internal bool SignInWithProvider(string providerId, string centralPointAddress, bool? keepMeSignedIn, CancellationToken ct)
        {
            var login = AuthManager.StartAuthLoginAsync(providerId, centralPointAddress, ct).GetAwaiter().GetResult();
            if (!login.IsSuccessfulLogin)
            {
                return Refuse(login.ErrorMessage);
            }
            return SignInWithPassword(login.CentralPointPath, login.ServiceId, login.CaltetixUserName, string.Empty,
                login.IsEnabledRememberMe && LoginRememberMePolicy.ShouldRememberMe(true, keepMeSignedIn));
        }

        /// <summary>The single sign-on providers the central point offers, and whether it allows a password.</summary>
        internal GetAllEnabledAuthServicesResponse GetProviders(string centralPointAddress)
        {
            return new DrataliaExcelAuthServiceClient().GetAllEnabledAuthServices(new GetAllEnabledAuthServicesRequest(centralPointAddress));
        }

        /// <summary>
        /// Asks the server, with the new session's token, who is signed in where.
        /// </summary>
        private bool Complete(string accessKey)
        {
            var previousToken = GartaZosConfiguration.LoginToken;
            GartaZosConfiguration.LoginToken = accessKey;
            try
            {
                CentralPointEntityForExcelAddIn centralPoint = null;
                UserEntity user = null;
                var isAdmin = false;
                string culture = null;
                if (!new CentralPointBL(SessionVariables.ServiceManager).AscertainConnectionForExcel(ref centralPoint, ref user, ref isAdmin, ref culture) || user == null || centralPoint == null)
                {
                    return Refuse("The server did not confirm the session.");
                }
                LoginToken = accessKey;
                CurrentCentralPoint = centralPoint;
                LoginUserName = user.UserName;
                LoginDomain = user.Domain;
                UserId = user.ID;
                Cyrino.Info.Helper.DataHelper.IsViewerOnly = user.IsViewerOnly;
                if (!string.IsNullOrEmpty(centralPoint.WebURL))
                {
                    LoginWebURL = centralPoint.WebURL;
                }
                LoginError = string.Empty;
                LoginSuccessful = true;
                return true;
            }
            catch (Exception ex)
            {
                return Refuse(ex.Message);
            }
            finally
            {
                GartaZosConfiguration.LoginToken = previousToken;
            }
        }

        private bool Refuse(IDrataliaTraceEvent traceEvent)
        {
            return Refuse(traceEvent != null && traceEvent.Errors != null && traceEvent.Errors.Count > 0 ? traceEvent.Errors[traceEvent.Errors.Count - 1].Message : string.Empty);
        }

        private bool Refuse(string message)
        {
            LoginSuccessful = false;
            LoginToken = string.Empty;
            LoginError = message ?? string.Empty;
            return false;
        }
    }
}
