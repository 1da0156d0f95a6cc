Imports Cyrino.DataAccess
Imports Cyrino.Info
Imports Dratalia.Interfaces

Public Class ReportingTreeBL

    Private ReadOnly _dal As ReportingTreeDAL

    Public Sub New(ByVal serviceManager As IServiceManager)
        _dal = New ReportingTreeDAL(serviceManager)
    End Sub

    ''' <summary>
    ''' Nothing when the server has no reporting tree.
    ''' </summary>
    Public Function GetAllObjects() As List(Of ReportingTreeInfo)
        Return _dal.GetAllObjects()
    End Function

End Class
