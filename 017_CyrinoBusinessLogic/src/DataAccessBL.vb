Imports Cyrino.DataAccess
Imports BICoreModels.BusinessEntities
Imports BICoreModels.ServiceModels
Imports Dratalia.DBProviders.Abstractions
Imports Dratalia.Interfaces

''' <summary>
''' Runs a query model on the server, passed on to DataAccessDAL. The batched form can show the
''' loading screen, whose Stop button cancels the rest of the batches.
''' </summary>
Public Class DataAccessBL

    Private ReadOnly _dal As DataAccessDAL

    Public Sub New(ByVal serviceManager As IServiceManager)
        _dal = New DataAccessDAL(serviceManager)
    End Sub

    Public Function ExecuteQueryAggregateModelQuery(ByRef model As QueryAggregateModel) As ExcelQueryInitializeResponse
        Return _dal.ExecuteQueryAggregateModelQuery(model)
    End Function

    ''' <summary>
    ''' Returns Nothing on success, otherwise the error text.
    ''' </summary>
    Public Function ExecuteQueryAggregateModelQuery(ByVal showLoading As Boolean, ByRef model As QueryAggregateModel, ByVal initialize As Action(Of List(Of BISqlColumnMetaData)), ByVal addRows As Action(Of List(Of List(Of String)))) As String
        Return _dal.ExecuteQueryAggregateModelQuery(showLoading, model, initialize, addRows)
    End Function

End Class
