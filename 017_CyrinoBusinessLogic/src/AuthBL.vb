Imports Cyrino.DataAccess
Imports BICoreModels.ViewModels
Imports Dratalia.Interfaces

''' <summary>
''' Single sign-on settings of a central point, read before sign-in.
''' </summary>
Public Class AuthBL

    Private ReadOnly _dal As AuthDAL

    Public Sub New(ByVal serviceManager As IServiceManager)
        ' Both calls run before sign-in, so no login token is passed. The DAL's trace of a failure
        ' stays in its EventEntity, which this class does not expose.
        _dal = New AuthDAL(serviceManager)
    End Sub

    Public Function GetAuthServiceConfigAnonymously(ByVal cpPath As String, ByVal serviceId As String) As BaseAuthServiceViewModel
        Return _dal.GetAuthServiceConfigAnonymously(cpPath, serviceId)
    End Function

    Public Function GetAuthServiceUserNameAnonymously(ByVal cpPath As String, ByVal serviceId As String, ByVal userIdentifierValue As String) As String
        ' userIdentifierValue is handed on as the external user identifier; the result is Nothing
        ' when the server reports failure.
        Return _dal.GetAuthServiceUserNameAnonymously(cpPath, serviceId, userIdentifierValue)
    End Function

End Class
