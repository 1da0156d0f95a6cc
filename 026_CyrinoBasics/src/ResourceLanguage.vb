' Describes one UI language by its name, abbreviation, instruction text and default flag, and
' builds the full set from three comma-separated lists in Constants that line up by position. The
' abbreviation is the identity. Equals compares only the abbreviation, so a bare key made with the
' one-argument constructor can find the matching full entry in a bound list. LanguageSelectionText
' joins the name and the instruction for display in the picker.
#Region "Namespace Cyrino.Basics"

#Region "Namespace Class ResourceLanguage"
#Region "namespace Class ResourceLanguage"
Friend Class ResourceLanguage
#Region "Private class variables"
    Private msLanguage As String
    Private msLanguageAbbreviation As String
    Private msLanguageInstruction As String
    Private mbLanguageDefault As Boolean
#End Region


#Region "Class members"
    Public Property Language() As String
        Get
            Return msLanguage
        End Get
        Set(ByVal Value As String)
            msLanguage = Value
        End Set
    End Property
    Public Property LanguageAbbreviation() As String
        Get
            Return msLanguageAbbreviation
        End Get
        Set(ByVal Value As String)
            msLanguageAbbreviation = Value
        End Set
    End Property
    Public Property LanguageInstruction() As String
        Get
            Return msLanguageInstruction
        End Get
        Set(ByVal Value As String)
            msLanguageInstruction = Value
        End Set
    End Property
    Public Property LanguageDefault() As Boolean
        Get
            Return mbLanguageDefault
        End Get
        Set(ByVal Value As Boolean)
            mbLanguageDefault = Value
        End Set
    End Property

    'text for displaying the language in the selection list
    Public ReadOnly Property LanguageSelectionText() As String
        Get
            ' A name X with instruction Y shows as "X (Y)". The language dialog uses this property
            ' as its display member.
            Return Language & " (" & LanguageInstruction & ")"

        End Get
    End Property


    Public Sub New(ByVal psLanguage As String, _
                    ByVal psLanguageAbbreviation As String, _
                    ByVal psLanguageInstruction As String, _
                    ByVal pbLanguageDefault As Boolean)
        Language = psLanguage
        LanguageAbbreviation = psLanguageAbbreviation
        LanguageInstruction = psLanguageInstruction
        LanguageDefault = pbLanguageDefault
    End Sub

    ''' <summary>
    ''' Builds a bare lookup key with only the abbreviation set, which is all that Equals compares.
    ''' </summary>
    Public Sub New(ByVal psLanguageAbbreviation As String)
        Language = String.Empty
        LanguageAbbreviation = psLanguageAbbreviation
        LanguageInstruction = String.Empty
        LanguageDefault = False
    End Sub

    Public Shared Function GetResourceLanguages() As ResourceLanguage()

        Dim loResLanguagesAL As New ArrayList
        ' Entry i of each list belongs to the same language. The abbreviation and instruction
        ' lists need at least as many entries as the language list, or the indexing below throws.
        Dim laLanguages() As String = Constants.LanguageList.Split(",".ToCharArray)
        Dim laLanguageAbbrevs() As String = Constants.LanguageAbbrevList.Split(",".ToCharArray)
        Dim laLanguageInstr() As String = Constants.LanguageInstrList.Split(",".ToCharArray)
        Dim liInd As Integer
        For liInd = 0 To laLanguages.GetLength(0) - 1
            ' LanguageDefault is True only where the abbreviation equals
            ' Constants.DefaultLanguage. With no match, no entry is flagged; with duplicates,
            ' several are.
            Dim loResLang As New ResourceLanguage(laLanguages(liInd), laLanguageAbbrevs(liInd), laLanguageInstr(liInd), laLanguageAbbrevs(liInd) = Constants.DefaultLanguage)
            loResLanguagesAL.Add(loResLang)
        Next

        If loResLanguagesAL.Count > 0 Then
            Return DirectCast(loResLanguagesAL.ToArray(GetType(ResourceLanguage)), ResourceLanguage())
        Else
            Return Nothing
        End If

    End Function

    Public Shared Function IsValidLanguage(ByVal psLanguageCode As String) As Boolean
        ' An empty code is rejected outright. Otherwise the result depends on
        ' LibraryFunctions.StringFunctions.InStrArray finding the code in the abbreviation list.
        Return (psLanguageCode.Length > 0 And LibraryFunctions.StringFunctions.InStrArray(Constants.LanguageAbbrevList, psLanguageCode))
    End Function

    Public Overrides Function ToString() As String
        ' Returns only the name, without the instruction that LanguageSelectionText adds.
        Return Language
    End Function

    ''' <summary>
    ''' Compares abbreviations only, so entries with different names or instructions still match.
    ''' Nothing on either side, including both, gives False.
    ''' </summary>
    Public Shared Function Equals(ByVal objA As ResourceLanguage, ByVal objB As ResourceLanguage) As Boolean
        If objA Is Nothing Or objB Is Nothing Then
            Return False
        ElseIf objA.LanguageAbbreviation = objB.LanguageAbbreviation Then
            Return True
        Else
            Return False
        End If

    End Function


#End Region
End Class

#End Region
#End Region

#End Region
