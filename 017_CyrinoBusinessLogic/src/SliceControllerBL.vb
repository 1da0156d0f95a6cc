' Works with slice controllers, whose DimensionLevel is a hex string turned into a binary string
' of '0' and '1' characters. Character LevelOrder-1 of that string marks whether a dimension takes
' part in the slice. GetSelectedDimensions uses this to filter the cube's classic dimensions and
' reorder them by OrderDescription. GetBestSLICEID compares the binary strings to find the
' smallest slice that still covers a required level.
Imports System.Runtime.InteropServices
Imports Cyrino.DataAccess
Imports Cyrino.Info
Imports Cyrino.Basics.LibraryFunctions
Imports Dratalia.Interfaces

<System.Serializable()> Public Class SliceControllerBL 

    ''' <summary>
    ''' Length of the binary level string. It is also the starting "worst" count, since no slice can
    ''' have more set positions than this.
    ''' </summary>
    Private Const BIN128 As Integer = 128
    ''' <summary>
    ''' Character code of '1', used to count set positions in the byte form of a binary string.
    ''' </summary>
    Private Const ASCII1 As Integer = 49

    Private ReadOnly _serviceManager As IServiceManager
    Private ReadOnly _dimlogic As DimensionBL

    Public Sub New(ByVal serviceManager As IServiceManager)
        Me._serviceManager = serviceManager
        Me._dimlogic = New DimensionBL(_serviceManager)
    End Sub

    ''' <summary>
    ''' With no controller for the key, returns all classic dimensions unfiltered. Otherwise it
    ''' keeps the dimensions whose bit is '1' and places them at the 1-based positions listed in
    ''' OrderDescription. For example, with selected X, Y, Z and order "3,1,2", X goes to slot 3, Y
    ''' to slot 1 and Z to slot 2, giving Y, Z, X.
    ''' </summary>
    Public Function GetSelectedDimensions(ByVal plKey As Long, ByVal psCubeID As String, ByVal loginToken As String) As Info.DimensionInfo()
        Dim lsConvertedDimLevel As String
        Dim loSliceControllerInfo As Info.SliceControllerInfo = Me.GetSingleObject(plKey, psCubeID, loginToken)
        Dim loDimListInfo As Info.DimensionInfo()

        loDimListInfo = Me._dimlogic.GetAllObjects(DimensionInfo.ebieDimensionTypes.Classic, psCubeID, loginToken, False, True, False)

        If loSliceControllerInfo Is Nothing Then
            Return loDimListInfo
        Else
            lsConvertedDimLevel = SliceControllerInfo.ConvertHexStringtoBinary(loSliceControllerInfo.DimensionLevel)
            Dim loRetArray As New ArrayList()
            Dim loTmpArray As New ArrayList()
            Dim lsSortArray As String() = loSliceControllerInfo.OrderDescription.Split(",".ToCharArray)

            If Not loDimListInfo Is Nothing Then
                For Each oDimInfo In loDimListInfo
                    If CInt(lsConvertedDimLevel.Substring(oDimInfo.LevelOrder - 1, 1)) = 1 Then
                        loRetArray.Add(oDimInfo)
                    End If
                Next
                ' For example, three selected dimensions and an order of "2,1" extend the order to
                ' "2,1,3", so the extra dimension keeps its own position.
                If loRetArray.Count > lsSortArray.Count Then 'this does happen, if a different sort order has been selected than the actual dimension level allows
                    Dim lsMaxIndex As Integer = lsSortArray.Count
                    Array.Resize(lsSortArray, loRetArray.Count) ' could result in null values
                    For i As Integer = lsMaxIndex + 1 To loRetArray.Count
                        lsSortArray(i - 1) = i.ToString
                    Next
                End If
                Dim liArrayCount As Integer = 0
                For i As Integer = 0 To loRetArray.Count - 1
                    ' Placeholders let the loop below assign by index. Any position that no sort
                    ' entry names stays an empty DimensionInfo.
                    loTmpArray.Add(New DimensionInfo)
                Next i

                For Each ls As String In lsSortArray
                    ' An entry that points past the end is skipped, but the counter still
                    ' advances, so the dimension paired with it is not placed.
                    If loTmpArray.Count > Convert.ToInt16(ls) - 1 AndAlso liArrayCount < loRetArray.Count Then
                        loTmpArray.Item(Convert.ToInt16(ls) - 1) = loRetArray.Item(liArrayCount)
                    End If
                    liArrayCount += 1
                Next ls
            End If

            ' Returns Nothing when the dimension list was Nothing or no dimension was selected.
            If loTmpArray.Count > 0 Then
                Return CType(loTmpArray.ToArray(GetType(DimensionInfo)), Info.DimensionInfo())
            Else
                Return Nothing
            End If
        End If
    End Function

    ''' <summary>
    ''' Rethrow keeps the original stack trace.
    ''' </summary>
    Public Function GetSingleObject(ByVal plKey As Long, ByVal psCubeID As String, ByVal loginToken As String) As SliceControllerInfo
        Try
            Dim dalSliceController As New DataAccess.SliceControllerDAL(Me._serviceManager)
            Return dalSliceController.GetSingleObject(plKey, psCubeID, loginToken)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function GetAllObjectsAsList(ByVal cubeID As String, ByVal loginToken As String, ByVal IncludeCube As Boolean, ByVal IncludeSliceParent As Boolean) As List(Of Info.SliceControllerInfo)
        Try
            Dim dalSliceController As New DataAccess.SliceControllerDAL(Me._serviceManager)
            Return dalSliceController.GetAllObjectsAsList(cubeID, loginToken, IncludeCube, IncludeSliceParent)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The slices of the cube without their cube or parent slice.
    ''' </summary>
    Public Function GetAllObjectsAsList(ByVal cubeID As String, ByVal loginToken As String) As List(Of Info.SliceControllerInfo)
        Return Me.GetAllObjectsAsList(cubeID, loginToken, False, False)
    End Function

    ''' <summary>
    ''' Compares the first 128 bytes position by position. For '0'/'1' strings, this means the
    ''' candidate qualifies only if every level set in the child is also set in it.
    ''' </summary>
    Private Shared Function PossibleParentFound(ByVal psBinPossibleParent As String, ByVal psBinChild As String) As Boolean
        Dim liLoop As Integer
        Dim lyBinPar As Byte()
        Dim lyBinChild As Byte()

        lyBinPar = ConversionFunctions.StringToByteArray(psBinPossibleParent)
        lyBinChild = ConversionFunctions.StringToByteArray(psBinChild)

        For liLoop = 0 To 127
            If lyBinPar(liLoop) < lyBinChild(liLoop) Then
                Return False
            End If
        Next
        Return True

    End Function
    ''' <summary>
    ''' Counts how many of the first 128 positions hold '1', which is the number of levels the slice
    ''' covers.
    ''' </summary>
    Private Shared Function GetDimCnt(ByVal psBin As String) As Integer
        Dim liCnt As Integer
        Dim liLoop As Integer
        Dim lyBin As Byte()

        liCnt = 0
        lyBin = ConversionFunctions.StringToByteArray(psBin)

        For liLoop = 0 To 127
            If lyBin(liLoop) = ASCII1 Then liCnt += 1
        Next
        Return liCnt
    End Function


    ''' <summary>
    ''' Returns the SLICEID of a covering slice with the fewest set levels, or -1 if no slice covers
    ''' the required level. Because of &lt;=, a tie goes to the later slice. For example, for a
    ''' required level of 0110, slices 1110 and 0111 both cover it with three levels each, so the
    ''' second one wins. A slice of 0100 is rejected.
    ''' </summary>
    Public Shared Function GetBestSLICEID(ByVal levelRequired As String, ByVal slicelist As Info.SliceControllerInfo()) As Integer
        Dim liCount As Integer
        Dim liBestCnt As Integer
        Dim lsBin As String
        Dim liSliceIDReturn As Integer
        Dim loSliceArray(slicelist.Length - 1) As Info.SliceControllerInfo

        ' The loop reads only this copy of the caller's array.
        Array.Copy(slicelist, loSliceArray, slicelist.Length)

        lsBin = SliceControllerInfo.ConvertHexStringtoBinary(levelRequired)

        liSliceIDReturn = -1
        ' Starting at the maximum means the first covering slice is always accepted.
        liBestCnt = BIN128 'Super high count
        For Each loSliceInfo As SliceControllerInfo In loSliceArray
            If SliceControllerBL.PossibleParentFound(SliceControllerInfo.ConvertHexStringtoBinary(loSliceInfo.DimensionLevel), lsBin) Then
                liCount = SliceControllerBL.GetDimCnt(SliceControllerInfo.ConvertHexStringtoBinary(loSliceInfo.DimensionLevel))
                If liCount <= liBestCnt Then
                    liSliceIDReturn = CInt(loSliceInfo.SLICEID)
                    liBestCnt = liCount
                End If
            End If
        Next

        Return liSliceIDReturn
    End Function


End Class
