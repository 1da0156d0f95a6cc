Imports Cyrino.DataAccess
Imports Cyrino.Info
Imports BICoreModels.ViewModels
Imports Dratalia.Interfaces

Public Class DimensionBL

    Private ReadOnly _dal As DimensionDAL

    Public Sub New(ByVal serviceManager As IServiceManager)
        _dal = New DimensionDAL(serviceManager)
    End Sub

    Public Function GetAllObjects(ByVal type As DimensionInfo.ebieDimensionTypes, ByVal cubeID As String, ByVal loginToken As String, ByVal includeDimensionParentInfo As Boolean, ByVal includeGlobalDimensionParentInfo As Boolean, ByVal includeCube As Boolean) As DimensionInfo()
        ' Every argument goes to the DAL unchanged and in the same order.
        Return _dal.GetAllObjects(type, cubeID, loginToken, includeDimensionParentInfo, includeGlobalDimensionParentInfo, includeCube)
    End Function

    ''' <summary>
    ''' An empty list when the server hands back anything but a DimensionsQuickPreviewViewModel.
    ''' </summary>
    Public Function GetAllDimensionsByCubeId(ByVal cubeId As String) As List(Of DimensionWithParentNameViewModel)
        ' The DAL reports success in its return value and hands the result back through resource,
        ' typed as Object.
        Dim resource As Object = Nothing
        Dim data As New List(Of DimensionWithParentNameViewModel)
        ' When the DAL returns False, the empty list made above is returned.
        If _dal.GetAllDimensionsByCubeId(resource, cubeId) Then
            ' TryCast gives Nothing instead of throwing when resource is another type or Nothing,
            ' which also leads to the empty list.
            Dim preview = TryCast(resource, DimensionsQuickPreviewViewModel)
            If preview IsNot Nothing Then
                ' The view model's list is returned as it stands, with no copy and no Nothing
                ' check.
                data = preview.DimensionsQuickPreview
            End If
        End If
        Return data
    End Function

End Class
