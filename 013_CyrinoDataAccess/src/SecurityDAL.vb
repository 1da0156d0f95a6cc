' Wraps the security and authentication service clients, and each call stores the response's
' EventEntity on the base class before interpreting the result. Three methods turn a false result
' flag into an exception carrying the last error message when errors exist, and otherwise return a
' neutral default. ResetAndSendPassword returns the raw flag instead. Values passed back through
' ByRef parameters are assigned before any result check, so callers receive them even when the
' call fails or throws.
Imports System.Runtime.CompilerServices
Imports BICoreModels.ServiceModels
Imports Dratalia.Interfaces

Public Class SecurityDAL
    Inherits BaseDAL

#Region "Constructors"
    Public Sub New(serviceManager As IServiceManager)
        MyBase.New(serviceManager)
    End Sub
#End Region

#Region "Public Methods"
    Public Function GetProcessesAvailableToUser() As List(Of String)
        Dim availableProcessesInfo As New List(Of String)
        Dim availableProcessesResponse As GetProcessesAvailableToUserResponse = securityClient.GetProcessesAvailableToUser()
        Me.EventEntity = availableProcessesResponse.EventEntity
        ' Success here depends only on the absence of errors, not on a result flag; a missing
        ' EventEntity also counts as success.
        If Me.EventEntity IsNot Nothing AndAlso Me.EventEntity.Errors.Any() Then
            Throw New Exception(Me.EventEntity.Errors.Last.Message)
        Else
            Return availableProcessesResponse.Processes.ToList()
        End If
    End Function

    Public Function GetProcessSQLRestrictions(processId As String, userId As String) As String
        Dim response As GetProcessRestrictionsResponse = securityClient.GetProcessRestrictions(processId, userId)
        Me.EventEntity = response.EventEntity
        If response.GetProcessRestrictionsResult Then
            Return response.Restrictions
        Else
            If Me.EventEntity IsNot Nothing AndAlso Me.EventEntity.Errors.Any() Then
                Throw New Exception(Me.EventEntity.Errors.Last.Message)
            Else
                ' A failure without recorded errors returns an empty string, which looks the same
                ' as having no restrictions.
                Return String.Empty
            End If
        End If
    End Function

    Public Function IsSecurityOfficer(ByRef isUserDomain As Boolean) As Boolean
        Dim response As IsSecurityOfficerResponse = securityClient.IsSecurityOfficer()
        isUserDomain = response.IsUserDomain
        Me.EventEntity = response.EventEntity
        If response.IsSecurityOfficerResult Then
            Return True
        Else
            If Me.EventEntity IsNot Nothing AndAlso Me.EventEntity.Errors.Any() Then
                Throw New Exception(Me.EventEntity.Errors.Last.Message)
            Else
                ' A failure without recorded errors reads as "not a security officer".
                Return False
            End If
        End If
    End Function

    Public Function GetProcessDisplayLevel(processId As String) As Integer
        Dim response As GetEditDisplayLevelResponse = securityClient.GetEditDisplayLevel(processId)
        Me.EventEntity = response.EventEntity
        If response.GetEditDisplayLevelResult Then
            Return response.DisplayLevel
        Else
            If Me.EventEntity IsNot Nothing AndAlso Me.EventEntity.Errors.Any() Then
                Throw New Exception(Me.EventEntity.Errors.Last.Message)
            Else
                ' A failure without recorded errors gives display level 0.
                Return 0
            End If
        End If
    End Function

    ''' <summary>
    ''' Builds the request from the arguments and never throws; callers must read the returned flag
    ''' and EventEntity to detect failure.
    ''' </summary>
    Public Function ResetAndSendPassword(ByRef isActiveDirectoryUser As Boolean, token As String, centralPointPath As String, userEmail As String, userName As String, drataliaUrl As String, isSageMode As Boolean) As Boolean
        Dim request As New ResetAndSendPasswordRequest(token, centralPointPath, userEmail, userName, drataliaUrl, isSageMode)
        Dim response As ResetAndSendPasswordResponse = authClient.ResetAndSendPassword(request)
        isActiveDirectoryUser = response.IsActiveDirectoryUser
        Me.EventEntity = response.EventEntity
        Return response.ResetAndSendPasswordResult
    End Function
#End Region

End Class
