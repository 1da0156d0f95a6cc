' Security business layer that passes each security query unchanged to a SecurityDAL built from
' the given service manager. It holds no state of its own besides that data object. Results, and
' any values set through ByRef arguments, come straight from the data layer.
Imports System.ComponentModel

Imports System.Security.Cryptography
Imports Cyrino.DataAccess
Imports Dratalia.Interfaces

''' -----------------------------------------------------------------------------
''' Project	 : Cyrino.BusinessLogic
''' Class	 : Security2BL
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' Business logic for security where users can (one day) be controlled.
''' </summary>
''' -----------------------------------------------------------------------------
Public Class Security2BL

    ''' <summary>
    ''' Created once in the constructor and reused by every call, so all calls go through the same
    ''' service manager.
    ''' </summary>
    Private ReadOnly _objDAL As SecurityDAL

    Public Sub New(ByVal serviceManager As IServiceManager)
        Me._objDAL = New SecurityDAL(serviceManager)
    End Sub

    Public Function GetProcessesAvailableToUser() As List(Of String)
        Return Me._objDAL.GetProcessesAvailableToUser()
    End Function

    ''' <summary>
    ''' Returns the SQL restriction text for one user on one process, exactly as the data layer
    ''' produces it.
    ''' </summary>
    Public Function GetProcessSQLRestrictions(ByVal processId As String, ByVal userId As String) As String
        Return Me._objDAL.GetProcessSQLRestrictions(processId, userId)
    End Function

    ''' <summary>
    ''' isUserDomain is passed ByRef, so whatever the data layer assigns to it reaches the caller
    ''' alongside the Boolean result.
    ''' </summary>
    Public Function IsSecurityOfficer(ByRef isUserDomain As Boolean) As Boolean
        Return Me._objDAL.IsSecurityOfficer(isUserDomain)
    End Function

    Public Function GetProcessDisplayLevel(ByVal processId As String) As Integer
        Return Me._objDAL.GetProcessDisplayLevel(processId)
    End Function

    ''' <summary>
    ''' isActiveDirectoryUser is ByRef, so the caller learns through it what the data layer found.
    ''' The other arguments are forwarded in the same order.
    ''' </summary>
    Public Function ResetAndSendPassword(ByRef isActiveDirectoryUser As Boolean, ByVal token As String, ByVal centralPointPath As String, ByVal userEmail As String, ByVal userName As String, ByVal drataliaUrl As String, ByVal isSageMode As Boolean) As Boolean
        Return Me._objDAL.ResetAndSendPassword(isActiveDirectoryUser, token, centralPointPath, userEmail, userName, drataliaUrl, isSageMode)
    End Function

End Class
