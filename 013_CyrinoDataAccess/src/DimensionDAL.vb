' Loads dimension rows and turns their positional columns into DimensionInfo objects, optionally
' resolving each row's parent dimension, global dimension parent and cube. Those resolved objects
' are kept in shared concurrent dictionaries, so every DimensionDAL instance in the process reuses
' them and nothing here ever removes or refreshes an entry. The cache keys are parent ID plus "|"
' plus cube ID, global dimension ID, and cube ID. The dictionary loader returns plain objects for
' CubeDAL, while the array loader can resolve the related objects. A separate method fetches the
' dimensions quick-preview resource for a cube.
Imports Cyrino.Info
Imports Cyrino.Info.Helper
Imports Dratalia.ResourcesManager
Imports BICoreModels.ServiceModels
Imports BICoreModels.Interfaces
Imports BICoreModels.BusinessEntities
Imports BICoreModels.ViewModels

Public Class DimensionDAL
    Inherits BaseDAL

    ''' <summary>
    ''' Shared across all instances and threads; entries stay for the life of the process.
    ''' </summary>
    Private Shared _cubeCache As New System.Collections.Concurrent.ConcurrentDictionary(Of String, CubeInfo)
    Private Shared _dimensionParentCache As New System.Collections.Concurrent.ConcurrentDictionary(Of String, DimensionInfo)
    Private Shared _globalDimensionParentCache As New System.Collections.Concurrent.ConcurrentDictionary(Of String, GlobalDimensionInfo)
    Public Sub New(serviceManager As Dratalia.Interfaces.IServiceManager)
        MyBase.New(serviceManager)
    End Sub

#Region "OperationMethodsObject"

#Region "Utility Functions"

    ''' <summary>
    ''' Columns by position: 0 dimension ID, 1 cube ID, 2 global parent ID, 3 field name, 4 table
    ''' name, 5 parent ID, 6 order, 7 level order, 8 incremental flag, 9 attribute flag. Only column
    ''' 3 may be null, leaving FieldName unset; numeric columns that do not parse stay 0.
    ''' </summary>
    Private Function FillObjectInfo(ByVal values As List(Of Object)) As DimensionInfo
        Dim loRet As New DimensionInfo
        Long.TryParse(values(0).ToString(), loRet.DimensionID)
        loRet.CubeID = values(1).ToString()
        loRet.GlobalDimensionParentID = values(2).ToString()
        If values(3) IsNot Nothing Then
            loRet.FieldName = values(3).ToString()
        End If
        loRet.TableName = values(4).ToString()
        Long.TryParse(values(5).ToString(), loRet.DimensionParentID)
        Integer.TryParse(values(6).ToString(), loRet.Order)
        Integer.TryParse(values(7).ToString(), loRet.LevelOrder)
        Integer.TryParse(values(8).ToString(), loRet.IncrementalDimension)
        Integer.TryParse(values(9).ToString(), loRet.AttributeDimension)
        Return loRet
    End Function

    ''' <summary>
    ''' Each requested relation is looked up in its cache first and fetched and cached only on a
    ''' miss.
    ''' </summary>
    Private Function FillObjectInfo(ByVal values As List(Of Object), loginToken As String, pbIncludeDimensionParentInfo As Boolean, pbIncludeGlobalDimensionParentInfo As Boolean, pbIncludeCube As Boolean) As DimensionInfo
        Dim loRet As DimensionInfo = FillObjectInfo(values)

        If pbIncludeDimensionParentInfo Then
            ' A parent with ID 12 in cube "C1" is cached under "12|C1", so equal parent IDs in
            ' different cubes stay separate.
            If _dimensionParentCache.ContainsKey(loRet.DimensionParentID & "|" & loRet.CubeID) Then
                loRet.DimensionParentInfo = _dimensionParentCache(loRet.DimensionParentID & "|" & loRet.CubeID)
            Else
                ' The parent is loaded with its own parent and global parent but without its cube,
                ' so a whole parent chain is walked recursively and each level is cached on the
                ' way. A Nothing result is cached too and is not requested again.
                loRet.DimensionParentInfo = GetSingleObject(loRet.DimensionParentID, loRet.CubeID, loginToken, True, True, False)
                Try
                    ' TryAdd keeps an entry another load added first, and the value just
                    ' fetched stays on this object.
                    _dimensionParentCache.TryAdd(loRet.DimensionParentID & "|" & loRet.CubeID, loRet.DimensionParentInfo)
                Catch ex As Exception

                End Try
            End If
        End If

        If pbIncludeGlobalDimensionParentInfo Then
            If _globalDimensionParentCache.ContainsKey(loRet.GlobalDimensionParentID) Then
                loRet.GlobalDimensionParentInfo = _globalDimensionParentCache(loRet.GlobalDimensionParentID)
            Else
                Dim globalDimensionDAL As New GlobalDimensionDAL(_serviceManager)
                ' A global dimension row that is not found comes back as Nothing and is cached as
                ' Nothing.
                loRet.GlobalDimensionParentInfo = globalDimensionDAL.GetSingleObject(loRet.GlobalDimensionParentID, loginToken)
                Try
                    _globalDimensionParentCache.TryAdd(loRet.GlobalDimensionParentID, loRet.GlobalDimensionParentInfo)
                Catch ex As Exception

                End Try
            End If
        End If

        If pbIncludeCube Then
            If _cubeCache.ContainsKey(loRet.CubeID) Then
                loRet.Cube = _cubeCache(loRet.CubeID)
            Else
                Dim cubeDAL As New CubeDAL(_serviceManager)
                ' Uses the CubeDAL overload without dimensions, so the cached cube has no
                ' Dimensions attached.
                loRet.Cube = cubeDAL.GetSingleObject(loRet.CubeID, loginToken)
                Try
                    _cubeCache.TryAdd(loRet.CubeID, loRet.Cube)
                Catch ex As Exception

                End Try
            End If
        End If

        Return loRet
    End Function
#End Region

#End Region

#Region "GetAllObjects"
    ''' <summary>
    ''' The cube ID is the resource key, with the view model's type name as the resource type.
    ''' objDimensions is assigned before the success check, so the caller's variable is overwritten
    ''' even when the method throws; it returns True only on success.
    ''' </summary>
    Public Function GetAllDimensionsByCubeId(ByRef objDimensions As Object, cubeId As String) As Boolean
        Dim response = resourceClient.GetResource(cubeId, GetType(DimensionsQuickPreviewViewModel).Name)
        objDimensions = response.Resource
        eventEntity = response.EventEntity
        If Not response.GetResourceResult Then Throw New Exception(eventEntity.Errors.LastOrDefault()?.Message)
        Return True
    End Function

    Public Function GetSingleObject(ByVal plKey As Long, psCubeID As String, loginToken As String, pbIncludeDimensionParentInfo As Boolean, pbIncludeGlobalDimensionParentInfo As Boolean, pbIncludeCube As Boolean) As DimensionInfo
        Dim loRet As DimensionInfo

        ' Returns Nothing when no row matches the key and cube; the relation flags are passed on
        ' to the full FillObjectInfo.
        Dim request As New SQLLoadGetSingleObjectDimensionRequest(loginToken, plKey, psCubeID)
        Dim response = dataAccessClient.SQLLoadGetSingleObjectDimension(request)
        eventEntity = response.EventEntity
        If response.SQLLoadResult Then
            Dim data As Object()() = DataHelper.GetData(response.Json)
            If data.Count > 0 Then
                loRet = FillObjectInfo(data(0).ToList(), loginToken, pbIncludeDimensionParentInfo, pbIncludeGlobalDimensionParentInfo, pbIncludeCube)
            Else
                loRet = Nothing
            End If
        Else
            Throw New Exception(eventEntity.Errors.LastOrDefault()?.Message)
        End If
        Return loRet
    End Function

    ''' <summary>
    ''' Builds plain objects without parents or cube, keyed by FieldName. Two rows with the same
    ''' field name make Dictionary.Add throw, as does a row whose field name column is null. Returns
    ''' Nothing rather than an empty dictionary when no rows come back.
    ''' </summary>
    Public Function GetAllObjectsDictionnary(ByVal type As DimensionInfo.ebieDimensionTypes, cubeID As String, loginToken As String) As Dictionary(Of String, DimensionInfo)
        Dim loRet As Dictionary(Of String, DimensionInfo)
        Dim colRet As New Dictionary(Of String, DimensionInfo)

        ' Only ebiCube sets the request flag to True; every other type, including ebiCalcul, sends
        ' False.
        Dim request As New SQLLoadGetAllObjectsDimensionRequest(loginToken, cubeID, type = DimensionInfo.ebieDimensionTypes.ebiCube)
        Dim response = dataAccessClient.SQLLoadGetAllObjectsDimension(request)
        eventEntity = response.EventEntity
        If response.SQLLoadResult Then
            Dim data As Object()() = DataHelper.GetData(response.Json)
            For Each arrayData As Object() In data
                Dim loDimInfo As DimensionInfo = FillObjectInfo(arrayData.ToList())
                colRet.Add(loDimInfo.FieldName, loDimInfo)
            Next
            If colRet.Count > 0 Then
                loRet = colRet
            Else
                loRet = Nothing
            End If
        Else
            Throw New Exception(eventEntity.Errors.LastOrDefault()?.Message)
        End If
        Return loRet
    End Function

    ''' <summary>
    ''' Same request as the dictionary version, but it keeps row order and can resolve related
    ''' objects per row; returns Nothing when there are no rows.
    ''' </summary>
    Public Function GetAllObjects(ByVal type As DimensionInfo.ebieDimensionTypes, cubeID As String, loginToken As String, pbIncludeDimensionParentInfo As Boolean, pbIncludeGlobalDimensionParentInfo As Boolean, pbIncludeCube As Boolean) As DimensionInfo()
        Dim loRet As DimensionInfo()
        Dim colRet As New ArrayList


        Dim request As New SQLLoadGetAllObjectsDimensionRequest(loginToken, cubeID, type = DimensionInfo.ebieDimensionTypes.ebiCube)
        Dim response = dataAccessClient.SQLLoadGetAllObjectsDimension(request)
        eventEntity = response.EventEntity
        If response.SQLLoadResult Then
            Dim data As Object()() = DataHelper.GetData(response.Json)
            For Each arrayData As Object() In data
                colRet.Add(FillObjectInfo(arrayData.ToList(), loginToken, pbIncludeDimensionParentInfo, pbIncludeGlobalDimensionParentInfo, pbIncludeCube))
            Next
            If colRet.Count > 0 Then
                loRet = colRet.ToArray(GetType(DimensionInfo))
            Else
                loRet = Nothing
            End If
        Else
            Throw New Exception(eventEntity.Errors.LastOrDefault()?.Message)
        End If
        Return loRet
    End Function

#End Region
End Class
