Imports Cyrino.DataAccess
Imports Cyrino.Info
Imports BICoreModels.BusinessEntities
Imports Dratalia.Interfaces

''' <summary>
''' The environments the user may use. Both lists are loaded once and shared by every instance
''' until ClearCache.
''' </summary>
Public Class EnvironmentBL

    Private Shared _environments As Dictionary(Of String, EnvironmentInfo)
    Private Shared _environmentsWithDataSources As List(Of EnvironmentEntity)

    Private ReadOnly _dal As EnvironmentDAL

    Public Sub New(ByVal serviceManager As IServiceManager)
        _dal = New EnvironmentDAL(serviceManager)
    End Sub

    ''' <summary>
    ''' Keyed by environment ID. Nothing when the user has no environment; that answer is not kept.
    ''' Each caller gets its own copy of the dictionary, which it may clear.
    ''' </summary>
    Public Function GetAllObjects() As Dictionary(Of String, EnvironmentInfo)
        If _environments Is Nothing Then
            _environments = _dal.GetAllObjects()
        End If
        Return If(_environments Is Nothing, Nothing, New Dictionary(Of String, EnvironmentInfo)(_environments))
    End Function

    ''' <summary>
    ''' The environments with their data sources, as the server sends them.
    ''' </summary>
    Public Function GetAllEnvAndDataSource() As List(Of EnvironmentEntity)
        If _environmentsWithDataSources Is Nothing Then
            _environmentsWithDataSources = _dal.GetAllEnvAndDataSource()
        End If
        Return _environmentsWithDataSources
    End Function

    Public Sub ClearCache()
        _environments = Nothing
        _environmentsWithDataSources = Nothing
    End Sub

End Class
