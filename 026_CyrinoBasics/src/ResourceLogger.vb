' Keeps two bounded logs of resource IDs, one for IDs that were found and one for IDs that were
' not. Each log is a single run of uppercased IDs separated by commas. Before each append, the
' file's size is checked. Past the cap, the file is rewritten with only the most recent IDs, so it
' never grows without limit. The paths come from Resources, and an empty path turns logging off
' for that list.
#Region "Namespace Cyrino.Basics"

#Region "Namespace Class ResourceLogger"
Friend Class ResourceLogger
#Region "Private variables"
    ''' <summary>
    ''' A purge keeps the 200 newest IDs. A purge starts once the file exceeds 100 * 1024 = 102400
    ''' bytes.
    ''' </summary>
    Private Const miLastCallsNumberDefault As Integer = 200
    Private Const mlMaxResourceLogFileSizeDefault As Long = 100 * 1024

    Private Shared miLastCallsNumber As Integer = miLastCallsNumberDefault
    Private Shared mlMaxResourceLogFileSize As Long = mlMaxResourceLogFileSizeDefault
#End Region

#Region "Class members"
    Public Shared Sub AppendResourceToLog(ByVal psResourceID As String, _
                                          ByVal pbInsertIntoFoundItemList As Boolean)

        Dim lsResourceLogFile As String
        If pbInsertIntoFoundItemList Then
            lsResourceLogFile = Resources.msResourceLogFoundItems
        Else
            lsResourceLogFile = Resources.msResourceLogNotFoundItems
        End If

        ' Nothing is written when the selected log path is empty or the ID is empty.
        If lsResourceLogFile.Length = 0 OrElse psResourceID.Length = 0 Then Return

        Try
            ' A missing file reports size 0, so the first write creates the file without a purge.
            If GetFileSize(lsResourceLogFile) > mlMaxResourceLogFileSize Then
                'purge the file - keep only the most recent calls
                PurgeResourceLog(lsResourceLogFile)
            End If
            ' True opens the file for appending. Each ID is followed by a comma, with no line
            ' breaks.
            Dim loSW As New System.IO.StreamWriter(lsResourceLogFile, True)

            loSW.Write(psResourceID.ToUpper & ",")
            loSW.Close()
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    Private Shared Sub PurgeResourceLog(ByVal psLogFile As String)
        Try
            Dim loSR As New System.IO.StreamReader(psLogFile)
            Dim lsExistingLogFile As String = loSR.ReadToEnd
            loSR.Close()
            ' Line breaks are stripped first so that stray newlines cannot join two IDs into one
            ' element.
            Dim laExistingLogFile() As String = lsExistingLogFile.Replace(vbLf, "").Replace(vbCr, "").Split(",".ToCharArray)
            Dim loSW As New System.IO.StreamWriter(psLogFile, False)
            Dim liInd As Integer
            ' With 300 IDs, the trailing comma gives 301 elements and the last is empty. The loop
            ' starts at 301 - 200 - 1 = 100, writes elements 100 to 299 (the 200 newest) and skips
            ' the empty last element.
            For liInd = Math.Max(laExistingLogFile.Length - miLastCallsNumber - 1, 0) To laExistingLogFile.Length - 1
                If laExistingLogFile(liInd).Length > 0 Then loSW.Write(laExistingLogFile(liInd).ToUpper & ",")
            Next
            loSW.Close()

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Any failure, such as a missing file, yields 0 instead of an exception.
    ''' </summary>
    Private Shared Function GetFileSize(ByVal psFile As String) As Double
        Try
            Dim loFi As New System.IO.FileInfo(psFile)
            Return loFi.Length
        Catch ex As Exception
            Return 0
        End Try
    End Function
#End Region
End Class

#End Region

#End Region
