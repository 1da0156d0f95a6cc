' Fetches the slices of a cube through the generic resource client, naming SlicesByCubeViewModel
' as the resource type. GetAllSliceByCubeId writes the untyped resource to its ByRef argument
' before checking success, then returns True or throws with the last error message.
Imports BICoreModels.ServiceModels
Imports BICoreModels.ViewModels
Imports ORMModels.ViewModels

Public Class SliceDAL
    Inherits BaseDAL

#Region "Constructors"
    Public Sub New(serviceManager As Dratalia.Interfaces.IServiceManager)
        MyBase.New(serviceManager)
    End Sub
#End Region

#Region "Public Methods"
    Public Function GetAllSliceByCubeId(ByRef objSlices As Object, cubeID As String) As Boolean
        Dim oResourceRequest As CubeEnvironmentViewModel = New CubeEnvironmentViewModel()
        oResourceRequest.CubeID = cubeID
        Dim wbrGetSlicesByCubeResponse As GetResourceResponse = resourceClient.GetResource(oResourceRequest, GetType(ORMModels.ViewModels.SlicesByCubeViewModel).Name)
        objSlices = wbrGetSlicesByCubeResponse.Resource
        Me.EventEntity = wbrGetSlicesByCubeResponse.EventEntity
        If wbrGetSlicesByCubeResponse.GetResourceResult Then
            Return True
        Else
            Throw New Exception(Me.EventEntity.Errors.LastOrDefault?.Message)
        End If
    End Function
#End Region

End Class
