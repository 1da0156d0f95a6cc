' Loads one compiled resource set per configured language and serves localized strings, images and
' icons from them, plus a localized message box. Every public entry point first checks the shared
' loaded flag and calls LoadResourceFiles lazily, which builds the language-to-ResourceSet
' dictionary and fixes the selected language that the overloads without a language argument use.
' Strings go through BuildString, which falls back to the key itself when no text exists, logs
' found and missing keys, strips a leading "@[x]" marker, fills format placeholders and can mark a
' hotkey. Message boxes reuse that path for their text and caption, and read the same marker as an
' icon number.
Imports System.Resources
Imports System.IO
Imports Dratalia.ResourcesManager

Public Class Resources

#Region "FIELDS"
  ''' <summary>
  ''' Set only at the end of a successful LoadResourceFiles; until then every public member triggers
  ''' a load on first use.
  ''' </summary>
  Private Shared mbResourcesLoaded As Boolean

  ''' <summary>
  ''' Taken from RegistrySettings.ResourceLog; the not-found name is the same text with "1" inserted
  ''' before its last four characters, e.g. "log.txt" becomes "log1.txt".
  ''' </summary>
  Friend Shared msResourceLogFoundItems As String
  Friend Shared msResourceLogNotFoundItems As String
  ''' <summary>
  ''' Uppercase abbreviation used by every overload without a language argument; set by
  ''' LoadResourceFiles and SelectLanguage.
  ''' </summary>
  Private Shared msSelectedLanguageAbbrev As String


  'constants and structures for GetIcon function
  '
  Private Const DI_MASK As Long = &H1
  Private Const DI_IMAGE As Long = &H2
  Private Const DI_NORMAL As Long = &H3

  Private Declare Function CreateIC Lib "gdi32" Alias "CreateICA" (ByVal lpDriverName As String, ByVal lpDeviceName As String, ByVal lpOutput As String, ByVal lpInitData As String) As Long
  Private Declare Function CreateCompatibleDC Lib "gdi32" (ByVal hdc As Long) As Long
  Private Declare Function SelectObject Lib "gdi32" (ByVal hdc As Long, ByVal hObject As Long) As Long
  Private Declare Function DrawIconEx Lib "user32" (ByVal hdc As Long, ByVal X As Long, ByVal y As Long, ByVal hIcon As Long, ByVal cxWidth As Long, ByVal cyWidth As Long, ByVal istepIfAniCur As Long, ByVal hbrFlickerFreeDraw As Long, ByVal diFlags As Long) As Long
  Private Declare Function DeleteDC Lib "gdi32" (ByVal hdc As Long) As Long

#End Region

  'Gets the displayed language
  Public Shared Function GetSelectedLanguage() As String

    ' Loading first lets LoadResourceFiles set the selected language before it is read below.
    If Not (mbResourcesLoaded) Then
      If Not (LoadResourceFiles) Then
        Return String.Empty
      End If
    End If

    ' Constants.LanguageList and Constants.LanguageAbbrevList are parallel comma lists, so the
    ' index of the matching abbreviation picks the display name; with lists such as
    ' "English,French" and "EN,FR", "fr" matches case-insensitively at index 1 and yields
    ' "French".
    Dim lsLanguage As String = msSelectedLanguageAbbrev
    Dim larrLanguageList() As String
    Dim larrLanguageAbbrevList() As String

    larrLanguageList = Constants.LanguageList.Split(",".ToCharArray)
    larrLanguageAbbrevList = Constants.LanguageAbbrevList.Split(",".ToCharArray)

    For liCount As Integer = 0 To larrLanguageAbbrevList.GetLength(0) - 1
      If String.Compare(lsLanguage, larrLanguageAbbrevList(liCount), True) = 0 Then
        Return larrLanguageList(liCount)
      End If
    Next
    ' An abbreviation that is not in the list gives an empty string rather than the default
    ' language name.
    Return String.Empty
  End Function

  'Returns a resource string in the selected language
  Public Shared Function GetString(ByVal psCode As String, ByVal psPrefix As String, ByVal psSuffix As String, ByVal pbUseHotKey As Boolean, ByVal ParamArray psParams() As String) As String

    ' A failed load makes every GetString overload return an empty string instead of the key
    ' fallback that BuildString gives.
    If Not (mbResourcesLoaded) Then
      If Not (LoadResourceFiles) Then
        Return String.Empty
      End If
    End If

    ' The ParamArray values end up as String.Format arguments in BuildString.
    Return GetStringX(msSelectedLanguageAbbrev, psCode, psPrefix, psSuffix, pbUseHotKey, psParams)

  End Function

  'Returns a resource string in the selected language
  Public Shared Function GetString(ByVal psCode As String, ByVal psPrefix As String, ByVal psSuffix As String, ByVal pbUseHotKey As Boolean) As String

    If Not (mbResourcesLoaded) Then
      If Not (LoadResourceFiles) Then
        Return String.Empty
      End If
    End If

    Return GetStringX(msSelectedLanguageAbbrev, psCode, psPrefix, psSuffix, pbUseHotKey)

  End Function

  'Returns a resource string in the selected language
  Public Shared Function GetString(ByVal psCode As String, ByVal psPrefix As String, ByVal psSuffix As String, ByVal ParamArray psParams() As String) As String

    If Not (mbResourcesLoaded) Then
      If Not (LoadResourceFiles) Then
        Return String.Empty
      End If
    End If

    Return GetStringX(msSelectedLanguageAbbrev, psCode, psPrefix, psSuffix, psParams)

  End Function

  'Returns a resource string in the selected language
  Public Shared Function GetString(ByVal psCode As String, ByVal psPrefix As String, ByVal psSuffix As String) As String

    If Not (mbResourcesLoaded) Then
      If Not (LoadResourceFiles) Then
        Return String.Empty
      End If
    End If

    Return GetStringX(msSelectedLanguageAbbrev, psCode, psPrefix, psSuffix)

  End Function

  'Returns a resource string in the selected language
  Public Shared Function GetString(ByVal psCode As String) As String

    If Not (mbResourcesLoaded) Then
      If Not (LoadResourceFiles) Then
        Return String.Empty
      End If
    End If

    Return GetStringX(msSelectedLanguageAbbrev, psCode)

  End Function

  'Returns a resource string in a specific language
  Public Shared Function GetStringX(ByVal languageAbbrev As String, ByVal psCode As String, ByVal psPrefix As String, ByVal psSuffix As String, ByVal pbUseHotKey As Boolean, ByVal ParamArray psParams() As String) As String
    ' The abbreviation is uppercased to match dictionary keys, so the entries in
    ' Constants.LanguageAbbrevList must be uppercase for lookups to find them; a Nothing argument
    ' fails here.
    languageAbbrev = languageAbbrev.ToUpper

    ' When this is the first call in the process, the language passed here also becomes the
    ' selected language, because LoadResourceFiles stores it.
    If Not (mbResourcesLoaded) Then
      If Not (LoadResourceFiles(languageAbbrev)) Then
        Return String.Empty
      End If
    End If

    Return BuildString(languageAbbrev, psCode, psPrefix, psSuffix, pbUseHotKey, psParams)

  End Function

  'Returns a resource string in a specific language
  Public Shared Function GetStringX(ByVal languageAbbrev As String, ByVal psCode As String, ByVal psPrefix As String, ByVal psSuffix As String, ByVal pbUseHotKey As Boolean) As String
    languageAbbrev = languageAbbrev.ToUpper

    If Not (mbResourcesLoaded) Then
      If Not (LoadResourceFiles(languageAbbrev)) Then
        Return String.Empty
      End If
    End If

    Return BuildString(languageAbbrev, psCode, psPrefix, psSuffix, pbUseHotKey)

  End Function

  'Returns a resource string in a specific language
  Public Shared Function GetStringX(ByVal languageAbbrev As String, ByVal psCode As String, ByVal psPrefix As String, ByVal psSuffix As String, ByVal ParamArray psParams() As String) As String
    languageAbbrev = languageAbbrev.ToUpper

    If Not (mbResourcesLoaded) Then
      If Not (LoadResourceFiles(languageAbbrev)) Then
        Return String.Empty
      End If
    End If

    ' This overload never marks a hotkey, so any "@[x]" marker is only stripped.
    Return BuildString(languageAbbrev, psCode, psPrefix, psSuffix, False, psParams)

  End Function

  'Returns a resource string in a specific language
  Public Shared Function GetStringX(ByVal languageAbbrev As String, ByVal psCode As String, ByVal psPrefix As String, ByVal psSuffix As String) As String
    languageAbbrev = languageAbbrev.ToUpper

    If Not (mbResourcesLoaded) Then
      If Not (LoadResourceFiles(languageAbbrev)) Then
        Return String.Empty
      End If
    End If

    Return BuildString(languageAbbrev, psCode, psPrefix, psSuffix, False)

  End Function

  'Returns a resource string in a specific language
  Public Shared Function GetStringX(ByVal languageAbbrev As String, ByVal psCode As String) As String
    languageAbbrev = languageAbbrev.ToUpper

    If Not (mbResourcesLoaded) Then
      If Not (LoadResourceFiles(languageAbbrev)) Then
        Return String.Empty
      End If
    End If

    Return BuildString(languageAbbrev, psCode, String.Empty, String.Empty, False)

  End Function

  'Returns a resource image in a specific language
  Public Shared Function GetImage(ByVal languageAbbrev As String, ByVal psCode As String) As Image
    ' Unlike BuildString, a missing language yields Nothing, not a fallback.
    languageAbbrev = languageAbbrev.ToUpper
    Dim loImage As Image

    If Not (mbResourcesLoaded) Then
      If Not (LoadResourceFiles(languageAbbrev)) Then
        Return Nothing
      End If
    End If

    If mRS.ContainsKey(languageAbbrev) Then
      Try
        ' The lookup ignores case; a key with no entry gives Nothing, which the cast passes
        ' through as a Nothing result.
        loImage = CType(mRS(languageAbbrev).GetObject(psCode, True), Image)

      Catch ex As InvalidCastException
        ' Icons stored in the resource file fail the Image cast, so they are read again as Icon
        ' and converted to a bitmap; an object that is neither still throws from here.
        loImage = CType(mRS(languageAbbrev).GetObject(psCode, True), Icon).ToBitmap

      Catch ex As Exception
        Throw

      End Try
      Return loImage
    Else
      Return Nothing
    End If

  End Function


  'Returns a resource image in the selected language
  Public Shared Function GetImage(ByVal psCode As String) As Image

    If Not (mbResourcesLoaded) Then
      If Not (LoadResourceFiles(String.Empty)) Then
        Return Nothing
      End If
    End If

    Return GetImage(msSelectedLanguageAbbrev, psCode)

  End Function


  'Creates a resource image in a specific language file
  Public Shared Function CreateImage(ByVal languageAbbrev As String, ByVal psCode As String, ByVal psOutputFile As String) As Boolean
    languageAbbrev = languageAbbrev.ToUpper

    If Not (mbResourcesLoaded) Then
      If Not (LoadResourceFiles(languageAbbrev)) Then
        Return False
      End If
    End If

    If mRS.ContainsKey(languageAbbrev) Then
      Try
        ' Any failure, including a missing key that leaves Nothing to save, is rethrown; False
        ' comes only from a failed load or an unknown language.
        CType(mRS(languageAbbrev).GetObject(psCode, True), Image).Save(psOutputFile)
        Return True

      Catch ex As Exception
        Throw ex

      End Try

    Else
      Return False

    End If

  End Function

  'Creates a resource image in a specific language file
  Public Shared Function CreateImage(ByVal psCode As String, ByVal psOutputFile As String) As Boolean

    If Not (mbResourcesLoaded) Then
      If Not (LoadResourceFiles(String.Empty)) Then
        Return False
      End If
    End If

    Return CreateImage(msSelectedLanguageAbbrev, psCode, psOutputFile)
  End Function

  'Returns a resource icon in a specific language
  Public Shared Function GetIcon(ByVal languageAbbrev As String, ByVal psCode As String) As Icon
    languageAbbrev = languageAbbrev.ToUpper

    If Not (mbResourcesLoaded) Then
      If Not (LoadResourceFiles(languageAbbrev)) Then
        Return Nothing
      End If
    End If

    If mRS.ContainsKey(languageAbbrev) Then
      ' There is no Image-to-Icon conversion here, so a key holding a bitmap throws
      ' InvalidCastException.
      Return CType(mRS(languageAbbrev).GetObject(psCode, True), Icon)
    Else
      Return Nothing
    End If

  End Function

  'Returns a resource icon
  Public Shared Function GetIcon(ByVal psCode As String) As Icon

    If Not (mbResourcesLoaded) Then
      If Not (LoadResourceFiles(String.Empty)) Then
        Return Nothing
      End If
    End If

    Return GetIcon(msSelectedLanguageAbbrev, psCode)
  End Function

  'Creates a resource icon in a specific language file
  Public Shared Function CreateIcon(ByVal languageAbbrev As String, ByVal psCode As String, ByVal psOutputFile As String) As Boolean
    languageAbbrev = languageAbbrev.ToUpper
    If Not (mbResourcesLoaded) Then
      If Not (LoadResourceFiles(languageAbbrev)) Then
        Return False
      End If
    End If

    If mRS.ContainsKey(languageAbbrev) Then
      Try
        Dim loIcon As Icon = CType(mRS(languageAbbrev).GetObject(psCode, True), Icon)
        ' FileMode.Create overwrites an existing file, and the Using block closes the stream
        ' before True is returned.
        Using loStream As New FileStream(psOutputFile, FileMode.Create)
          loIcon.Save(loStream)
        End Using
        Return True

      Catch ex As Exception
        ' Unlike CreateImage, every failure here is reported as False rather than thrown.
        Return False
      End Try

    Else
      Return False

    End If

  End Function
  'Create a resource icon in the selected language file
  Public Shared Function CreateIcon(ByVal psCode As String, ByVal psOutputFile As String) As Boolean

    If Not (mbResourcesLoaded) Then
      If Not (LoadResourceFiles(String.Empty)) Then
        Return False
      End If
    End If

    Return CreateIcon(msSelectedLanguageAbbrev, psCode, psOutputFile)
  End Function

  'Get Message Combo Array
  Public Shared Function GetMesssageComboArray(ByVal languageAbbrev As String, ByVal psResourceCode As String, ByVal psAppCode As String, ByRef parrComboArray() As String, Optional pbSplitKeys As Boolean = False) As Boolean

    Dim larrSplitFirst() As String
    Dim larrSplitSecond() As String
    Dim liCount As Integer
    Dim lbError As Boolean
    Dim lsBuffer As String

    languageAbbrev = languageAbbrev.ToUpper

    ' GetStringX performs the lazy load, so this overload needs no loaded check of its own.
    lsBuffer = GetStringX(languageAbbrev, psResourceCode)

    If lsBuffer.Length = 0 Then
      ' Matches the Show overload that takes caption, buttons, icon, prefix, suffix and
      ' parameters, so psAppCode is the caption code and psResourceCode becomes format argument
      ' {0} of the error text.
      Resources.MessageBox.Show("MSG_ERROR_STR_FLD_DESCRIPTION_FORMAT_COMBO", psAppCode, MessageBoxButtons.OK, MessageBoxIcon.Error, String.Empty, String.Empty, psResourceCode)
      Return False
    End If

    ' BuildString returns the key itself when no text exists, so text that begins with the
    ' requested code is treated as a missing entry.
    If lsBuffer.Length >= psResourceCode.Length Then
      If lsBuffer.Substring(0, psResourceCode.Length) = psResourceCode Then
        lbError = True
      Else
        lbError = False
      End If

    Else
      lbError = False

    End If

    If lbError Then
      Resources.MessageBox.Show("MSG_ERROR_STR_FLD_DESCRIPTION_FORMAT_COMBO", psAppCode, MessageBoxButtons.OK, MessageBoxIcon.Error, String.Empty, String.Empty, psResourceCode)
      Return False
    Else
      ' Items are separated by "|"; with pbSplitKeys each item must hold "key;text" and only the
      ' text is kept, e.g. "1;Yes|2;No" gives {"Yes","No"}, otherwise {"1;Yes","2;No"}.
      larrSplitFirst = lsBuffer.Split("|".ToCharArray)
      If pbSplitKeys Then
        For liCount = 0 To larrSplitFirst.Length - 1
          ' An item without ";" has no second element and throws IndexOutOfRangeException.
          larrSplitSecond = larrSplitFirst(liCount).Split(";".ToCharArray)
          larrSplitFirst(liCount) = larrSplitSecond(1)
        Next
      End If
      ' The ByRef array is assigned only on success; on False the caller's array is left as it
      ' was.
      parrComboArray = larrSplitFirst
      Return True
    End If

  End Function

  'Get Message Combo Array
  Public Shared Function GetMesssageComboArray(ByVal psResourceCode As String, ByVal psAppCode As String, ByRef parrComboArray() As String, Optional pbSplitKeys As Boolean = False) As Boolean

    If Not (mbResourcesLoaded) Then
      If Not (LoadResourceFiles) Then
        Return False
      End If
    End If

    Return GetMesssageComboArray(msSelectedLanguageAbbrev, psResourceCode, psAppCode, parrComboArray, pbSplitKeys)

  End Function

  ''' <summary>
  ''' Gets version 5 preferences information 
  ''' </summary>
  Public Shared Function GetSelectedLanguageV5() As String
    ' Always "EN", so a load without an explicit language starts from English unless
    ' ResourceLanguage rejects it.
    Dim lsReturnValue As String = "EN"
    Return lsReturnValue
  End Function

  'Loads the resource files
  Public Shared Function LoadResourceFiles(Optional ByVal languageAbbrev As String = "", Optional ByVal forceReload As Boolean = False) As Boolean
    languageAbbrev = languageAbbrev.ToUpper
    Try
      ' With forceReload the language choice and log names are recomputed, but CreateResourceSets
      ' only adds missing languages, so sets already loaded are kept.
      If forceReload OrElse Not (mbResourcesLoaded) Then

        CreateResourceSets()

        ' An empty argument takes the language from GetSelectedLanguageV5 and, if it is invalid,
        ' also writes the default back to the registry preference; an explicit invalid language
        ' falls back to the default without saving it.
        If languageAbbrev.Length = 0 Then
          msSelectedLanguageAbbrev = GetSelectedLanguageV5()
          If Not (ResourceLanguage.IsValidLanguage(msSelectedLanguageAbbrev)) Then
            RegistrySettings.LanguagePreference = Constants.DefaultLanguage
            msSelectedLanguageAbbrev = Constants.DefaultLanguage
          End If
        Else
          msSelectedLanguageAbbrev = languageAbbrev
          If Not (ResourceLanguage.IsValidLanguage(msSelectedLanguageAbbrev)) Then
            msSelectedLanguageAbbrev = Constants.DefaultLanguage
          End If
        End If

        msResourceLogFoundItems = RegistrySettings.ResourceLog
        If msResourceLogFoundItems.Length > 0 Then
          msResourceLogNotFoundItems = msResourceLogFoundItems.Substring(0, msResourceLogFoundItems.Length - 4) & "1" & msResourceLogFoundItems.Substring(msResourceLogFoundItems.Length - 4)
        Else
          msResourceLogNotFoundItems = String.Empty
        End If

        mbResourcesLoaded = True
      End If
      ' Always True when this line is reached, because any failure above propagates as an
      ' exception.
      Return mbResourcesLoaded

    Catch ex As Exception
      Throw

    End Try

  End Function


  'Display the language selection dialog
  Public Shared Sub SelectLanguage()
    ' Call after resources are loaded: if the first lazy load runs later, LoadResourceFiles
    ' replaces the language chosen here.
    Dim lsLanguageAbbrev As String = RegistrySettings.LanguagePreference
    Dim lfLanguage As New fLanguage(lsLanguageAbbrev)

    ' The dialog is modal, so LanguageAbbrev is read only after the user closes it.
    lfLanguage.ShowDialog()
    lsLanguageAbbrev = lfLanguage.LanguageAbbrev
    lfLanguage.Dispose()

    RegistrySettings.LanguagePreference = lsLanguageAbbrev
    ' No reload is needed because every listed language already has a set; only the key used for
    ' lookups changes. The value is stored without uppercasing or validation.
    msSelectedLanguageAbbrev = lsLanguageAbbrev

  End Sub

#Region "PRIVATE METHODS"
  ''' <summary>
  ''' Keyed by the abbreviations exactly as written in Constants.LanguageAbbrevList; a language
  ''' whose set failed to open has no entry.
  ''' </summary>
  Private Shared mRS As New Dictionary(Of String, ResourceSet)

  'Creates the resource sets
  Private Shared Sub CreateResourceSets()
    ' Each abbreviation maps to the file "cyrino.<abbrev>.resources" in the application directory.
    Dim laLanguageList() As String = Constants.LanguageAbbrevList.Split(",".ToCharArray)

    Dim lsAppPath As String = String.Empty
    Try
      lsAppPath = My.Application.Info.DirectoryPath

      For liCount As Integer = 0 To laLanguageList.GetLength(0) - 1
        Try
          ' The ContainsKey check lets forced reloads and repeated abbreviations skip languages
          ' already added.
          If Not (mRS.ContainsKey(laLanguageList(liCount))) Then
            mRS.Add(laLanguageList(liCount), New ResourceSet(Path.Combine(lsAppPath, "cyrino." & laLanguageList(liCount) & ".resources")))
          End If
        Catch ex As ArgumentException
          'Ignore this exception
        Catch ex As Exception
          Throw

        End Try
      Next

    Catch ex As Exception
      Throw

    End Try

  End Sub

  'Builds a string
  Private Shared Function BuildString(ByVal languageAbbrev As String, ByVal psKey As String, ByVal psPrefix As String, ByVal psSuffix As String, ByVal pbUseHotKey As Boolean, ByVal ParamArray psParams() As String) As String
    Dim loBuffer As Text.StringBuilder
    Dim lsHotKey As String = Nothing

    Try
      If mRS.ContainsKey(languageAbbrev) Then
        ' The key is matched ignoring case; a missing key gives Nothing, which produces an empty
        ' builder, so the length test below catches it.
        loBuffer = New Text.StringBuilder(mRS(languageAbbrev).GetString(psKey, True))

        If loBuffer Is Nothing OrElse loBuffer.Length = 0 Then
          ' Missing or empty text is logged as not found and the key itself is shown, so
          ' untranslated entries remain visible.
          ResourceLogger.AppendResourceToLog(psKey, False)
          loBuffer = New Text.StringBuilder(psKey)

        Else
          ResourceLogger.AppendResourceToLog(psKey, True)

          'Extract the hotkey
          Dim liStart As Integer = loBuffer.ToString.IndexOf("@[")
          Dim liEnd As Integer = loBuffer.ToString.IndexOf("]")

          ' The marker is honored only at position 0; the first "]" closes it, so "@[S]Save" gives
          ' hotkey "S" (index 2, length 3 - 2 = 1) and Remove(0, 4) leaves "Save".
          If liStart = 0 And liEnd > 0 Then
            lsHotKey = loBuffer.ToString.Substring(liStart + 2, liEnd - 2)
            loBuffer.Remove(liStart, liEnd + 1)
          End If

          'Replace tokens
          If Not (psParams Is Nothing) AndAlso psParams.Length > 0 Then
            Try
              ' A format error is swallowed and the text is kept unformatted; with no parameters,
              ' braces in the text are left untouched.
              loBuffer = New Text.StringBuilder(String.Format(loBuffer.ToString(), psParams))

            Catch ex As Exception
            End Try

          End If

          If pbUseHotKey AndAlso Not (lsHotKey Is Nothing) AndAlso lsHotKey.Length > 0 Then
            ' The "&" goes before the first case-insensitive occurrence of the hotkey text, e.g.
            ' "Save" with "s" becomes "&Save"; if the text does not contain it, nothing is marked.
            Dim liHotKeyIndex As Integer = loBuffer.ToString.ToLower.IndexOf(lsHotKey.ToLower)
            If liHotKeyIndex <> -1 Then
              loBuffer.Insert(liHotKeyIndex, "&")
            End If
          End If
        End If

      Else
        ' A language without a resource set returns the key without logging it.
        loBuffer = New Text.StringBuilder(psKey)

      End If

      ' Prefix and suffix wrap the result in every branch, including the key fallback.
      Return psPrefix & loBuffer.ToString & psSuffix

    Catch ex As Exception
      Throw
    End Try

  End Function

  Private Shared Function BuildString(ByVal psKey As String, ByVal psPrefix As String, ByVal psSuffix As String, ByVal pbUseHotKey As Boolean, ByVal ParamArray psParams() As String) As String
    Return BuildString(msSelectedLanguageAbbrev, psKey, psPrefix, psSuffix, pbUseHotKey, psParams)
  End Function


#End Region

#Region "Classes"
  ''' <summary>
  ''' Each Show overload fills in defaults (no owner, OK button, no icon, first default button, no
  ''' options, empty prefix and suffix) and forwards to BuildMessageBox; psCode and caption are
  ''' resource keys, not display text.
  ''' </summary>
  Public Class MessageBox

    Public Shared Function Show(owner As System.Windows.Forms.IWin32Window, ByVal psCode As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal defaultButton As MessageBoxDefaultButton, ByVal options As MessageBoxOptions) As DialogResult
      Return BuildMessageBox(owner, psCode, caption, buttons, icon, defaultButton, options, String.Empty, String.Empty)
    End Function

    Public Shared Function Show(owner As System.Windows.Forms.IWin32Window, ByVal psCode As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal defaultButton As MessageBoxDefaultButton, ByVal options As MessageBoxOptions, ByVal psPrefix As String, ByVal psSuffix As String, ByVal ParamArray psParams() As String) As DialogResult
      Return BuildMessageBox(owner, psCode, caption, buttons, icon, defaultButton, options, psPrefix, psSuffix, psParams)
    End Function

    Public Shared Function Show(owner As System.Windows.Forms.IWin32Window, ByVal psCode As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal defaultButton As MessageBoxDefaultButton, ByVal psPrefix As String, ByVal psSuffix As String, ByVal ParamArray psParams() As String) As DialogResult
      Return BuildMessageBox(owner, psCode, caption, buttons, icon, defaultButton, Nothing, psPrefix, psSuffix, psParams)
    End Function

    Public Shared Function Show(owner As System.Windows.Forms.IWin32Window, ByVal psCode As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal psPrefix As String, ByVal psSuffix As String, ByVal ParamArray psParams() As String) As DialogResult
      Return BuildMessageBox(owner, psCode, caption, buttons, icon, MessageBoxDefaultButton.Button1, Nothing, psPrefix, psSuffix, psParams)
    End Function

    Public Shared Function Show(owner As System.Windows.Forms.IWin32Window, ByVal psCode As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal psPrefix As String, ByVal psSuffix As String, ByVal ParamArray psParams() As String) As DialogResult
      Return BuildMessageBox(owner, psCode, caption, buttons, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, Nothing, psPrefix, psSuffix, psParams)
    End Function

    Public Shared Function Show(owner As System.Windows.Forms.IWin32Window, ByVal psCode As String, ByVal caption As String, ByVal psPrefix As String, ByVal psSuffix As String, ByVal ParamArray psParams() As String) As DialogResult
      Return BuildMessageBox(owner, psCode, caption, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, Nothing, psPrefix, psSuffix, psParams)
    End Function

    Public Shared Function Show(owner As System.Windows.Forms.IWin32Window, ByVal psCode As String, ByVal caption As String) As DialogResult
      Return BuildMessageBox(owner, psCode, caption, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, Nothing, String.Empty, String.Empty)
    End Function

    Public Shared Function Show(owner As System.Windows.Forms.IWin32Window, ByVal psCode As String) As DialogResult
      Return BuildMessageBox(owner, psCode, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, Nothing, String.Empty, String.Empty)
    End Function



    Public Shared Function Show(ByVal psCode As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal defaultButton As MessageBoxDefaultButton, ByVal options As MessageBoxOptions) As DialogResult
      Return BuildMessageBox(Nothing, psCode, caption, buttons, icon, defaultButton, options, String.Empty, String.Empty)
    End Function

    Public Shared Function Show(ByVal psCode As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal defaultButton As MessageBoxDefaultButton, ByVal options As MessageBoxOptions, ByVal psPrefix As String, ByVal psSuffix As String, ByVal ParamArray psParams() As String) As DialogResult
      Return BuildMessageBox(Nothing, psCode, caption, buttons, icon, defaultButton, options, psPrefix, psSuffix, psParams)
    End Function

    Public Shared Function Show(ByVal psCode As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal defaultButton As MessageBoxDefaultButton, ByVal psPrefix As String, ByVal psSuffix As String, ByVal ParamArray psParams() As String) As DialogResult
      Return BuildMessageBox(Nothing, psCode, caption, buttons, icon, defaultButton, Nothing, psPrefix, psSuffix, psParams)
    End Function

    Public Shared Function Show(ByVal psCode As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal psPrefix As String, ByVal psSuffix As String, ByVal ParamArray psParams() As String) As DialogResult
      Return BuildMessageBox(Nothing, psCode, caption, buttons, icon, MessageBoxDefaultButton.Button1, Nothing, psPrefix, psSuffix, psParams)
    End Function

    Public Shared Function Show(ByVal psCode As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal psPrefix As String, ByVal psSuffix As String, ByVal ParamArray psParams() As String) As DialogResult
      Return BuildMessageBox(Nothing, psCode, caption, buttons, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, Nothing, psPrefix, psSuffix, psParams)
    End Function

    Public Shared Function Show(ByVal psCode As String, ByVal caption As String, ByVal psPrefix As String, ByVal psSuffix As String, ByVal ParamArray psParams() As String) As DialogResult
      Return BuildMessageBox(Nothing, psCode, caption, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, Nothing, psPrefix, psSuffix, psParams)
    End Function

    Public Shared Function Show(ByVal psCode As String, ByVal caption As String) As DialogResult
      Return BuildMessageBox(Nothing, psCode, caption, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, Nothing, String.Empty, String.Empty)
    End Function

    Public Shared Function Show(ByVal psCode As String) As DialogResult
      Return BuildMessageBox(Nothing, psCode, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, Nothing, String.Empty, String.Empty)
    End Function

  End Class

  'Used only if defined icontype in resource file
  Private Shared Function GetMessageIconType(languageAbbrev As String, psKey As String, ByVal defaultIcon As MessageBoxIcon) As MessageBoxIcon
    Dim lsBuffer As String
    Dim lsIcon As String

    ' Reads the same leading "@[...]" marker that BuildString strips, but treats its content as a
    ' numeric MessageBoxIcon value.
    If mRS.ContainsKey(languageAbbrev) Then
      lsBuffer = mRS(languageAbbrev).GetString(psKey, True)

      If Not (lsBuffer Is Nothing) AndAlso lsBuffer.Length > 0 Then
        Dim liStart As Integer = lsBuffer.ToString.IndexOf("@[")
        Dim liEnd As Integer = lsBuffer.ToString.IndexOf("]")

        ' Only a marker at position 0 counts; "@[16]Disk full" yields 16, which is
        ' MessageBoxIcon.Error, while a non-numeric marker keeps the caller's icon.
        If liStart = 0 And liEnd > 0 Then
          lsIcon = lsBuffer.Substring(liStart + 2, liEnd - 2)
          If lsIcon.Length > 0 AndAlso IsNumeric(lsIcon) Then
            Return CType(CInt(lsIcon), MessageBoxIcon)
          Else
            Return defaultIcon
          End If
        Else
          Return defaultIcon
        End If
      Else
        Return defaultIcon
      End If
    Else
      Return defaultIcon
    End If

  End Function

  Private Shared Function GetMessageIconType(psKey As String, ByVal defaultIcon As MessageBoxIcon) As MessageBoxIcon
    Return GetMessageIconType(msSelectedLanguageAbbrev, psKey, defaultIcon)
  End Function

  Private Shared Function BuildMessageBox(owner As System.Windows.Forms.IWin32Window, ByVal psCode As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal defaultButton As MessageBoxDefaultButton, ByVal options As MessageBoxOptions, ByVal psPrefix As String, ByVal psSuffix As String, ByVal ParamArray psParams() As String) As DialogResult
    ' The text is built without hotkey marking, so an icon marker is removed rather than turned
    ' into a hotkey; the caption is looked up as a key too, and unknown captions show as given but
    ' are logged as missing.
    Return fMessageBox.Show(owner, GetString(psCode, psPrefix, psSuffix, False, psParams), GetString(caption), buttons, GetMessageIconType(psCode, icon), defaultButton, options)
  End Function
#End Region

End Class
