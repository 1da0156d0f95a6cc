Imports BICoreModels.BusinessEntities

Public Class AppLinksDAL
    Inherits BaseDAL

#Region "Constructors"
    Public Sub New(serviceManager As Dratalia.Interfaces.IServiceManager)
        MyBase.New(serviceManager)
    End Sub
#End Region

    ''' <summary>
    ''' The app links of the central point. Service errors are only stored in EventEntity.
    ''' </summary>
    Public Function GetAllObjects() As List(Of AppLinkEntity)
        Dim response = appLinkClient.LoadAppLinks()

        Me.EventEntity = response.EventEntity
        Return If(response.Applinks, {}).ToList
    End Function

End Class
