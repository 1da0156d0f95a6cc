Imports Cyrino.DataAccess
Imports Cyrino.Info
Imports Cyrino.Info.Helper
Imports Dratalia.Interfaces

''' <summary>
''' The catalogs published to the signed-in user. Instance is built on first use for the
''' session's user and service manager; setting it to Nothing drops every catalog kept, so the
''' next use loads them again. Catalogs are kept per environment key and process ID, a Nothing
''' environment key counting as the empty one.
''' </summary>
Public Class CatalogBL

    Private Shared _instance As CatalogBL

    Private ReadOnly _dal As CatalogDAL
    Private ReadOnly _catalogs As New DoubleKeyDictionary(Of String, String, CatalogInfo)
    Private ReadOnly _catalogLists As New Dictionary(Of String, List(Of CatalogInfo))

    Public Shared Property Instance As CatalogBL
        Get
            If _instance Is Nothing Then
                _instance = New CatalogBL(Session.SessionVariables.UserID, Session.SessionVariables.ServiceManager)
            End If
            Return _instance
        End Get
        Set(value As CatalogBL)
            _instance = value
        End Set
    End Property

    Public Sub New(ByVal userId As String, ByVal serviceManager As IServiceManager)
        _dal = New CatalogDAL(userId, serviceManager)
    End Sub

    ''' <summary>
    ''' Loads every catalog for the environment on the first call and returns the same catalogs
    ''' afterwards.
    ''' </summary>
    Public Function GetAllObjects(ByVal environmentKey As String) As List(Of CatalogInfo)
        Dim envKey As String = If(environmentKey, String.Empty)
        Dim catalogs As List(Of CatalogInfo) = Nothing
        If Not _catalogLists.TryGetValue(envKey, catalogs) Then
            catalogs = _dal.GetAllObjects(envKey)
            For Each catalog As CatalogInfo In catalogs
                _catalogs.AddOrReplace(envKey, catalog.CatalogProcess.ProcessID, catalog)
            Next
            _catalogLists.Add(envKey, catalogs)
        End If
        Return New List(Of CatalogInfo)(catalogs)
    End Function

    ''' <summary>
    ''' Returns Nothing for a catalog the user may not see; that answer is not kept, so a later
    ''' call asks again.
    ''' </summary>
    Public Function GetSingleObject(ByVal catalogProcessId As String, ByVal environmentKey As String) As CatalogInfo
        Dim envKey As String = If(environmentKey, String.Empty)
        Dim processId As String = If(catalogProcessId, String.Empty)
        If _catalogs.ContainsKeys(envKey, processId) Then
            Return _catalogs.Get(envKey, processId)
        End If
        Dim catalog As CatalogInfo = _dal.GetSingleObject(processId, envKey)
        If catalog IsNot Nothing Then
            _catalogs.AddOrReplace(envKey, processId, catalog)
        End If
        Return catalog
    End Function

    ''' <summary>
    ''' True only for a catalog already loaded for that environment; nothing is fetched.
    ''' </summary>
    Public Function Contains(ByVal catalogProcessId As String, ByVal environmentKey As String) As Boolean
        Return _catalogs.ContainsKeys(If(environmentKey, String.Empty), If(catalogProcessId, String.Empty))
    End Function

    Public Function GetPrompt(ByVal promptNickName As String, ByVal environmentKey As String) As PromptInfo
        Return _dal.GetPrompt(promptNickName, If(environmentKey, String.Empty))
    End Function

End Class
