' Holds per-process central point state: a map from login token to user ID, and a cache of
' environments keyed by lowercased URL, "___" and lowercased environment ID. InitializeLogin and
' GetCentralPointKeySilent register the token on the shared Instance and then initialize the user
' in SecurityAppBlock, so IsValidLoginTokenAndGetUsername can later resolve it. LoadCentralPoint
' fills the environment cache once, until ClearCentralPoint empties the loaded list. After that,
' TryGetEnvironment reads from the cache. Failures are returned through a localized ByRef
' errorMessage and logged, not rethrown.
Imports System.Collections.Generic
Imports Cyrino.Info
Imports BICoreModels.BusinessEntities
Imports Cyrino.BusinessLogic
Imports BICoreModels.Interfaces
Imports Microsoft.Extensions.Logging
Imports Cyrino.Basics.Logger
Imports Dratalia.SharedResources
Public Class CentralPointAppBlock

    ''' <summary>
    ''' Built when the class is first used, so the session's service manager must already supply an
    ''' ILoggerFactory at that point.
    ''' </summary>
    Public Shared ReadOnly Instance As New CentralPointAppBlock
    Private ReadOnly _environmentList As New Dictionary(Of String, EnvironmentInfo)
    ''' <summary>
    ''' Maps a lowercased URL to its load time, written as unpadded year, month, day, hour, minute
    ''' and second joined by slashes.
    ''' </summary>
    Private ReadOnly _loadedCentralPointList As New Dictionary(Of String, String)
    ''' <summary>
    ''' Maps a login token to a user ID. The first registration of a token wins.
    ''' </summary>
    Private ReadOnly _validLoginTokens As New Dictionary(Of String, String)
    Private ReadOnly _logger As ILogger

    Public Sub New()
        Dim _loggerFactory = Session.SessionVariables.ServiceManager.GetService(Of ILoggerFactory)
        _logger = _loggerFactory.CreateLogger(Of CentralPointAppBlock)
    End Sub

    Public Function InitializeLogin(loginToken As String, userId As String, ByRef errorMessage As String) As Boolean
        Try
            ' The token goes into the shared Instance before the user is initialized. If
            ' InitializeUser throws, the token stays registered and False is returned.
            Instance.AddValidLoginToken(loginToken, userId)
            SecurityAppBlock.Instance.InitializeUser(userId)
            Return True
        Catch ex As Exception
            errorMessage = SharedResourceManager.GetString("MSG_ERR_DESCRIPTION", "", "", CStr(False), "InitializeLogin; " & ex.Message, "")
            _logger.LogError(ex, "Error in InitializeLogin")
            Return False
        End Try
    End Function

    Public Sub AddValidLoginToken(loginToken As String, userId As String)
        ' A repeated token is ignored, so its first user ID is kept.
        If Not _validLoginTokens.ContainsKey(loginToken) Then
            _validLoginTokens.Add(loginToken, userId)
        End If
    End Sub

    Public Function IsValidLoginTokenAndGetUsername(loginToken As String, ByRef userId As String) As Boolean
        ' On a miss, TryGetValue sets userId to Nothing.
        If Not _validLoginTokens.TryGetValue(loginToken, userId) Then
            Return False
        End If
        Return True
    End Function

    Public Sub LoadCentralPoint(ByRef centralPointURL As String, loginToken As String, ByRef environmentID As String, ByRef userID As String)
        ' The cache is filled only while no URL is recorded. Any later call does nothing until
        ' ClearCentralPoint runs.
        If _loadedCentralPointList.Count = 0 Then
            Dim currentDatetime As Date = Now
            _loadedCentralPointList.Remove(centralPointURL.ToLower)
            FillEnvironmentList(centralPointURL)
            ' Recording the URL here is what stops later loads.
            _loadedCentralPointList.Add(centralPointURL.ToLower, currentDatetime.Year & "/" & currentDatetime.Month & "/" & currentDatetime.Day & "/" & currentDatetime.Hour & "/" & currentDatetime.Minute & "/" & currentDatetime.Second)
        End If
    End Sub
    Public Sub ClearCentralPoint()
        ' Cached environments are kept. The next LoadCentralPoint resets the entries for its URL
        ' before refilling them.
        _loadedCentralPointList.Clear()
    End Sub
    ''' <summary>
    ''' Reads current catalogInfo in catalog list of current central point
    ''' </summary>
    ''' <param name="catalogProcessId">catalog process identifier</param>
    ''' <param name="value">catalog</param>
    ''' <returns>true if finds value, false otherwise</returns>
    ''' <remarks></remarks>
    Public Function TryGetCatalog(ByRef catalogProcessId As String, ByRef value As CatalogInfo, ByRef environmentKey As String) As Boolean
        value = CatalogBL.Instance.GetSingleObject(catalogProcessId, environmentKey)
        Return value IsNot Nothing
    End Function
    ''' <summary>
    ''' Reads current EnvironmentInfo in environment list of current central point
    ''' </summary>
    ''' <param name="environmentID">environmentKey</param>
    ''' <param name="value">environment</param>
    ''' <returns>true if finds value, false otherwise</returns>
    ''' <remarks></remarks>
    Public Function TryGetEnvironment(ByRef centralPointURL As String, ByRef environmentID As String, ByRef value As EnvironmentInfo) As Boolean
        ' Both parts are lowercased, so the lookup ignores case, matching how FillEnvironmentList
        ' builds its keys.
        If _environmentList.TryGetValue(centralPointURL.ToLower & "___" & environmentID.ToLower, value) Then
            Return True
        Else
            value = Nothing
            Return False
        End If
    End Function

    Private Sub ResetEnvironments(centralPointURL As String)
        ' Keys are gathered first because removing entries while enumerating Keys would throw
        ' InvalidOperationException.
        Dim almostSimilarKeys As New List(Of String)
        For Each similarKey As String In _environmentList.Keys
            ' Matches any key that contains "url___", not only keys that start with it.
            If similarKey.Contains(centralPointURL.ToLower & "___") Then
                almostSimilarKeys.Add(similarKey)
            End If
        Next
        For Each similarKey As String In almostSimilarKeys
            _environmentList.Remove(similarKey)
        Next
    End Sub
    Private Sub FillEnvironmentList(centralPointURL As String)
        ResetEnvironments(centralPointURL)
        ' Every environment returned by EnvironmentBL is taken, and each is filed under the given
        ' URL.
        Dim diEnvironmentList = (New EnvironmentBL(Session.SessionVariables.ServiceManager)).GetAllObjects
        For Each kvp As EnvironmentInfo In diEnvironmentList.Values
            ' Add throws ArgumentException if two environment IDs are equal after lowercasing.
            _environmentList.Add(centralPointURL.ToLower & "___" & kvp.EnvironmentID.ToLower, kvp)
        Next
    End Sub


    Public Function GetCentralPointKeySilent(centralPointURL As String, domain As String, username As String, password As String, loginToken As String, ByRef errorMessage As String, productID As String) As Boolean
        Dim outEvent As IDrataliaTraceEvent = Nothing
        Try

            ' Only on success is the token registered, under the username, and that user
            ' initialized.
            If (New CentralPointBL(Session.SessionVariables.ServiceManager)).GetCentralPointKeySilent(productID, centralPointURL, domain, username, password, loginToken, Nothing, outEvent) Then
                CentralPointAppBlock.Instance.AddValidLoginToken(loginToken, username)
                SecurityAppBlock.Instance.InitializeUser(username)
                Return True
            Else
                ' Only the last recorded error's message is reported.
                If outEvent IsNot Nothing AndAlso outEvent.Errors.Any Then
                    errorMessage = SharedResourceManager.GetString("MSG_ERR_DESCRIPTION", "", "", CStr(False), "GetCentralPointKeySilent; " & outEvent.Errors.Last.Message, "")
                    _logger.LogError("Error in GetCentralPointKeySilent: {message}", outEvent.Errors.Last.Message)
                Else
                    ' The fallback message has no detail when the call fails without recording
                    ' errors.
                    errorMessage = SharedResourceManager.GetString("MSG_ERR_DESCRIPTION", "", "", CStr(False), "GetCentralPointKeySilent;", "")
                    _logger.LogError("Error in GetCentralPointKeySilent")
                End If
                Return False
            End If
        Catch ex As Exception
            errorMessage = SharedResourceManager.GetString("MSG_ERR_DESCRIPTION", "", "", CStr(False), "GetCentralPointKeySilent; " & ex.Message, "")
            _logger.LogError(ex, "Error in GetCentralPointKeySilent")
            Return False
        End Try
    End Function
    Public Function SetEnvironmentDataSourceProfile(loginToken As String, envId As String, dataSourceId As String, profile As IProfile, ByRef errorMessage As String) As Boolean
        Dim ev As New EventEntity
        Try
            ' True here means only that the call did not throw. The filled event entity is not
            ' inspected.
            Call (New CentralPointBL(Session.SessionVariables.ServiceManager)).SetEnvironmentDataSourceProfile(loginToken, envId, dataSourceId, profile, ev)
            Return True
        Catch ex As Exception
            errorMessage = SharedResourceManager.GetString("MSG_ERR_DESCRIPTION", "", "", CStr(False), "SetEnvironmentDataSourceProfile; " & ex.Message, "")
            _logger.LogError(ex, "Error in SetEnvironmentDataSourceProfile")
            Return False
        End Try

    End Function


End Class
