''' <summary>
''' Describes one slice of a cube: numeric ids, a cube id and optional cube object, parent links,
''' display texts and status numbers. Every string property trims on both write and read, and since
''' the full constructor assigns through those properties, its string arguments are trimmed as well.
''' Identity for Equals is the pair SLICEID and CubeID; no other member takes part. Shared helpers
''' convert between a string of 0/1 bits and a letter code in which A to P each stand for one 4-bit
''' group, optionally counting the set bits.
''' </summary>
<Serializable()>
Public Class SliceControllerInfo
    Private mlSLICEID As Long = 0
    Private msCubeID As String = String.Empty
    Private msDimensionLevel As String = String.Empty
    Private msDescription As String = String.Empty
    Private msExtendedDescription As String = String.Empty
    Private msHeaderDescription As String = String.Empty
    Private msOrderDescription As String = String.Empty
    ''' <summary>
    ''' CubeID and ParentSLICEID hold ids while Cube and ParentSlice hold object references; no
    ''' constructor fills the references, so they stay Nothing until assigned.
    ''' </summary>
    Private moCube As CubeInfo = Nothing
    Private mlMainSlice As Long = 0
    ''' <summary>
    ''' Defaults to "-1" rather than empty, so an instance from the parameterless constructor
    ''' reports "-1" from FunctionsToCall.
    ''' </summary>
    Private msFunctionsToCall As String = "-1"
    Private mlParentSLICEID As Long = 0
    Private miSliceType As Integer = 0
    ''' <summary>
    ''' Active and Visible start at 1, whereas the numeric ids start at 0.
    ''' </summary>
    Private miActive As Integer = 1
    Private miVisible As Integer = 1
    Private mlAverageRecordCount As Long = 0
    Private moParentSlice As SliceControllerInfo = Nothing
    Private msReloadSlice As String = String.Empty

    Public Sub New()
    End Sub

    Public Sub New(plSLICEID As Long, psCubeID As String, psDimensionLevel As String, psDescription As String, psExtendedDescription As String,
            psHeaderDescription As String, psOrderDescription As String, plMainSlice As Long, psFunctionsToCall As String, plParentSLICEID As Long,
            piSliceType As Integer, piActive As Integer, piVisible As Integer, plAverageRecordCount As Long, psReloadSlice As String)
        ' Each argument passes through its property setter, so any Nothing string argument makes
        ' that setter's Trim throw a NullReferenceException.
        Me.SLICEID = plSLICEID
        Me.CubeID = psCubeID
        Me.DimensionLevel = psDimensionLevel
        Me.Description = psDescription
        Me.ExtendedDescription = psExtendedDescription
        Me.HeaderDescription = psHeaderDescription
        Me.OrderDescription = psOrderDescription
        Me.MainSlice = plMainSlice
        Me.FunctionsToCall = psFunctionsToCall
        Me.ParentSLICEID = plParentSLICEID
        Me.SliceType = piSliceType
        Me.Active = piActive
        Me.Visible = piVisible
        Me.AverageRecordCount = plAverageRecordCount
        Me.ReloadSlice = psReloadSlice
    End Sub

    Overrides Function ToString() As String
        Return Description
    End Function

    ''' <summary>
    ''' Overload of two slices that ignores Me; both must be non-Nothing, share SLICEID and have
    ''' CubeID strings that String.Compare ranks equal, a case-sensitive, culture-aware comparison.
    ''' </summary>
    Public Function Equals(objA As SliceControllerInfo, objB As SliceControllerInfo) As Boolean

        If objA Is Nothing Or objB Is Nothing Then
            Return False
        End If

        If (objA.SLICEID = objB.SLICEID And String.Compare(objA.CubeID, objB.CubeID) = 0) Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Property SLICEID As Long
        Get
            Return mlSLICEID
        End Get
        Set(value As Long)
            mlSLICEID = value
        End Set
    End Property

    Public Property CubeID As String
        Get
            Return msCubeID
        End Get
        Set(value As String)
            msCubeID = value
        End Set
    End Property

    Public Property DimensionLevel As String
        Get
            Return msDimensionLevel.Trim
        End Get
        Set(value As String)
            ' Trim is called on value, so assigning Nothing throws; the same applies to every
            ' trimmed string property in this class.
            msDimensionLevel = value.Trim
        End Set
    End Property

    Public Property Description As String
        Get
            Return msDescription.Trim
        End Get
        Set(value As String)
            msDescription = value.Trim
        End Set
    End Property

    Public Property ExtendedDescription As String
        Get
            Return msExtendedDescription.Trim
        End Get
        Set(value As String)
            msExtendedDescription = value.Trim
        End Set
    End Property

    Public Property HeaderDescription As String
        Get
            Return msHeaderDescription.Trim
        End Get
        Set(value As String)
            msHeaderDescription = value.Trim
        End Set
    End Property

    Public Property OrderDescription As String
        Get
            Return msOrderDescription.Trim
        End Get
        Set(value As String)
            msOrderDescription = value.Trim
        End Set
    End Property

    Public Property Cube As CubeInfo
        Get
            Return moCube
        End Get
        Set(value As CubeInfo)
            moCube = value
        End Set
    End Property

    Public Property MainSlice As Long
        Get
            Return mlMainSlice
        End Get
        Set(value As Long)
            mlMainSlice = value
        End Set
    End Property

    Public Property FunctionsToCall As String
        Get
            Return msFunctionsToCall.Trim
        End Get
        Set(value As String)
            msFunctionsToCall = value.Trim
        End Set
    End Property

    Public Property ParentSLICEID As Long
        Get
            Return mlParentSLICEID
        End Get
        Set(value As Long)
            mlParentSLICEID = value
        End Set
    End Property

    Public Property SliceType As Integer
        Get
            Return miSliceType
        End Get
        Set(value As Integer)
            miSliceType = value
        End Set
    End Property

    Public Property Active As Integer
        Get
            Return miActive
        End Get
        Set(value As Integer)
            miActive = value
        End Set
    End Property

    Public Property Visible As Integer
        Get
            Return miVisible
        End Get
        Set(value As Integer)
            miVisible = value
        End Set
    End Property

    Public Property AverageRecordCount As Long
        Get
            Return mlAverageRecordCount
        End Get
        Set(value As Long)
            mlAverageRecordCount = value
        End Set
    End Property

    Public Property ParentSlice As SliceControllerInfo
        Get
            Return moParentSlice
        End Get
        Set(value As SliceControllerInfo)
            moParentSlice = value
        End Set
    End Property


    ''' <summary>
    ''' Appends four bits per character and adds to bitONCount without resetting it, so the caller's
    ''' starting value carries into the total; e.g. "bd" becomes "BD", then "0001" plus "0011" gives
    ''' "00010011" and bitONCount grows by 1+2=3.
    ''' </summary>
    Public Shared Function ConvertHexStringtoBinary(hexString As String, ByRef bitONCount As Integer) As String

        Dim index As Integer
        Dim retValue As String = String.Empty

        ' Upper-casing first makes lowercase letters map the same as capitals.
        hexString = hexString.ToUpper
        For index = 0 To hexString.Length - 1
            retValue = retValue & FunnyHexToBinaryString(hexString.Substring(index, 1), bitONCount)
        Next
        Return retValue

    End Function

    ''' <summary>
    ''' Starts the count at 0 in a local and discards it, returning only the bit string.
    ''' </summary>
    Public Shared Function ConvertHexStringtoBinary(hexString As String) As String

        Dim lnBitONCount As Integer
        Return ConvertHexStringtoBinary(hexString, lnBitONCount)

    End Function

    ''' <summary>
    ''' Maps one letter to its 4-bit string and adds that group's number of 1 bits to bitONCount;
    ''' e.g. "L" gives "1011" and adds 3.
    ''' </summary>
    Private Shared Function FunnyHexToBinaryString(hexString As String, ByRef bitONCount As Integer) As String

        Select Case hexString
            Case "A"
                Return "0000"
            Case "B"
                bitONCount = bitONCount + 1
                Return "0001"
            Case "C"
                bitONCount = bitONCount + 1
                Return "0010"
            Case "D"
                bitONCount = bitONCount + 2
                Return "0011"
            Case "E"
                bitONCount = bitONCount + 1
                Return "0100"
            Case "F"
                bitONCount = bitONCount + 2
                Return "0101"
            Case "G"
                bitONCount = bitONCount + 2
                Return "0110"
            Case "H"
                bitONCount = bitONCount + 3
                Return "0111"
            Case "I"
                bitONCount = bitONCount + 1
                Return "1000"
            Case "J"
                bitONCount = bitONCount + 2
                Return "1001"
            Case "K"
                bitONCount = bitONCount + 2
                Return "1010"
            Case "L"
                bitONCount = bitONCount + 3
                Return "1011"
            Case "M"
                bitONCount = bitONCount + 2
                Return "1100"
            Case "N"
                bitONCount = bitONCount + 3
                Return "1101"
            Case "O"
                bitONCount = bitONCount + 3
                Return "1110"
            Case "P"
                bitONCount = bitONCount + 4
                Return "1111"
            ' Any other character, including the digits 0 to 9, yields "----" and leaves the count
            ' alone, so the output always has four characters per input character.
            Case Else
                Return "----"
        End Select

    End Function

    ''' <summary>
    ''' Reverse of ConvertHexStringtoBinary: pads on the right with zeros to a multiple of four,
    ''' then turns each 4-character group into one letter; e.g. "101" gains one zero to become
    ''' "1010", which maps to "K", and an empty string returns empty.
    ''' </summary>
    Public Shared Function ConvertBinaryStringToHex(binaryString As String) As String

        Dim retValue As String = String.Empty
        Dim index, diff As Integer

        ' diff is how far the length runs past the last full group; adding 4 - diff zeros
        ' completes it so Substring below never reads past the end.
        diff = binaryString.Length Mod 4
        If diff > 0 Then
            For index = 1 To 4 - diff
                binaryString = binaryString & "0"
            Next
        End If

        ' Because of that padding, converting bits to letters and back can add up to three
        ' trailing zeros.
        For index = 0 To binaryString.Length - 1 Step 4
            retValue = retValue & BinaryToFunnyHexString(binaryString.Substring(index, 4))
        Next
        Return retValue

    End Function

    ''' <summary>
    ''' Reverse table of FunnyHexToBinaryString; a group holding anything but 0 and 1 becomes "-".
    ''' </summary>
    Private Shared Function BinaryToFunnyHexString(binaryString As String) As String

        Select Case binaryString
            Case "0000"
                Return "A"
            Case "0001"
                Return "B"
            Case "0010"
                Return "C"
            Case "0011"
                Return "D"
            Case "0100"
                Return "E"
            Case "0101"
                Return "F"
            Case "0110"
                Return "G"
            Case "0111"
                Return "H"
            Case "1000"
                Return "I"
            Case "1001"
                Return "J"
            Case "1010"
                Return "K"
            Case "1011"
                Return "L"
            Case "1100"
                Return "M"
            Case "1101"
                Return "N"
            Case "1110"
                Return "O"
            Case "1111"
                Return "P"
            Case Else
                Return "-"
        End Select

    End Function

    Public Property ReloadSlice As String
        Get
            Return msReloadSlice.Trim
        End Get
        Set(value As String)
            msReloadSlice = value.Trim
        End Set
    End Property

End Class
