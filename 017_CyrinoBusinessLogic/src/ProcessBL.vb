Imports Cyrino.DataAccess
Imports Cyrino.Info
Imports BICoreModels.BusinessEntities
Imports Dratalia.Interfaces

''' <summary>
''' Process definitions, their stored procedure and parameters page, views and SQL, passed on to
''' ProcessDAL and ViewDAL.
''' </summary>
Public Class ProcessBL

    Private ReadOnly _serviceManager As IServiceManager
    Private ReadOnly _dal As ProcessDAL

    Public Sub New(ByVal serviceManager As IServiceManager)
        _serviceManager = serviceManager
        _dal = New ProcessDAL(serviceManager)
    End Sub

    Public Function GetSingleObject(ByVal processId As String) As ProcessInfo
        Return _dal.FillObjectInfo(processId)
    End Function

    Public Function GetProcessViews(ByVal processId As String) As List(Of ViewEntity)
        Return New ViewDAL(_serviceManager).GetAllObjectsByProcessId(processId)
    End Function

    ''' <summary>
    ''' Replaces the "@@" global variables among the parameters' default values, in place.
    ''' </summary>
    Public Function ResolveStoredProcedureVariables(ByVal environmentKey As String, ByVal storedProcedure As StoredProcedureInfo) As Boolean
        Return _dal.ResolveStoredProcedureGlobalVariables(environmentKey, storedProcedure)
    End Function

    ''' <summary>
    ''' Callers pass the environment before the process; the DAL takes them the other way round.
    ''' </summary>
    Public Function ExecuteProcessStoredProcedure(ByVal loginToken As String, ByVal environmentKey As String, ByVal processId As String, ByVal storedProcedure As StoredProcedureInfo) As Boolean
        Return _dal.ExecuteProcessStoredProcedure(loginToken, processId, environmentKey, storedProcedure)
    End Function

    Public Function ResolveProcessParameterVariables(ByVal environmentKey As String, ByVal parametersPage As ParametersPageInfo) As Boolean
        Return _dal.ResolveParametersPageGlobalVariables(environmentKey, parametersPage)
    End Function

    Public Function SetProcessParameters(ByVal loginToken As String, ByVal parametersPage As ParametersPageInfo) As Boolean
        Return _dal.SetProcessParameters(loginToken, parametersPage)
    End Function

    Public Function GetProcessSqlStringResolved(ByVal loginToken As String, ByVal processId As String, ByVal environmentKey As String, ByVal query As String) As String
        Return _dal.GetProcessSqlStringResolved(loginToken, processId, environmentKey, query)
    End Function

End Class
