' Fetches the slice view models of one cube through SliceDAL. It returns an empty list unless the
' data call reports success and leaves a SlicesByCubeViewModel in its output object.
Imports Interfaces
Imports ORMModels.ViewModels
Imports Dratalia.Interfaces

<Serializable()> _
Public Class SliceBL
     
    Private ReadOnly _serviceManager As IServiceManager

    Public Sub New(ByVal serviceManager As IServiceManager)
        Me._serviceManager = serviceManager
    End Sub

    Public Function GetAllSliceByCubeId(cubeID As String) As List(Of SliceViewModel)

        ' This placeholder is the output slot for the data call. Only the cast below decides
        ' whether it carries usable data.
        Dim _objectRefAsObject As Object = New Object

        ' Starts empty, so a False result or an object of the wrong type yields an empty list
        ' rather than Nothing.
        Dim data As List(Of SliceViewModel) = New List(Of SliceViewModel)

        Try

            Dim dal As New DataAccess.SliceDAL(Me._serviceManager)
            If dal.GetAllSliceByCubeId(_objectRefAsObject, cubeID) Then
                Dim sliceObjectReturned = TryCast(_objectRefAsObject, SlicesByCubeViewModel)

                If sliceObjectReturned IsNot Nothing Then
                    data = sliceObjectReturned.SlicesByCube
                End If

            End If

        Catch ex As Exception
            Throw
        End Try

        Return data
    End Function


End Class
