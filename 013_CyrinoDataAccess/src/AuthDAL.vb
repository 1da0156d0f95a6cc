Imports BICoreModels.ServiceModels
Imports BICoreModels.ViewModels
Imports Dratalia.Interfaces

''' <summary>
''' The single sign-on services of a central point, asked before the user has a session.
''' </summary>
Public Class AuthDAL
    Inherits BaseDAL

    Public Sub New(serviceManager As IServiceManager)
        MyBase.New(serviceManager)
    End Sub

    ''' <summary>
    ''' Nothing when the server reports failure.
    ''' </summary>
    Public Function GetAuthServiceConfigAnonymously(cpPath As String, serviceId As String) As BaseAuthServiceViewModel
        Dim response = authServiceClient.GetAuthServiceConfigAnonymously(New GetAuthServiceConfigAnonymouslyRequest(cpPath, serviceId))
        Me.EventEntity = response.EventEntity
        Return If(response.GetAuthServiceConfigAnonymouslyResult, response.AuthService, Nothing)
    End Function

    ''' <summary>
    ''' The user name mapped to the identity provider's user; Nothing when the server reports failure.
    ''' </summary>
    Public Function GetAuthServiceUserNameAnonymously(cpPath As String, serviceId As String, externalUserIdentifier As String) As String
        Dim response = authServiceClient.GetAuthServiceUserNameAnonymously(New GetAuthServiceUserNameAnonymouslyRequest(cpPath, serviceId, externalUserIdentifier))
        Me.EventEntity = response.EventEntity
        Return If(response.GetAuthServiceUserNameAnonymouslyResult, response.DrataliaUserName, Nothing)
    End Function

End Class
