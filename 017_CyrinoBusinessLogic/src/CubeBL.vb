Imports Cyrino.DataAccess
Imports Cyrino.Info
Imports Dratalia.Interfaces

Public Class CubeBL

    Private ReadOnly _dal As CubeDAL

    Public Sub New(ByVal serviceManager As IServiceManager)
        _dal = New CubeDAL(serviceManager)
    End Sub

    ''' <summary>
    ''' The cube comes with its dimensions, keyed by field name, since callers look up a
    ''' dimension's level order in it.
    ''' </summary>
    Public Function GetSingleObject(ByVal cubeId As String, ByVal loginToken As String) As CubeInfo
        Return _dal.GetSingleObject(cubeId, loginToken, True)
    End Function

End Class
