Imports Microsoft.Win32

''' <summary>
''' Small helpers used across the add-in.
''' </summary>
Public Class LibraryFunctions

    ''' <summary>
    ''' Settings live under HKEY_CURRENT_USER. Mono keeps that hive in files under the user's
    ''' profile.
    ''' </summary>
    Public Class RegistryFunctions

        ''' <summary>
        ''' A missing key or value gives poDefault.
        ''' </summary>
        Public Shared Function ReadFromRegistry(ByVal psKey As String, ByVal psValueName As String, ByVal poDefault As Object) As Object
            Using loKey As RegistryKey = Registry.CurrentUser.OpenSubKey(psKey)
                If loKey Is Nothing Then
                    Return poDefault
                End If
                Return loKey.GetValue(psValueName, poDefault)
            End Using
        End Function

        ''' <summary>
        ''' Creates the key when it is missing. Values other than numbers, byte arrays and strings
        ''' are stored as their text, so a Boolean reads back as "True" or "False".
        ''' </summary>
        Public Shared Sub WriteToRegistry(ByVal psKey As String, ByVal psValueName As String, ByVal poValue As Object)
            Using loKey As RegistryKey = Registry.CurrentUser.CreateSubKey(psKey)
                loKey.SetValue(psValueName, poValue)
            End Using
        End Sub

    End Class

    Public Class StringFunctions

        ''' <summary>
        ''' True when psValue equals one entry of the comma-separated psList. The comparison is
        ''' exact, so callers lower-case both sides when case must not matter.
        ''' </summary>
        Public Shared Function InStrArray(ByVal psList As String, ByVal psValue As String) As Boolean
            For Each lsItem As String In psList.Split(",".ToCharArray)
                If lsItem = psValue Then
                    Return True
                End If
            Next
            Return False
        End Function

    End Class

    Public Class ConversionFunctions

        ''' <summary>
        ''' ASCII bytes, one per character; characters above 127 become "?".
        ''' </summary>
        Public Shared Function StringToByteArray(ByVal psString As String) As Byte()
            Return (New System.Text.ASCIIEncoding()).GetBytes(psString)
        End Function

        ''' <summary>
        ''' Writes a number with the caller's decimal separator. The last "." or "," in psValue is
        ''' taken as its decimal symbol and replaced, so "12.5" with "," gives "12,5". A value
        ''' without either symbol, or an empty separator, is returned unchanged.
        ''' </summary>
        Public Shared Function ConvertToProperDecimalSymbol(ByVal psValue As String, ByVal psDecimalSeparator As String) As String
            If String.IsNullOrEmpty(psValue) OrElse String.IsNullOrEmpty(psDecimalSeparator) Then
                Return psValue
            End If
            Dim liIndex As Integer = psValue.LastIndexOfAny(".,".ToCharArray)
            If liIndex < 0 Then
                Return psValue
            End If
            Return psValue.Substring(0, liIndex) & psDecimalSeparator & psValue.Substring(liIndex + 1)
        End Function

    End Class

End Class
