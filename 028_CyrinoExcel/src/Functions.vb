' Sets up and runs the add-in's session with the server. The constructor reads app settings, picks
' the application mode, builds the Serilog-backed logger and sets the resource language, so it has
' to run before any other member. Init (login through the login window) and AuthenticateWithToken
' (login with a supplied token) check the login. They then create the query proxy and fill the
' environment and catalog lists, recording the outcome in _initialized and _connectionFailed.
' ResetLocals clears the per-login state before a fresh login. The version helpers compare the
' local add-in version with the server's and build the release-notes and download addresses that
' are opened in the default browser.
Imports System.Configuration
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Threading
Imports System.Web
Imports System.Windows.Forms
Imports System.Xml
Imports Cyrino.BusinessLogic
Imports Cyrino.Info
Imports Cyrino.Info.Helper
Imports Session
Imports Excel.GartaZo
Imports ChromiumBrowser
Imports Microsoft.Extensions.Logging
Imports Serilog
Imports SessionVariables = Session.SessionVariables
Imports BICoreModels
Imports LoginWPF
Imports CalsaDex.Dratalia.SignalRClient
Imports Dratalia.Interfaces
Imports Dratalia.ServiceManager
Imports Newtonsoft.Json.Linq
Imports Microsoft.Extensions.Logging.Abstractions
Imports Microsoft.Extensions.Configuration
Imports [Shared].Objects
Imports Excel.DataLoading
Imports ORMModels.ExtensionMethods
Imports BICoreModels.ServiceModels
Imports Dratalia.SharedResources
Imports BICoreModels.BusinessEntities
Imports Excel.GartaZo.Models
Imports Cyrino.Basics


Partial Public Class Functions
    ''' <summary>
    ''' Thread-safe string cache; unlike the collections below, ResetLocals does not empty it.
    ''' </summary>
    Private ReadOnly _cacheLocal As New Collections.Concurrent.ConcurrentDictionary(Of String, String)
    ''' <summary>
    ''' Per-login bookkeeping: ResetLocals clears this and the next five collections, so nothing
    ''' recorded for one login carries over to the next.
    ''' </summary>
    Private ReadOnly _validatedEnvironmentDataSourcePairs As New List(Of String)
    Private ReadOnly _canceledEnvironmentDataSourceValidationPairs As New List(Of String)
    Private ReadOnly _sqlRestrictions As New Dictionary(Of String, String)
    Private ReadOnly _storedProceduresExecuted As New Dictionary(Of String, Boolean)
    Private ReadOnly _parameterPagesExecuted As New Dictionary(Of String, Boolean)
    Private ReadOnly _lastProfileUsedInDrillDown As New Dictionary(Of String, String)

    ''' <summary>
    ''' Base addresses for the download link; OpenDownloadLatest picks one by
    ''' SessionVariables.IsSage and appends version, release and file name.
    ''' </summary>
    Private ReadOnly _drataliaBaseBuildsLink As String = "https://builds.vendor.example"
    Private ReadOnly _seiBaseBuildsLink As String = "https://builds.partner.example"

    Private _loginCentralPoint As CentralPointEntityForExcelAddIn = Nothing
    Private _appLinksList As New List(Of AppLinksInfo)
    Private _environmentList As New Dictionary(Of String, EnvironmentInfo)
    Private _proxy As Service.QryService
    Private _preInitCentralPointUrl As String = String.Empty
    Private _slcBL As SliceControllerBL
    Private _logger As Microsoft.Extensions.Logging.ILogger
    ''' <summary>
    ''' Default product code; AuthenticateWithToken replaces it before a token login and passes it
    ''' on to SetLoginContext.
    ''' </summary>
    Private _productID As String = "0895"
    Private _availableProcessesForUser As List(Of String) = Nothing
    Private _isSecurityOfficer As Boolean = False
    Private _loginUserId As String = String.Empty
    Private _loginDomain As String = String.Empty
    Private _profile As BICoreModels.Interfaces.IProfile
    ''' <summary>
    ''' _initialized and _connectionFailed drive Init's early returns: an initialized session
    ''' returns True at once, and a failed connection with no login token returns False without
    ''' prompting.
    ''' </summary>
    Private _initialized As Boolean = False
    Private _connectionFailed As Boolean = False
    Private _loginCanceled As Boolean = False
    Private _statusForm As fStatusDisplay
    Private _reloadMenusAndToolbarsDueToLanguageChange As Boolean = False
    Private _serverLoginToken As String = String.Empty
    Private _permissions As Dictionary(Of String, Boolean)
    Private _isUserDomain As Boolean = False
    Private _slicesForCube As List(Of ORMModels.ViewModels.SliceViewModel)
    Private _dimensionForCube As List(Of BICoreModels.ViewModels.DimensionWithParentNameViewModel)
    ''' <summary>
    ''' Measure names looked up by exact, case-sensitive string match, since the HashSet uses the
    ''' default string comparer.
    ''' </summary>
    Public ReadOnly RestrictedMeasures As New HashSet(Of String) From {
        "AccountBalanceByDimensions_reportingperiodname",
        "AccountBalanceByDimensions_startdate",
        "AccountBalanceByDimensions_enddate",
        "AccountBalanceByDimensions_showperiodbalancedetail",
        "AccountBalanceByDimensions_contentselection",
        "AccountBalanceByDimensions_budgetid",
        "AccountBalanceByDimensions_budgetcomparison",
        "AccountBalanceByDimensions_showzerowithactivity",
        "AccountBalanceByDimensions_accountgroupname",
        "AccountBalanceByDimensions_startaccountno",
        "AccountBalanceByDimensions_endaccountno",
        "AccountBalanceByDimensions_reportingbook",
        "AccountBalanceByDimensions_adjbooks",
        "AccountBalanceByDimensions_includereportingbook",
        "AccountBalanceByDimensions_statistical",
        "AccountBalanceByDimensions_dept_subs",
        "AccountBalanceByDimensions_loc_subs",
        "AccountBalanceByDimensions_projectid_subs",
        "AccountBalanceByDimensions_projecttypeid",
        "AccountBalanceByDimensions_taskid_subs",
        "AccountBalanceByDimensions_costtypeid_subs",
        "AccountBalanceByDimensions_customerid_subs",
        "AccountBalanceByDimensions_customertypeid",
        "AccountBalanceByDimensions_vendorid_subs",
        "AccountBalanceByDimensions_vendortypeid",
        "AccountBalanceByDimensions_employeeid_subs",
        "AccountBalanceByDimensions_employeetypeid",
        "AccountBalanceByDimensions_productlineid",
        "AccountBalanceByDimensions_classid_subs",
        "AccountBalanceByDimensions_contractid_subs",
        "AccountBalanceByDimensions_warehouseid_subs",
        "AccountBalanceByDimensions_userdefineddimensions",
        "AccountBalanceByDimensions_groupby",
        "AccountBalanceByDimensions_departmentid_in",
        "AccountBalanceByDimensions_locationid_in",
        "AccountBalanceByDimensions_projectid_in",
        "AccountBalanceByDimensions_taskid_in",
        "AccountBalanceByDimensions_costtypeid_in",
        "AccountBalanceByDimensions_customerid_in",
        "AccountBalanceByDimensions_vendorid_in",
        "AccountBalanceByDimensions_employeeid_in",
        "AccountBalanceByDimensions_classid_in",
        "AccountBalanceByDimensions_contractid_in",
        "AccountBalanceByDimensions_warehouseid_in"
    }
    Public Sub New()
        ' ServicePointManager settings apply to the whole process, so TLS 1.2/1.3 is set before
        ' any service call the add-in makes.
        ServicePointManager.SecurityProtocol = CType(SecurityProtocolType.Tls13 Or SecurityProtocolType.Tls12, SecurityProtocolType)
        ' The service manager must exist before SetupLogger and the user settings lookup below,
        ' which both resolve services from it.
        Session.SessionVariables.ServiceManager = New Dratalia.Services.ServiceManager()

        'Set the culture to be used in the Excel columns that hold inputs meant for cube dimensions like locationid, categoryid...
        DataLoadingService.InputValueCulture = Thread.CurrentThread.CurrentCulture


        'Set UseLegacyDateParsing setting value, so we can choose for DateTime validation to either use culture specific or automatic parsing. 
        'Note: by default this is disabled which means "false"
        If String.IsNullOrEmpty(ConfigurationManager.AppSettings.Get("UseLegacyDateParsing")) = False Then
            ' Only a value equal to "true", ignoring case, enables legacy parsing; any other
            ' non-empty value turns it off, and a missing setting leaves the default.
            DataLoadingService.UseLegacyDateParsing = ConfigurationManager.AppSettings.Get("UseLegacyDateParsing").Equals("true", StringComparison.OrdinalIgnoreCase)
        End If

        ' A fresh identifier for each Functions instance, written as 32 hex digits with no
        ' hyphens.
        Session.SessionVariables.BrowserTabId = Guid.NewGuid().ToString("N")
        SessionVariables.IsSage = ConfigurationManager.AppSettings("IsSage").Equals("true", StringComparison.OrdinalIgnoreCase)
        SessionVariables.IsCloud = ConfigurationManager.AppSettings("IsCloud").Equals("true", StringComparison.OrdinalIgnoreCase)

        Dim seconds As Integer
        ' The timeout is changed only for a positive integer; for example "0", "-5" or "abc" leave
        ' the existing value in place.
        If Integer.TryParse(ConfigurationManager.AppSettings("CacheWaitTimeoutSeconds"), seconds) Then
            If seconds > 0 Then
                SessionVariables.CacheWaitTimeoutSeconds = seconds
            End If
        End If

        If SessionVariables.IsSage Then
            ApplicationSettings.ApplicationMode = ApplicationMode.Sage
        Else
            'Forcing to dratalia until we have more applications to differentiate
            ApplicationSettings.ApplicationMode = ApplicationMode.Dratalia
        End If

        ' Called after ApplicationMode is set and before the language lookup, which needs no
        ' logger but comes after it in this order.
        SetupLogger()

        Dim usm As IUserSettingsManager = SessionVariables.ServiceManager.GetService(Of IUserSettingsManager)()
        Dim setting As String = usm.GetSetting(UserSettingTypes.Language)

        ' With no stored language the resources fall back to English; otherwise the stored culture
        ' name is used as is.
        If setting Is Nothing Then
            SharedResourceManager.DefaultResourceCulture = New System.Globalization.CultureInfo("EN")
        Else
            SharedResourceManager.DefaultResourceCulture = New System.Globalization.CultureInfo(setting)
        End If
    End Sub

    ''' <summary>
    ''' Clears the stored login token, user name and central point path, plus the per-login caches.
    ''' It does not touch _initialized, _connectionFailed, _proxy or the permission fields; Init
    ''' sets those itself.
    ''' </summary>
    Private Sub ResetLocals()
        GartaZosConfiguration.LoginToken = String.Empty
        GartaZosConfiguration.Username = String.Empty
        GartaZosConfiguration.CentralPointPath = String.Empty
        _loginCentralPoint = Nothing
        _appLinksList.Clear()
        _environmentList.Clear()
        _validatedEnvironmentDataSourcePairs.Clear()
        _canceledEnvironmentDataSourceValidationPairs.Clear()
        _sqlRestrictions.Clear()
        _storedProceduresExecuted.Clear()
        _parameterPagesExecuted.Clear()
        _lastProfileUsedInDrillDown.Clear()
    End Sub

    Private Sub SetupLogger()
        ' Logs go under the user's documents directory, and appsettings.json is read from the
        ' folder that holds this assembly.
        Dim logsDirectory = SessionVariables.ServiceManager.GetService(Of ILocalDirectoriesManager)().MyDocumentsDirectory()
        Dim configAssembly = Me.GetType().Assembly.Location
        Dim appSettingsFile = Path.Combine(Path.GetDirectoryName(configAssembly), "appsettings.json")
        Dim configuration = New Microsoft.Extensions.Configuration.ConfigurationBuilder() _
                                    .AddJsonFile(appSettingsFile) _
                                    .Build()

        ' Set before the Serilog logger is built, so a log path in the configuration that refers
        ' to BASEDIR resolves to the documents directory.
        Environment.SetEnvironmentVariable("BASEDIR", logsDirectory)

        Dim serilogLogger = New LoggerConfiguration() _
                                    .ReadFrom.Configuration(configuration) _
                                    .CreateLogger()
        Dim factory As New LoggerFactory()
        factory.AddSerilog(serilogLogger)
        ' Registering the factory lets other components resolve ILoggerFactory from the same
        ' service manager; this class keeps its own typed logger.
        SessionVariables.ServiceManager.Add(Of ILoggerFactory)(factory)
        _logger = factory.CreateLogger(Of Functions)

    End Sub

    ''' <summary>
    ''' Catalogs are fetched on every read. An empty result gives a zero-length array, because the
    ''' bound al.Count - 1 is -1.
    ''' </summary>
    Friend ReadOnly Property CatalogList() As DictionaryEntry()
        Get
            Dim al As List(Of CatalogInfo) = CatalogBL.Instance.GetAllObjects(String.Empty)
            Dim l(al.Count - 1) As DictionaryEntry
            Dim i As Integer = 0
            For Each catalogInfo As CatalogInfo In al
                l(i) = New DictionaryEntry()
                l(i).Key = catalogInfo.CatalogProcess.ProcessID
                l(i).Value = catalogInfo.CatalogProcess.ProcessName
                i = i + 1
            Next
            Return l
        End Get
    End Property

    Friend ReadOnly Property EnvironmentList() As DictionaryEntry()
        Get
            ' Built from the cache that FillEnvironmentList fills during login; before login, or
            ' after ResetLocals, this is an empty array. Order follows the dictionary's
            ' enumeration.
            Dim l(_environmentList.Count - 1) As DictionaryEntry
            Dim i As Integer = 0
            For Each environmentInfo As EnvironmentInfo In _environmentList.Values
                l(i) = New DictionaryEntry()
                l(i).Key = environmentInfo.EnvironmentID
                l(i).Value = environmentInfo.EnvironmentLabel
                i = i + 1
            Next
            Return l
        End Get
    End Property


    ''' <summary>
    ''' Rewrites every ref element's cat attribute from a catalog nickname to that catalog's process
    ''' ID. Matching ignores case; a nickname with no matching catalog is left unchanged. Each ref
    ''' node is expected to carry a cat attribute, and the whole XML is returned reserialized.
    ''' </summary>
    Public Function ConvertCatalogNicknamesToProcessIDs(ByVal referencesXML As String) As String
        Dim doc As New XmlDocument
        Dim node As XmlNode
        Dim refNodes As XmlNodeList

        doc.LoadXml(referencesXML)
        refNodes = doc.SelectNodes("//ref")

        If Not refNodes Is Nothing Then
            For Each node In refNodes
                ' The catalog list is fetched again for each ref node; the first case-insensitive
                ' nickname match wins.
                For Each catalogInfo As CatalogInfo In CatalogBL.Instance.GetAllObjects(String.Empty)
                    If node.Attributes.GetNamedItem("cat").Value.ToLower() = catalogInfo.CatalogNickname.ToLower() Then
                        node.Attributes.GetNamedItem("cat").Value = catalogInfo.CatalogProcess.ProcessID
                        Exit For
                    End If
                Next
            Next
        End If
        Return doc.OuterXml
    End Function

    Public Function CheckChannel(ByRef bypassLogin As Boolean) As Boolean
        ' Always returns True and leaves bypassLogin unchanged.
        Return True
    End Function

    ''' <summary>
    ''' Both checks must pass. AndAlso skips the product check when the token is already invalid, so
    ''' eventEntity may then hold no errors and errorMessage comes back empty.
    ''' </summary>
    Public Function CheckLoginToken(ByRef errorMessage As String) As Boolean
        Dim centralPointBl As New CentralPointBL(SessionVariables.ServiceManager)
        Dim eventEntity As New EventEntity()
        Try
            If centralPointBl.IsTokenValid(GartaZosConfiguration.LoginToken, GartaZosConfiguration.Username) AndAlso centralPointBl.CanIUseTheProduct(eventEntity) Then
                Return True
            Else
                'Display an error message
                If eventEntity IsNot Nothing AndAlso eventEntity.Errors.Any() Then
                    errorMessage = eventEntity.Errors.Last().Message
                    _logger.LogError($"Error occured validating token in {NameOf(CheckLoginToken)} function. {errorMessage}")
                Else
                    errorMessage = String.Empty
                End If
                ' A refused token or product check clears the stored login, so the next login
                ' cannot reuse it.
                GartaZosConfiguration.LoginToken = String.Empty
                GartaZosConfiguration.Username = String.Empty
                GartaZosConfiguration.CentralPointPath = String.Empty
                Return False
            End If
        Catch ex As Global.Excel.GartaZo.ApiException
            _logger.LogError(ex, "Error in CheckLoginToken")
            If eventEntity IsNot Nothing AndAlso eventEntity.Errors.Any() Then
                _logger.LogError(eventEntity.Errors.Last().Message)
            End If
            GartaZosConfiguration.LoginToken = String.Empty
            GartaZosConfiguration.Username = String.Empty
            GartaZosConfiguration.CentralPointPath = String.Empty
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The optional credentials, central point path and web server URL are passed on to
    ''' IsAuthenticated2.
    ''' </summary>
    Public Function Init(Optional forceReset As Boolean = False, Optional silentMode As Boolean = False, Optional requiresStartup As Boolean = False, Optional domain As String = Nothing, Optional userName As String = Nothing, Optional passWord As String = Nothing, Optional code As String = Nothing, Optional centralPointPath As String = Nothing, Optional webServerUrl As String = Nothing) As Boolean

        ' A reset is done when the caller asks for startup or when an earlier step raised
        ' RequireInit.
        If requiresStartup OrElse GartaZosConfiguration.RequireInit Then ResetLocals()

        ' RequireInit is consumed here: it clears _initialized so that the login below runs again,
        ' then turns itself off.
        If GartaZosConfiguration.RequireInit = True Then
            _initialized = False
            GartaZosConfiguration.RequireInit = False
        End If

        ' forceReset wipes the stored remembered credentials and skips both early returns below,
        ' so the login always runs again.
        If forceReset Then
            Dim centralPointBl As New CentralPointBL(SessionVariables.ServiceManager)
            centralPointBl.SetCredentialKeepMe(String.Empty, String.Empty, String.Empty, String.Empty)
        Else
            ' After a failed connection, a retry without forceReset is refused unless a login
            ' token is still stored.
            If _connectionFailed AndAlso String.IsNullOrEmpty(GartaZosConfiguration.LoginToken) Then
                _logger.LogError("Init - The connection failed and forceReset was not required. The login token is null or empty.")
                Return False
            ElseIf _initialized Then
                Return True
            End If
        End If

        Try
            ' On failure the locals are cleared again. The error is logged only when the user did
            ' not cancel, so a canceled login window writes no error.
            If Not IsAuthenticated2(domain, userName, passWord, code, True, centralPointPath, webServerUrl) Then
                ResetLocals()
                If _loginCanceled = False Then
                    _logger.LogError("Init - The authentication failed. User: {userName}, Domain: {domain}, Cp Path: {centralPointPath}, WebServerUrl: {webServerUrl}", userName, domain, centralPointPath, webServerUrl)
                End If
                Return False
            End If

            ' The per-user business objects and the environment and catalog lists depend on the
            ' login, so they are built only after authentication succeeds.
            SessionVariables.UserID = _loginUserId
            _slcBL = New SliceControllerBL(SessionVariables.ServiceManager)
            FillEnvironmentList()
            FillCatalogList()
            _proxy = New Service.QryService

            Try
                Dim errorMsg As String = String.Empty
                ' The proxy login decides the final state: success marks the session initialized
                ' and switches the thread culture, while failure marks the connection failed and
                ' shows the server's message.
                If _proxy.InitializeLogin(GartaZosConfiguration.LoginToken, _loginUserId, errorMsg) Then
                    Thread.CurrentThread.CurrentCulture = CultureSettings.CaltetixDefaultCulture
                    _connectionFailed = False
                    _initialized = True
                    Return True
                Else
                    _connectionFailed = True
                    _initialized = False
                    _logger.LogError("Init - Failed to initialize login. {ErrorMessage}", errorMsg)
                    Cyrino.Basics.Resources.MessageBox.Show(errorMsg, My.Application.Info.ProductName)
                    Return False
                End If
            Catch ex As Exception
                _connectionFailed = True
                _initialized = False
                Cyrino.Basics.Resources.MessageBox.Show(ex.Message, My.Application.Info.ProductName)
                _logger.LogError(ex, "Init - Unhandled exception in InitializeLogin.")
                Return False
            End Try
        Catch ex As Exception
            _logger.LogError(ex, "Init - Unhandled exception.")
            _connectionFailed = True
            _initialized = False
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Token login without the login window. It succeeds only when the service confirms the stored
    ''' token, the returned user name and central point path both equal the arguments exactly, and
    ''' the proxy login succeeds.
    ''' </summary>
    Public Function AuthenticateWithToken(username As String, token As String, code As String, centralPointPath As String, webServerUrl As String) As Boolean
        Dim centralPointBl As New CentralPointBL(SessionVariables.ServiceManager)
        Dim centralPoint As CentralPointEntityForExcelAddIn = Nothing
        Dim user As UserEntity = Nothing
        Dim isAutoLogin As Boolean = False
        Dim errorMessage As String = Nothing

        ' Any code other than the fixed value ends the call before any state changes.
        If code <> "12345" Then
            Return False
        End If
        ' Product code and distribution flag are set before the remaining checks, so they stay set
        ' even when the login below fails.
        _productID = "0812" 'Distribution
        DataHelper.IsDistribution = True

        _logger.LogInformation("AuthenticateWithToken - Starting.")

        'set up WebServerUrl
        If Not String.IsNullOrEmpty(webServerUrl) Then
            'set up the web server url
            If Not GartaZosConfiguration.SetWebServerUrl(webServerUrl) Then
                'If setting the url fails, return false
                'The setter is logging the error
                Return False
            End If
        End If
        ' Token and user name are stored before the connection check runs, and they stay stored if
        ' that check fails.
        GartaZosConfiguration.LoginToken = token
        GartaZosConfiguration.Username = username

        ' The = comparisons on user name and path are case-sensitive under the default binary
        ' string comparison.
        If centralPointBl.AscertainConnectionForExcel(centralPoint, user, isAutoLogin, errorMessage) AndAlso user.UserName = username AndAlso centralPoint.Path = centralPointPath Then
            GartaZosConfiguration.CentralPointPath = centralPoint.Path

            _proxy = New Service.QryService
            Dim loginErrorMessage = String.Empty

            If _proxy.InitializeLogin(token, user.ID, loginErrorMessage) Then
                _connectionFailed = False
                _initialized = True
                ' A token refused before this one raised RequireInit; this session is new, so the
                ' next Init keeps it.
                GartaZosConfiguration.RequireInit = False
                DataHelper.IsViewerOnly = user.IsViewerOnly
                SetLoginContext(token, centralPoint, username, Nothing, user.ID, _productID, Nothing)
                Thread.CurrentThread.CurrentCulture = CultureSettings.CaltetixDefaultCulture
                ' As in Init: UserID must be set before the environment and catalog lists are filled.
                SessionVariables.UserID = user.ID
                _slcBL = New SliceControllerBL(SessionVariables.ServiceManager)
                ' The user's rights, loaded as after the login window (IsAuthenticated2).
                Dim sec As New Security2BL(SessionVariables.ServiceManager)
                ' Processes, security officer status and add-in permissions are loaded here,
                ' before the lists are filled.
                _availableProcessesForUser = sec.GetProcessesAvailableToUser()
                _isSecurityOfficer = sec.IsSecurityOfficer(_isUserDomain)
                _permissions = centralPointBl.GetAddinPermissions()
                FillEnvironmentList()
                FillCatalogList()
                _logger.LogInformation("AuthenticateWithToken - Success.")
                Return True
            Else
                ' A proxy refusal leaves the stored token and user name in place, but marks the
                ' connection failed for Init's early return.
                _connectionFailed = True
                _initialized = False
                _logger.LogError("AuthenticateWithToken - Failed to initiate login. {ErrorMessage}", loginErrorMessage)
                Return False
            End If
        End If
        _logger.LogError("AuthenticateWithToken - Failed to authenticate the user.")
        Return False
    End Function

    ''' <summary>
    ''' Returns the raw ssoMode app setting, or Nothing when it is absent.
    ''' </summary>
    Public Function GetAuthenticationType() As String
        Return ConfigurationManager.AppSettings("ssoMode")
    End Function

    Public Sub OpenReleaseNotes()
        ' Init must succeed first, since the server version lookup needs a session.
        If Init() Then
            Dim result = If(SessionVariables.IsSage, "https://onlinehelp.partner.example", "https://onlinehelp.vendor.example")
            Dim drataliaVersion = GetDrataliaVersionForExcelAddin()
            Dim currentUserCulture = SessionVariables.ServiceManager.GetService(Of IUserSettingsManager)().GetSetting(UserSettingTypes.Language)
            ' A null language setting makes the null-conditional chain yield Nothing, which If
            ' treats as false; any culture containing "fr", such as "fr-CA", adds the French path.
            If currentUserCulture?.ToLowerInvariant()?.Contains("fr") Then
                result += "/fr"
            End If

            ' For example, Version "5.1" with BuildDigits {"5","1","3","7"} gives fullVersion
            ' "5.1.R3" and the path "/5.1.R3/resources/release-notes/Version%205.1/51R3". A "dev"
            ' version or another digit count falls back to the general release-notes page.
            If drataliaVersion.BuildDigits.Length = 4 AndAlso Not drataliaVersion.Version.ToLowerInvariant().Equals("dev") Then
                Dim specificRelease = drataliaVersion.BuildDigits(2)
                Dim fullVersion = $"{drataliaVersion.Version}.R{specificRelease}"

                result += String.Format("/{0}/resources/release-notes/Version%20{1}/{2}", fullVersion, drataliaVersion.Version, fullVersion.Replace(".", ""))
            Else
                result += "/release-notes"
            End If

            ' UseShellExecute lets the operating system open the address in the default browser.
            Dim processStartInfo = New ProcessStartInfo(result) With {
                .UseShellExecute = True
            }
            Process.Start(processStartInfo)
        End If
    End Sub

    Public Sub OpenDownloadLatest()
        If Init() Then
            Dim result = If(SessionVariables.IsSage, _seiBaseBuildsLink, _drataliaBaseBuildsLink)
            Dim fileName = If(SessionVariables.IsSage, "SEI Excel Add-in.exe", "Dratalia Excel Add-in.exe")

            Try
                Dim drataliaVersion = GetDrataliaVersionForExcelAddin()
                ' The third build digit is the release when there are four digits, otherwise the
                ' Release field is used. For example, Version "5.1" with digits {"5","1","3","7"}
                ' gives base/5.1/3/ followed by the escaped file name, with spaces as %20.
                Dim specificRelease = If(drataliaVersion.BuildDigits.Length = 4, drataliaVersion.BuildDigits(2), drataliaVersion.Release)
                result = String.Format("{0}/{1}/{2}/{3}", result, drataliaVersion.Version, specificRelease, Uri.EscapeDataString(fileName))
                Dim processStartInfo = New ProcessStartInfo(result) With {
                    .UseShellExecute = True
                }

                Process.Start(processStartInfo)
            Catch ex As Exception
                _logger.LogError(ex, "Unable to open the Excel Add-in download link.")
            End Try
        End If

    End Sub

    Public Function IsNewVersionAvailable() As Boolean
        ' Blocks the calling thread until the async check completes.
        Return IsNewVersionAvailableAsync().GetAwaiter.GetResult
    End Function
    ''' <summary>
    ''' Get if latest version available is different than the version in comparedToVersion object
    ''' </summary>
    Private Function IsNewVersionAvailable(comparedToVersion As JObject) As Boolean
        Dim appVersionInfo As JObject = Nothing
        If LoginWindow.TryGetApplicationVersionInfoObject(appVersionInfo) AndAlso comparedToVersion IsNot Nothing Then

            Dim localExcelAddInVersion = appVersionInfo.Value(Of String)("Version")
            Dim localExcelAddInRelease = appVersionInfo.Value(Of String)("Release")
            Dim localExcelAddInBuild = appVersionInfo.Value(Of String)("Build")

            Dim comparedExcelAddInVersion = comparedToVersion.Value(Of String)("Version")
            Dim comparedExcelAddInRelease = comparedToVersion.Value(Of String)("Release")
            Dim comparedExcelAddInBuild = comparedToVersion.Value(Of String)("Build")

            Return Not String.Equals(localExcelAddInVersion, comparedExcelAddInVersion, StringComparison.Ordinal) OrElse
                   Not String.Equals(localExcelAddInRelease, comparedExcelAddInRelease, StringComparison.Ordinal) OrElse
                   Not String.Equals(localExcelAddInBuild, comparedExcelAddInBuild, StringComparison.Ordinal)

        Else
            Return False
        End If
    End Function
    Private Function CompareDrataliaToAddinVersion(drataliaVersion As DrataliaVersionInfoResponse) As Boolean
        Dim appVersionInfo As JObject = Nothing
        If LoginWindow.TryGetApplicationVersionInfoObject(appVersionInfo) AndAlso drataliaVersion IsNot Nothing Then
            Dim localExcelAddInBuild = appVersionInfo.Value(Of String)("Build")

            Dim excelAddInBuildDigits = localExcelAddInBuild?.Split(".")

            Dim mainRelease As Integer
            Dim specificRelease As Integer
            Dim drataliaMainRelease As Integer
            Dim drataliaSpecificRelease As Integer
            Dim isDrataliaNewer = False

            ' Any build that does not have exactly four parts, or any part that is not numeric,
            ' leaves isDrataliaNewer False.
            If excelAddInBuildDigits IsNot Nothing AndAlso
                excelAddInBuildDigits.Length = 4 AndAlso
                drataliaVersion.BuildDigits.Length = 4 AndAlso
                Integer.TryParse(excelAddInBuildDigits(0), mainRelease) AndAlso
                Integer.TryParse(excelAddInBuildDigits(2), specificRelease) AndAlso
                Integer.TryParse(drataliaVersion.BuildDigits(0), drataliaMainRelease) AndAlso
                Integer.TryParse(drataliaVersion.BuildDigits(2), drataliaSpecificRelease) Then

                isDrataliaNewer = drataliaMainRelease > mainRelease OrElse (
                    drataliaMainRelease = mainRelease AndAlso
                    drataliaSpecificRelease > specificRelease
                )

            End If

            Return isDrataliaNewer
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Get The Dratalia version with specified general version and release for the Excel Add-in
    ''' </summary>
    Private Function GetDrataliaVersionForExcelAddin() As DrataliaVersionInfoResponse
        ' The server's answer wins. If the lookup throws, the fresh object is filled with the
        ' local add-in's Version, Release and Build, which stay empty strings when the local info
        ' could not be read either.
        Dim drataliaVersionInfo As DrataliaVersionInfoResponse = New DrataliaVersionInfoResponse()
        Dim localExcelAddInVersion = String.Empty
        Dim localExcelAddInRelease = String.Empty
        Dim localExcelAddInBuild = String.Empty
        Try
            Dim appVersionInfo As JObject = Nothing
            If LoginWindow.TryGetApplicationVersionInfoObject(appVersionInfo) Then
                localExcelAddInVersion = appVersionInfo.Value(Of String)("Version")
                localExcelAddInRelease = appVersionInfo.Value(Of String)("Release")
                localExcelAddInBuild = appVersionInfo.Value(Of String)("Build")
            End If

            Dim centralPointBl As New CentralPointBL(SessionVariables.ServiceManager)
            drataliaVersionInfo = centralPointBl.GetDrataliaVersionInfo()
        Catch ex As Exception
            drataliaVersionInfo.Version = localExcelAddInVersion
            drataliaVersionInfo.Release = localExcelAddInRelease
            drataliaVersionInfo.Build = localExcelAddInBuild
            _logger.LogError(ex, "Error occurs While getting dratalia version for Excel Add-in download.")
        End Try
        Return drataliaVersionInfo
    End Function


    ''' <summary>
    ''' Stores the address in _preInitCentralPointUrl; GetInitCentralPointUrl does not read this
    ''' field.
    ''' </summary>
    Public Sub SetInitCentralPointUrl(url As String)
        _preInitCentralPointUrl = url
    End Sub

    ''' <summary>
    ''' Returns the path of the central point held in _loginCentralPoint, or an empty string while
    ''' that is Nothing, for example after ResetLocals.
    ''' </summary>
    Public Function GetInitCentralPointUrl() As String
        If _loginCentralPoint Is Nothing Then
            Return String.Empty
        End If
        Return _loginCentralPoint.Path
    End Function

    ''' <summary>
    ''' The comparison ignores case, and the trailing space lets the result prefix a product name
    ''' directly.
    ''' </summary>
    Public Function GetBranding() As String
        Dim isSage As String = ConfigurationManager.AppSettings("IsSage")
        If isSage.ToLowerInvariant.Equals("true") Then
            Return "SEI "
        Else
            Return "Dratalia "
        End If
    End Function
End Class
