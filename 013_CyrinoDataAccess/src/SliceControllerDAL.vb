' Loads slice-controller rows through the data-access client, parses the JSON payload into object
' rows with DataHelper.GetData, and maps each row by column position into SliceControllerInfo. The
' extended overloads can attach the owning cube and the parent slice, looked up through two
' process-wide concurrent caches shared by every instance. A parent slice is fetched with its cube
' but without its own parent, so the lookup goes only one level up. Each public method stores the
' response's EventEntity before checking the load result and throws with the last error message on
' failure.
Imports Cyrino.Info
Imports Cyrino.Info.Helper
Imports Dratalia.Interfaces

Public Class SliceControllerDAL
    Inherits BaseDAL

    ''' <summary>
    ''' Cubes keyed by cube id; the dictionaries are Shared and nothing here removes entries, so a
    ''' loaded value stays for the process lifetime.
    ''' </summary>
    Private Shared _cubeCache As New System.Collections.Concurrent.ConcurrentDictionary(Of String, CubeInfo)
    ''' <summary>
    ''' Parent slices keyed by parent slice id and cube id joined with a pipe, e.g. parent 7 in cube
    ''' "SALES" gives key "7|SALES".
    ''' </summary>
    Private Shared _parentSliceCache As New System.Collections.Concurrent.ConcurrentDictionary(Of String, SliceControllerInfo)

#Region "Constructors"
    Public Sub New(serviceManager As IServiceManager)
        MyBase.New(serviceManager)
    End Sub
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Reads columns by fixed index 0 to 12, then 14 and 16; columns 13 and 15 are skipped. Only
    ''' column 4 is checked for Nothing, so a null in any other read column throws. TryParse sets a
    ''' numeric field to 0 when its text does not parse.
    ''' </summary>
    Private Function FillObjectInfo(values As List(Of Object)) As SliceControllerInfo
        Dim o As SliceControllerInfo = New SliceControllerInfo()
        Long.TryParse(values(0).ToString(), o.SLICEID)
        o.CubeID = values(1).ToString()
        o.DimensionLevel = values(2).ToString()
        o.Description = values(3).ToString()
        If values(4) IsNot Nothing Then
            o.ExtendedDescription = values(4).ToString()
        End If
        o.HeaderDescription = values(5).ToString()
        Long.TryParse(values(6).ToString(), o.MainSlice)
        o.FunctionsToCall = values(7).ToString()
        Long.TryParse(values(8).ToString(), o.ParentSLICEID)
        Integer.TryParse(values(9).ToString(), o.SliceType)
        Integer.TryParse(values(10).ToString(), o.Active)
        Integer.TryParse(values(11).ToString(), o.Visible)
        Long.TryParse(values(12).ToString(), o.AverageRecordCount)
        o.ReloadSlice = values(14).ToString()
        o.OrderDescription = values(16).ToString()
        Return o
    End Function

    ''' <summary>
    ''' Check-then-fetch is not atomic: two threads missing the cache at once may both call the
    ''' service, and TryAdd keeps whichever value lands first.
    ''' </summary>
    Private Function FillObjectInfo(values As List(Of Object), IncludeCube As Boolean, IncludeParentSlice As Boolean, loginToken As String) As SliceControllerInfo
        Dim o As SliceControllerInfo = Me.FillObjectInfo(values)
        If IncludeCube Then
            If _cubeCache.ContainsKey(o.CubeID) Then
                o.Cube = _cubeCache(o.CubeID)
            Else
                Dim cubeDAL As CubeDAL = New CubeDAL(_serviceManager)
                o.Cube = cubeDAL.GetSingleObject(o.CubeID, loginToken)
                _cubeCache.TryAdd(o.CubeID, o.Cube)
            End If
        End If

        If IncludeParentSlice Then
            If _parentSliceCache.ContainsKey(o.ParentSLICEID & "|" & o.CubeID) Then
                o.ParentSlice = _parentSliceCache(o.ParentSLICEID & "|" & o.CubeID)
            Else
                Dim sliceDAL As SliceControllerDAL = New SliceControllerDAL(_serviceManager)
                ' IncludeSliceParent is False for the parent, which stops the recursion after one
                ' level; the lookup runs even when ParentSLICEID parsed as 0.
                o.ParentSlice = sliceDAL.GetSingleObject(o.ParentSLICEID, o.CubeID, loginToken, True, False)
                _parentSliceCache.TryAdd(o.ParentSLICEID & "|" & o.CubeID, o.ParentSlice)
            End If
        End If

        Return o
    End Function
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Maps only the first returned row, without cube or parent; no rows gives Nothing.
    ''' </summary>
    Public Function GetSingleObject(plKey As Long, psCubeID As String, loginToken As String) As SliceControllerInfo
        Dim oRequest As BICoreModels.ServiceModels.SQLLoadGetObjectSliceRequest = New BICoreModels.ServiceModels.SQLLoadGetObjectSliceRequest(loginToken, plKey, psCubeID)
        Dim oResponse As BICoreModels.ServiceModels.SQLLoadGetObjectSliceResponse = dataAccessClient.SQLLoadGetObjectSlice(oRequest)
        Me.EventEntity = oResponse.EventEntity
        If oResponse.SQLLoadResult Then
            Dim dataRows As Object()() = DataHelper.GetData(oResponse.Json)
            If dataRows.Count > 0 Then
                Return Me.FillObjectInfo(dataRows.First().ToList())
            Else
                Return Nothing
            End If
        Else
            Throw New Exception(Me.EventEntity.Errors.LastOrDefault?.Message)
        End If
    End Function

    ''' <summary>
    ''' Same as the overload above, but passes the flags on so the cube and parent slice can come
    ''' from the shared caches.
    ''' </summary>
    Public Function GetSingleObject(plKey As Long, psCubeID As String, loginToken As String, IncludeCube As Boolean, IncludeSliceParent As Boolean) As SliceControllerInfo
        Dim oRequest As BICoreModels.ServiceModels.SQLLoadGetObjectSliceRequest = New BICoreModels.ServiceModels.SQLLoadGetObjectSliceRequest(loginToken, plKey, psCubeID)
        Dim oResponse As BICoreModels.ServiceModels.SQLLoadGetObjectSliceResponse = dataAccessClient.SQLLoadGetObjectSlice(oRequest)
        Me.EventEntity = oResponse.EventEntity
        If oResponse.SQLLoadResult Then
            Dim dataRows As Object()() = DataHelper.GetData(oResponse.Json)
            If dataRows.Count > 0 Then
                Return Me.FillObjectInfo(dataRows.First().ToList(), IncludeCube, IncludeSliceParent, loginToken)
            Else
                Return Nothing
            End If
        Else
            Throw New Exception(Me.EventEntity.Errors.LastOrDefault?.Message)
        End If
    End Function

    Public Function GetAllObjectsAsList(cubeID As String, loginToken As String, IncludeCube As Boolean, IncludeSliceParent As Boolean) As List(Of SliceControllerInfo)
        Dim slices = New List(Of SliceControllerInfo)
        ' Passes Nothing as the slice key and then maps every returned row with the requested cube
        ' and parent lookups.
        Dim wqiRequest As BICoreModels.ServiceModels.SQLLoadGetObjectSliceRequest = New BICoreModels.ServiceModels.SQLLoadGetObjectSliceRequest(loginToken, Nothing, cubeID)
        Dim wqiResponse As BICoreModels.ServiceModels.SQLLoadGetObjectSliceResponse = dataAccessClient.SQLLoadGetObjectSlice(wqiRequest)
        Me.EventEntity = wqiResponse.EventEntity
        If wqiResponse.SQLLoadResult Then

            Dim dataRows As Object()() = DataHelper.GetData(wqiResponse.Json)
            For Each row In dataRows
                slices.Add(Me.FillObjectInfo(row.ToList(), IncludeCube, IncludeSliceParent, loginToken))
            Next
            ' An empty result gives Nothing rather than an empty list.
            If slices.Count > 0 Then
                Return slices
            Else
                Return Nothing
            End If
        Else
            Throw New Exception(Me.EventEntity.Errors.LastOrDefault?.Message)
        End If
    End Function

#End Region

End Class
