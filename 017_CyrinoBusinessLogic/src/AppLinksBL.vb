Imports Cyrino.DataAccess
Imports Cyrino.Info
Imports Dratalia.Interfaces

Public Class AppLinksBL

    Private ReadOnly _dal As AppLinksDAL

    Public Sub New(ByVal serviceManager As IServiceManager)
        ' The DAL is private and never exposed, so the trace of its last server call in
        ' EventEntity stays inside this object.
        _dal = New AppLinksDAL(serviceManager)
    End Sub

    ''' <summary>
    ''' The central point's app links, as the add-in lists them.
    ''' </summary>
    Public Function GetAllObjects() As List(Of AppLinksInfo)
        ' Each AppLinkEntity's fields are copied one for one into an AppLinksInfo, in the order
        ' the DAL returns them. No links gives an empty list, because the DAL turns a Nothing list
        ' into an empty one.
        Return _dal.GetAllObjects().Select(Function(link) New AppLinksInfo With {
            .Id = link.ID,
            .Description = link.Description,
            .AppLinkContent = link.AppLinkContent,
            .AppLinkFileType = link.AppLinkFileType,
            .AppLinkParametersName = link.AppLinkParametersName}).ToList()
    End Function

End Class
