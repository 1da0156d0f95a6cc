' Fetches the environments the current user is authorized for from the environment client. It
' returns them either as raw entities or mapped to EnvironmentInfo keyed by environment ID,
' storing the response's event entity on the instance.
Imports Cyrino.Info
Imports Dratalia.ResourcesManager
Imports BICoreModels.ServiceModels
Imports BICoreModels.BusinessEntities

Public Class EnvironmentDAL
    Inherits BaseDAL

    Public Sub New(serviceManager As Dratalia.Interfaces.IServiceManager)
        MyBase.New(serviceManager)
    End Sub

#Region "OperationMethodsObject"

#Region "Utility Functions"
    ''' <summary>
    ''' ShortDescription becomes the nickname and Description becomes the label.
    ''' </summary>
    Private Function FillObjectInfo(ByVal envInfo As BICoreModels.BusinessEntities.EnvironmentEntity) As EnvironmentInfo
        Dim loRet As New EnvironmentInfo
        loRet.EnvironmentID = envInfo.ID
        loRet.EnvironmentNickname = envInfo.ShortDescription
        loRet.EnvironmentLabel = envInfo.Description
        Return loRet
    End Function
#End Region

#Region "GetAllObjects"
    ''' <summary>
    ''' Returns the service entities unmapped; no success flag is checked here.
    ''' </summary>
    Public Function GetAllEnvAndDataSource() As List(Of EnvironmentEntity)
        Dim response = environmentClient.LoadUserAuthorizedEnvironments
        eventEntity = response.EventEntity
        Return response.Environments.ToList
    End Function

    Public Function GetAllObjects() As Dictionary(Of String, EnvironmentInfo)
        Dim loRet As Dictionary(Of String, EnvironmentInfo)
        Dim collRet As New Dictionary(Of String, EnvironmentInfo)
        Try
            Dim response = environmentClient.LoadUserAuthorizedEnvironments
            ' ToList runs before eventEntity is stored, so a failure here leaves the previous
            ' event entity in place.
            Dim envInfos As List(Of EnvironmentEntity) = response.Environments.ToList
            eventEntity = response.EventEntity
            If envInfos IsNot Nothing Then
                For Each env In envInfos
                    Dim loEnvInfo As EnvironmentInfo = FillObjectInfo(env)
                    ' A repeated environment ID makes Dictionary.Add throw.
                    collRet.Add(loEnvInfo.EnvironmentID, loEnvInfo)
                Next
            End If
            If collRet.Count > 0 Then
                loRet = collRet
            Else
                ' An empty result yields Nothing, not an empty dictionary.
                loRet = Nothing
            End If
            Return loRet
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#End Region
End Class
