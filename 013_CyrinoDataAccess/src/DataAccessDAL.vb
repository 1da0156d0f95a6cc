' Runs an aggregate query block by block. The initialize call returns the column metadata, the
' first block and a request token, and next-batch calls with that token fetch further blocks until
' the server reports no more data, a cancellation or an error. Rows are handed to caller-supplied
' callbacks, and a string return carries the error message, Nothing meaning success. The shared
' fLoadingScreenFactory supplies the optional progress screen and the user-cancel flag that the
' loop watches.
Imports Cyrino.Info
Imports Dratalia.ResourcesManager
Imports BICoreModels.ServiceModels
Imports BICoreModels.BusinessEntities
Imports Dratalia.Interfaces
Imports Dratalia.DBProviders.Abstractions
Imports System.Threading

Public Class DataAccessDAL
    Inherits BaseDAL

    Public Sub New(serviceManager As IServiceManager)
        MyBase.New(serviceManager)
    End Sub

#Region "QueryCopyModel full"

    ''' <summary>
    ''' Runs without a loading screen and gathers every block into one response; MetaData and rows
    ''' are filled through the callbacks, and ErrorMessage is Nothing on success.
    ''' </summary>
    Public Function ExecuteQueryAggregateModelQuery(ByRef model As QueryAggregateModel) As ExcelQueryInitializeResponse
        Dim result As New ExcelQueryInitializeResponse With {.Data = New SmartCacheData() With {.Data = New List(Of List(Of String)), .HasMoreData = False, .WasCancelled = False}}

        result.ErrorMessage = ExecuteQueryAggregateModelQuery(False, model, Sub(meta) result.MetaData = meta, Sub(data) result.Data.Data.AddRange(data))
        Return result
    End Function


    Public Function ExecuteQueryAggregateModelQuery(showLoading As Boolean, ByRef model As QueryAggregateModel, initialize As Action(Of List(Of BISqlColumnMetaData)), addRows As Action(Of List(Of List(Of String)))) As String
        ' Rows per block; with _disableLoadByBlocks the size 99999999 makes one block hold the
        ' whole result in practice.
        Dim blockSize = 10000

        If _disableLoadByBlocks Then
            blockSize = 99999999
        End If

        Dim response = dataAccessClient.ExcelQueryInitialize(New ExcelQueryInitializeRequest(model, blockSize))
        If Not response.ExcelQueryInitializeResult Then
            Return response.ErrorMessage
        End If

        ' showLoading is reassigned to whether the screen actually started, so the row counting
        ' and the stop in Finally run only for a started screen.
        If showLoading Then showLoading = fLoadingScreenFactory.StartLoadingScreen()
        Try
            initialize(response.MetaData)
            ' Wrapping the first block in a completed task lets the loop treat it exactly like
            ' later blocks that arrive asynchronously.
            Dim result As Task(Of SmartCacheData) = Task.FromResult(response.Data)
            Dim smartData As SmartCacheData
            Dim hasMoreData As Boolean
            Do
                result.Wait()
                smartData = result.Result
                If smartData.Error IsNot Nothing Then
                    Return smartData.Error
                End If
                hasMoreData = smartData.HasMoreData AndAlso Not smartData.WasCancelled
                If hasMoreData Then
                    ' The next block is requested before this block's rows are handed to addRows,
                    ' so fetching overlaps with the caller's work; the Wait at the top of the loop
                    ' collects it.
                    result = dataAccessClient.ExcelQueryNextBatchAsync(New ExcelQueryNextBatchRequest(response.RequestToken), CancellationToken.None).ContinueWith(Function(t) t.Result.Data)
                ElseIf smartData.WasCancelled AndAlso Not fLoadingScreenFactory.cancelled Then
                    Return Dratalia.SharedResources.SharedResourceManager.GetString("STR_TIMEOUT_REACHED")
                End If
                addRows(smartData.Data)

                If showLoading Then
                    fLoadingScreenFactory.AddLoginScreenCount(smartData.Data.Count)
                End If
            Loop While hasMoreData AndAlso (Not fLoadingScreenFactory.cancelled OrElse Not showLoading)

            ' On a user cancel the server is told to drop the pending batch; the call is not
            ' awaited.
            If fLoadingScreenFactory.cancelled Then
                If showLoading Then
                    dataAccessClient.ExcelQueryCancelBatchAsync(New ExcelQueryCancelBatchRequest(response.RequestToken), CancellationToken.None)
                End If
            End If
            Return Nothing
        Finally
            If showLoading Then
                fLoadingScreenFactory.StopLoadingScreen()
            End If
        End Try
    End Function


#End Region
End Class
