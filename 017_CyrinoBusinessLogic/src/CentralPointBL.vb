Imports Cyrino.DataAccess
Imports BICoreModels
Imports BICoreModels.BusinessEntities
Imports BICoreModels.Interfaces
Imports BICoreModels.ServiceModels
Imports [Shared].Objects
Imports Dratalia.Interfaces
Imports Dratalia.SharedResources

''' <summary>
''' Sign-in, remembered sign-in, permissions and data-source checks, passed on to
''' CentralPointDAL. GetCentralPointKey and GetCentralPointKeySilent sign in without the login
''' window: the first with the remembered token, the second with the credentials given.
''' </summary>
Public Class CentralPointBL

    Private ReadOnly _serviceManager As IServiceManager
    Private ReadOnly _dal As CentralPointDAL

    Public Sub New(ByVal serviceManager As IServiceManager)
        _serviceManager = serviceManager
        _dal = New CentralPointDAL(serviceManager)
    End Sub

    Public Function IsTokenValid(ByVal loginToken As String, ByVal userName As String, Optional ByRef centralPoint As CentralPointEntityForExcelAddIn = Nothing) As Boolean
        Return _dal.IsTokenValid(loginToken, userName, centralPoint)
    End Function

    Public Function CanIUseTheProduct(ByRef eventEntity As EventEntity) As Boolean
        Return _dal.CanIUseTheProduct(eventEntity)
    End Function

    Public Function PostConnectEviction(ByRef eventEntity As IDrataliaTraceEvent) As Boolean
        Return _dal.PostConnectEviction(eventEntity)
    End Function

    Public Function LogoutConcurrentUser(ByVal loginToken As String, ByVal preserveRememberMe As Boolean, ByRef eventEntity As IDrataliaTraceEvent) As Boolean
        Return _dal.LogoutConcurrentUser(loginToken, preserveRememberMe, eventEntity)
    End Function

    Public Function SQLValidateDataSource(ByVal loginToken As String, ByVal environmentId As String, ByVal dataSourceId As String, ByVal profile As IProfile, ByRef eventEntity As EventEntity) As Boolean
        Return _dal.SQLValidateDataSource(loginToken, environmentId, dataSourceId, profile, eventEntity)
    End Function

    Public Sub SetEnvironmentDataSourceProfile(ByVal loginToken As String, ByVal environmentId As String, ByVal dataSourceId As String, ByVal profile As IProfile, ByRef eventEntity As EventEntity)
        _dal.SetEnvironmentDataSourceProfile(loginToken, environmentId, dataSourceId, profile, eventEntity)
    End Sub

    Public Sub SetCredentialKeepMe(ByVal token As String, ByVal domain As String, ByVal cpPath As String, ByVal language As String)
        _dal.SetCredentialKeepMe(token, domain, cpPath, language)
    End Sub

    ''' <summary>
    ''' The caller wants the remembered user in the third place, where the DAL hands back the
    ''' language; the user comes from the KeepMeSignUser setting. As in the DAL, an output is only
    ''' overwritten when a value is stored.
    ''' </summary>
    Public Sub GetCredentialKeepMe(ByRef token As String, ByRef cpPath As String, ByRef userId As String)
        Dim language As String = String.Empty
        _dal.GetCredentialKeepMe(token, cpPath, language)
        If _serviceManager IsNot Nothing Then
            Dim storedUser As String = _serviceManager.GetService(Of IUserSettingsManager).GetSetting(UserSettingTypes.KeepMeSignUser)
            If storedUser IsNot Nothing Then userId = storedUser
        End If
    End Sub

    ''' <summary>
    ''' False when the server refuses the session: the client raises a refusal, a refused token
    ''' among them, as ApiException.
    ''' </summary>
    Public Function AscertainConnectionForExcel(ByRef centralPoint As CentralPointEntityForExcelAddIn, ByRef user As UserEntity, ByRef isAdmin As Boolean, ByRef culture As String) As Boolean
        Try
            Return _dal.AscertainConnectionForExcel(centralPoint, user, isAdmin, culture)
        Catch ex As Global.Excel.GartaZo.ApiException
            Return False
        End Try
    End Function

    Public Function GetDrataliaVersionInfo() As DrataliaVersionInfoResponse
        Return _dal.GetDrataliaVersionInfo()
    End Function

    Public Function GetViewerURL(ByRef centralPoint As CentralPointEntityForExcelAddIn) As String
        Return _dal.GetViewerURL(centralPoint)
    End Function

    Public Function GetAddinPermissions() As Dictionary(Of String, Boolean)
        Dim eventEntity As IDrataliaTraceEvent = Nothing
        Return _dal.GetAddinPermissions(eventEntity)
    End Function

    ''' <summary>
    ''' Signs in again with the remembered token and central point path. On success loginToken gets
    ''' the new access key and the remembered token is replaced by the one the server returned.
    ''' Fails without a remembered token, and when the server refuses the sign-in or the licence.
    ''' </summary>
    Public Function GetCentralPointKey(ByVal productId As String, ByRef loginToken As String, ByRef centralPoint As CentralPointEntityForExcelAddIn, ByRef traceEvent As IDrataliaTraceEvent) As Boolean
        Dim rememberMeToken As String = String.Empty
        Dim cpPath As String = String.Empty
        Dim language As String = String.Empty
        _dal.GetCredentialKeepMe(rememberMeToken, cpPath, language)
        If String.IsNullOrEmpty(rememberMeToken) Then Return False

        Dim accessKey As String = Nothing
        Dim newRememberMeToken As String = Nothing
        Dim user As UserEntity = Nothing
        Dim isAdmin As Boolean
        Dim culture As String = Nothing
        Dim licenseStatus As LicenseErrorType
        Dim loginStatus As LoginErrorType
        Dim ipAddress As String = Nothing
        Dim hardwareKey As String = Nothing
        Dim eventEntity As EventEntity = Nothing
        Dim rc As Boolean = _dal.KeepMeSignedIn(rememberMeToken, cpPath, accessKey, newRememberMeToken, user, centralPoint, isAdmin, culture,
                                                licenseStatus, loginStatus, ipAddress, hardwareKey, eventEntity)
        traceEvent = eventEntity
        If Not rc OrElse licenseStatus <> LicenseErrorType.None Then Return False

        loginToken = accessKey
        If Not String.IsNullOrEmpty(newRememberMeToken) Then
            Dim domain As String = _serviceManager.GetService(Of IUserSettingsManager).GetSetting(UserSettingTypes.KeepMeSignDomain)
            _dal.SetCredentialKeepMe(newRememberMeToken, domain, cpPath, language)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Signs in with the credentials given, without the login window and without remember-me.
    ''' The central point is looked up from its URL first. On success loginToken gets the access
    ''' key; on failure traceEvent carries the reason.
    ''' </summary>
    Public Function GetCentralPointKeySilent(ByVal productId As String, ByVal centralPointURL As String, ByVal domain As String, ByVal userName As String, ByVal password As String,
                                             ByRef loginToken As String, ByRef centralPoint As CentralPointEntityForExcelAddIn, ByRef traceEvent As IDrataliaTraceEvent) As Boolean
        Dim errorMessage As String = String.Empty
        centralPoint = _dal.GetSingleObject(centralPointURL, errorMessage)
        If centralPoint Is Nothing Then
            traceEvent = ErrorEvent(errorMessage)
            Return False
        End If

        Dim isEvictionNeeded, licenseWillExpire, isAdmin, hasUpdateToDo As Boolean
        Dim daysLeft As Integer
        Dim accessKey As String = Nothing
        Dim culture As String = Nothing
        Dim email As String = Nothing
        Dim rememberMeToken As String = Nothing
        Dim licenseStatus As LicenseErrorType
        Dim loginStatus As LoginErrorType
        Dim userType As UserType
        Dim language As String = If(SharedResourceManager.DefaultResourceCulture?.Name, String.Empty)
        Dim rc As Boolean = _dal.Connect(centralPoint, domain, userName, password, productId, Session.SessionVariables.IsSage, language, False,
                                         isEvictionNeeded, licenseWillExpire, daysLeft, accessKey, isAdmin, culture, hasUpdateToDo, licenseStatus,
                                         loginStatus, email, userType, rememberMeToken, Environment.MachineName)
        If Not rc OrElse licenseStatus <> LicenseErrorType.None Then
            traceEvent = ErrorEvent("LoginStatus " & loginStatus.ToString() & ", LicenseStatus " & licenseStatus.ToString())
            Return False
        End If
        loginToken = accessKey
        Return True
    End Function

    Private Shared Function ErrorEvent(ByVal message As String) As IDrataliaTraceEvent
        Dim ev As New EventEntity
        ev.Errors.Add(New ErrorEntity With {.Message = message})
        Return ev
    End Function

End Class
