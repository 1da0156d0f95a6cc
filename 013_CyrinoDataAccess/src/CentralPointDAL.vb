' Wraps the inherited authentication, security, central-point and data-access service clients,
' plus locally stored central-point and user settings, for the Excel add-in's sign-in flow. Most
' service methods build a request, copy each response field into a ByRef parameter, and return the
' response's result flag. Settings methods get a manager from serviceManager. Methods that change
' the central-point list load it first, change it, then save it, so the entries already stored are
' kept. The only instance state changed here is EventEntity, set by AscertainConnectionForExcel.
Imports Cyrino.Basics.Resources.MessageBox
Imports Cyrino.Info.Helper

Imports BICoreModels.Interfaces
Imports BICoreModels.BusinessEntities
Imports BICoreModels
Imports BICoreModels.ServiceModels
Imports [Shared].Objects
Imports Dratalia.Interfaces


Public Class CentralPointDAL : Inherits BaseDAL

    Public Sub New(ByVal serviceManager As Dratalia.Interfaces.IServiceManager)
        MyBase.New(serviceManager)

    End Sub

    ''' <summary>
    ''' Every ByRef output is assigned from the response whatever the result, so callers must check
    ''' the returned flag before using the access key or the new remember-me token.
    ''' </summary>
    Public Function KeepMeSignedIn(ByVal rememberMeToken As String, ByVal centralPointPath As String,
                                   ByRef accessKey As String, ByRef newRememberMeToken As String, ByRef userEntity As UserEntity,
                                   ByRef centralPoint As CentralPointEntityForExcelAddIn, ByRef isAdmin As Boolean, ByRef culture As String,
                                   ByRef licenseStatus As LicenseErrorType, ByRef loginStatus As LoginErrorType, ByRef ipAddress As String,
                                   ByRef hardwareKey As String, ByRef eventEntity As EventEntity) As Boolean
        Dim keepMeSignedInRequest = New KeepMeSignedInForExcelAddInRequest(rememberMeToken, centralPointPath)
        Dim keepMeSignedInResponse = authClient.KeepMeSignedIn(keepMeSignedInRequest)
        accessKey = keepMeSignedInResponse.AccessKey
        newRememberMeToken = keepMeSignedInResponse.RememberMeToken
        userEntity = keepMeSignedInResponse.UserEntity
        centralPoint = keepMeSignedInResponse.CentralPointForExcelAddIn
        isAdmin = keepMeSignedInResponse.IsAdmin
        culture = keepMeSignedInResponse.Culture
        licenseStatus = keepMeSignedInResponse.LicenseStatus
        loginStatus = keepMeSignedInResponse.LoginStatus
        ipAddress = keepMeSignedInResponse.IpAddress
        hardwareKey = keepMeSignedInResponse.HardwareKey
        eventEntity = keepMeSignedInResponse.EventEntity

        Return keepMeSignedInResponse.Result
    End Function

    ''' <summary>
    ''' In cloud mode the central point is looked up by host name; otherwise hostName is sent as a
    ''' path. On failure errorMessage receives the exception message before it is rethrown, so the
    ''' caller gets the text as well as the exception.
    ''' </summary>
    Public Function GetSingleObject(ByVal hostName As String, ByRef errorMessage As String) As CentralPointEntityForExcelAddIn
        Try
            Dim returnValue As New CentralPointEntityForExcelAddIn
            If _isCloud Then
                returnValue = authClient.GetByHostName(hostName).CentralPointForExcelAddIn
            Else
                Dim getByPathForExcelAddInRequest = New GetByPathForExcelAddInRequest(hostName)
                returnValue = authClient.GetByPath(getByPathForExcelAddInRequest).GetByPathForExcelAddInResult
            End If
            Return returnValue
        Catch ex As Exception
            errorMessage = ex.Message
            Throw
        End Try
    End Function

    Public Function CanIUseTheProduct(ByRef eventEntity As EventEntity) As Boolean
        Dim request = centralPointClient.CanIUseTheProduct(False)
        eventEntity = request.EventEntity
        Return request.CanIUseTheProductResult
    End Function

    Public Function PostConnectEviction(ByRef eventEntity As BICoreModels.Interfaces.IDrataliaTraceEvent) As Boolean
        Dim request = centralPointClient.PostConnectEviction()
        eventEntity = request.EventEntity
        Return request.PostConnectionEvictionResult
    End Function

    ''' <summary>
    ''' Returns the service's validation flag, and the service event is handed back through
    ''' eventEntity.
    ''' </summary>
    Public Function SQLValidateDataSource(ByVal loginToken As String, ByVal environmentId As String, ByVal dataSourceId As String, ByVal profile As IProfile, ByRef eventEntity As EventEntity) As Boolean
        Dim validateDataSourceRequest = New ValidateDataSourceRequest(loginToken, environmentId, dataSourceId)
        Dim validateDataSourceResponse = dataAccessClient.ValidateDataSource(validateDataSourceRequest)
        eventEntity = validateDataSourceResponse.EventEntity
        Return validateDataSourceResponse.ValidateDataSourceResult
    End Function
    ''' <summary>
    ''' Sends the profile as the server credentials for one data source in one environment; only the
    ''' event is returned.
    ''' </summary>
    Public Sub SetEnvironmentDataSourceProfile(ByVal loginToken As String, ByVal environmentId As String, ByVal dataSourceId As String, ByVal profile As IProfile, ByRef eventEntity As EventEntity)
        Dim setServerCredentialsRequest = New SetServerCredentialsRequest(loginToken, environmentId, dataSourceId, profile)
        eventEntity = dataAccessClient.SetServerCredentials(setServerCredentialsRequest).EventEntity
    End Sub

    ''' <summary>
    ''' PreserveRememberMe tells the logout request whether to keep the remember-me token while it
    ''' ends the login token's session.
    ''' </summary>
    Public Function LogoutConcurrentUser(ByVal loginToken As String, ByVal preserveRememberMe As Boolean, ByRef eventEntity As BICoreModels.Interfaces.IDrataliaTraceEvent) As Boolean

        Dim logoutRequest As New LogoutRequest With {.LoginToken = loginToken,
                                                     .PreserveRememberMe = preserveRememberMe}

        Dim logoutResponse = authClient.Logout(logoutRequest)
        eventEntity = logoutResponse.EventEntity
        Return logoutResponse.LogoutResult
    End Function

    ''' <summary>
    ''' Returns whatever the settings manager loads.
    ''' </summary>
    Public Function GetCentralPoints(Optional ByVal centralPointURL As String = "") As List(Of BICoreModels.Interfaces.ICentralPointSettings)
        Dim cpsManager = serviceManager.GetService(Of ICentralPointSettingsManager)
        Return cpsManager.LoadSettings()
    End Function

    Public Sub AddCentralPoints(ByVal cp As BICoreModels.Interfaces.ICentralPointSettings)
        Dim cpsManager = serviceManager.GetService(Of ICentralPointSettingsManager)
        ' Loading first means the saved file holds the existing entries plus the new one, which is
        ' keyed by its Path.
        cpsManager.LoadSettings()
        cpsManager.Add(cp, cp.Path)
        cpsManager.SaveSettings()
    End Sub

    Public Sub RemoveCentralPoints(ByVal cp As BICoreModels.Interfaces.ICentralPointSettings)
        Dim cpsManager = serviceManager.GetService(Of ICentralPointSettingsManager)
        cpsManager.LoadSettings()
        ' Entries are removed by Path, so the ID of the passed object plays no part.
        cpsManager.Remove(cp.Path)
        cpsManager.SaveSettings()
    End Sub

    Public Function ChangePassword(ByVal username As String, ByVal oldPassword As String, ByVal newPassword As String,
                                   ByRef passwordChangeError As String, ByRef eventEntity As BICoreModels.Interfaces.IDrataliaTraceEvent) As Boolean

        ' The login token comes from the inherited state, not from the parameters, so a session
        ' must already be established.
        Dim request = New ChangePasswordRequest(loginToken, username, oldPassword, newPassword)

        Dim response = securityClient.ChangePassword(request)

        ' The error text is copied even when the change succeeds; callers should check the
        ' returned flag first.
        passwordChangeError = response.Error
        eventEntity = response.EventEntity

        Return response.ChangePasswordResult
    End Function
    ''' <summary>
    ''' Stores the remember-me token, central-point path, sign-in domain and language as separate
    ''' user settings.
    ''' </summary>
    Public Sub SetCredentialKeepMe(ByVal token As String, ByVal domain As String, ByVal cpPath As String, ByVal language As String)
        Dim userSettingsManager = serviceManager.GetService(Of IUserSettingsManager)
        userSettingsManager.StoreSetting(UserSettingTypes.Token, token)
        userSettingsManager.StoreSetting(UserSettingTypes.KeepMeCpPath, cpPath)
        userSettingsManager.StoreSetting(UserSettingTypes.KeepMeSignDomain, domain)
        userSettingsManager.StoreSetting(UserSettingTypes.Language, language)
    End Sub
    ''' <summary>
    ''' Reads the token, central-point path and language back. A setting that is absent leaves the
    ''' caller's value unchanged. The language is lower-cased. Errors are shown in a message box,
    ''' using the inner exception's message when there is one, rather than thrown. Nothing happens
    ''' when serviceManager is Nothing.
    ''' </summary>
    Public Sub GetCredentialKeepMe(ByRef token As String, ByRef cpPath As String, ByRef language As String)

        If serviceManager IsNot Nothing Then
            Try
                Dim userSettingsManager = serviceManager.GetService(Of IUserSettingsManager)
                If userSettingsManager.GetSetting(UserSettingTypes.Token) IsNot Nothing Then
                    token = userSettingsManager.GetSetting(UserSettingTypes.Token)
                End If
                If userSettingsManager.GetSetting(UserSettingTypes.KeepMeCpPath) IsNot Nothing Then
                    cpPath = userSettingsManager.GetSetting(UserSettingTypes.KeepMeCpPath)
                End If

                If userSettingsManager.GetSetting(UserSettingTypes.Language) IsNot Nothing Then
                    language = userSettingsManager.GetSetting(UserSettingTypes.Language).ToLower
                End If
            Catch ex As Exception
                Show(If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message), My.Application.Info.ProductName)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' IDs are compared without regard to case. Every stored entry is updated: matches become
    ''' default and all others are cleared. If no ID matches, no entry is left as default. All
    ''' changes are saved once at the end.
    ''' </summary>
    Public Sub SetDefaultCentralPoints(ByVal cp As BICoreModels.Interfaces.ICentralPointSettings)
        Dim cpsManager = serviceManager.GetService(Of ICentralPointSettingsManager)
        Dim listCentralPoints As List(Of ICentralPointSettings) = cpsManager.LoadSettings()
        For Each lcp In listCentralPoints
            If lcp.ID.ToLower = cp.ID.ToLower Then
                lcp.IsDefault = True
            Else
                lcp.IsDefault = False
            End If
            cpsManager.Update(lcp, lcp.Path)

        Next
        cpsManager.SaveSettings()
    End Sub


    ''' <summary>
    ''' Maps each add-in feature name in pList to whether the server grants it. If the call fails or
    ''' returns no permission list, the dictionary comes back empty rather than all False. For
    ''' example, a server list of "PIVOT_TABLE" and "ADMIN" gives PIVOT_TABLE True, every other
    ''' pList name False, and ADMIN is dropped. Names are compared with default string equality,
    ''' which is case-sensitive.
    ''' </summary>
    Public Function GetAddinPermissions(ByRef eventEntity As BICoreModels.Interfaces.IDrataliaTraceEvent) As Dictionary(Of String, Boolean)

        'Permissions.FORMULA_WIZARD string = FORMULA_WIZARD in excel add-in
        Dim permissions = New Dictionary(Of String, Boolean)
        Dim pList As String() = {"FORMULA_WIZARD", "FORMULA_DRILL_DOWN", "LINK_TO_FORMULA", "PIVOT_TABLE", "DUPLICATOR", "DATA_EXTRACTION", "REFERENCE_CONFIGURATION",
                          "OPEN_VIEW_FROM_ADDIN", "DATA_ENTRY_FROM_ADDIN", "PROMPT_ADDIN",
                          "QUICK_PROMPT", "PROCESS_CONFIGURATION", "ENVIRONMENT_CONFIGURATION",
                          "REFRESH_FORMULAS", "EXCEL_ADDIN_PIVOT_TABLE_REFRESH", "EXCEL_ADDIN_DATA_EXTRACTION_REFRESH", "EXCEL_ADDIN_STATIC_COPY", "EXCEL_ADDIN_CHANGE_PASSWORD", "REPORTING_TREE_SELECTOR", "REPORTING_TREE_NODE_SELECTOR", "REPORTING_TREE_DUPLICATOR"}

        Dim request = securityClient.GetGlobalPermissions()
        Dim permList As List(Of String) = If(request.Permissions Is Nothing, Nothing, request.Permissions.ToList())
        eventEntity = request.EventEntity
        If request.GetGlobalPermissionsResult AndAlso Not permList Is Nothing Then
            permList = permList.Intersect(pList).ToList()
            For Each perm In pList
                If permList.Contains(perm) Then
                    permissions.Add(perm, True)

                Else
                    permissions.Add(perm, False)

                End If
            Next
        End If
        Return permissions

    End Function
    Public Function Connect(ByVal cp As CentralPointEntityForExcelAddIn, ByVal domain As String, ByVal userName As String,
                            ByVal passWord As String, ByVal productId As String, ByVal isSageMode As Boolean,
                            ByVal language As String, ByVal rememberMe As Boolean,
                            ByRef isEvictionNeeded As Boolean, ByRef licenseWillExpire As Boolean, ByRef daysLeft As Integer,
                            ByRef accessKey As String, ByRef isAdmin As Boolean, ByRef culture As String, ByRef hasUpdateToDo As Boolean, ByRef licenseStatus As LicenseErrorType,
                            ByRef loginStatus As LoginErrorType, ByRef email As String, ByRef userType As UserType, ByRef rememberMeToken As String,
                            hostname As String, Optional ByVal signLicenseAgreement As Boolean = False) As Boolean
        ' Sends credentials, product, host and remember-me choices in one authentication request.
        ' signLicenseAgreement is False unless the caller passes it.
        Dim request As New ConnectForExcelWithRememberMeRequest With
        {
            .CpPath = cp.Path,
            .Domain = domain,
            .User = userName,
            .Password = passWord,
            .ProductId = productId,
            .IsSageMode = isSageMode,
            .HostName = hostname,
            .Language = language,
            .RememberMe = rememberMe,
            .SignLicenseAgreement = signLicenseAgreement
        }
        Dim response = authClient.AuthenticateWithRememberMe(request)

        ' Each output is copied from the response regardless of the result, including eviction,
        ' licence and remember-me details the caller may act on next.
        isEvictionNeeded = response.IsEvictionNeeded
        licenseWillExpire = response.LicenseWillExpire
        daysLeft = response.DaysLeft
        accessKey = response.AccessKey
        isAdmin = response.IsAdmin
        culture = response.Culture
        hasUpdateToDo = response.HasUpdateToDo
        licenseStatus = response.LicenseStatus
        loginStatus = response.LoginStatus
        email = response.UserEmail
        userType = response.UserType
        rememberMeToken = response.RememberMeToken
        Return response.Result
    End Function


    ''' <summary>
    ''' cp is overwritten with the response's central point whenever it is passed, even when the
    ''' token is not valid.
    ''' </summary>
    Public Function IsTokenValid(ByVal loginToken As String, ByVal userName As String, Optional ByRef cp As CentralPointEntityForExcelAddIn = Nothing) As Boolean
        Dim request As New IsTokenValidForExcelAddInRequest(loginToken, userName)

        Dim response = authClient.IsTokenValid(request)
        cp = response.CentralPointForExcelAddIn
        Return response.Result
    End Function

    ''' <summary>
    ''' The URL comes from DataHelper.WebURL and gets a trailing slash when it lacks one; for
    ''' example "host/viewer" becomes "host/viewer/". Nothing is returned unchanged, and an empty
    ''' string becomes "/".
    ''' </summary>
    Public Function GetViewerURL(ByRef cp As CentralPointEntityForExcelAddIn) As String

        Dim viewerURL = DataHelper.WebURL
        If viewerURL IsNot Nothing Then
            If Microsoft.VisualBasic.Right(viewerURL, 1) <> "/" Then
                viewerURL = viewerURL & "/"
            End If
        End If
        Return viewerURL

    End Function
    ''' <summary>
    ''' Returns Nothing when the service reports failure.
    ''' </summary>
    Public Function GetCentralPointDescription() As CentralPointDescription
        Dim response = authClient.GetCentralPointDescription()
        If response.Result Then
            Return response.CentralPointDescription
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Unlike the other service methods, the event is stored in the instance's EventEntity rather
    ''' than returned through a parameter.
    ''' </summary>
    Public Function AscertainConnectionForExcel(ByRef centralPoint As BICoreModels.BusinessEntities.CentralPointEntityForExcelAddIn,
                       ByRef user As BICoreModels.BusinessEntities.UserEntity, ByRef isAdmin As Boolean, ByRef culture As String) As Boolean
        Dim response = centralPointClient.AscertainConnection()

        centralPoint = response.CentralPointForExcelAddIn
        user = response.UserEntity
        Me.EventEntity = response.EventEntity
        isAdmin = response.IsAdmin
        culture = response.Culture
        Return response.Result
    End Function
    ''' <summary>
    ''' Returns the session information response exactly as the central-point client gives it.
    ''' </summary>
    Public Function GetDrataliaVersionInfo() As BICoreModels.ServiceModels.DrataliaVersionInfoResponse
        Return centralPointClient.GetSessionInfo()
    End Function

End Class
