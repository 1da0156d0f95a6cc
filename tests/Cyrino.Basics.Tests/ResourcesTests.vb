Imports System.Drawing
Imports System.Windows.Forms
Imports Cyrino.Basics
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The dialog tests call methods that block until a modal window closes, so the test thread cannot
''' click anything itself. AnswerDialog arms a timer first, and the timer's Tick runs inside the
''' dialog's own message loop, where it can read the controls and close the window. The other tests
''' change registry settings and put back the saved values in Finally blocks.
''' </summary>
Public Class ResourcesTests

    ''' <summary>
    ''' Waits on the UI thread for the dialog that holds a control of the given name, then hands
    ''' the dialog to answer, which must close it.
    ''' </summary>
    Private Shared Sub AnswerDialog(controlName As String, answer As Action(Of Form))
        ' A WinForms Timer raises Tick on the thread that pumps messages, and once the blocking
        ' call opens the dialog, that is the modal loop. It polls every 50 ms until a matching
        ' form is open.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                ' A recursive Find looks through nested containers, so the control may sit
                ' anywhere inside the dialog.
                For Each f As Form In Application.OpenForms
                    If f.Controls.Find(controlName, True).Length > 0 Then
                        ' The timer is stopped before answer runs so that a later tick cannot hand
                        ' the same dialog to answer a second time.
                        timer.Stop()
                        answer(f)
                        Return
                    End If
                Next
            End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' It takes the first match of a recursive search. A missing name throws
    ''' IndexOutOfRangeException, and a control of another type throws InvalidCastException.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(f As Form, name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    <Fact>
    Public Sub MessageBoxShowsTheResourceTextAndReturnsTheButtonClicked()
        ' The lambda fills these on the UI thread before Show returns, so the asserts after Show
        ' see the values read from the dialog.
        Dim text As String = Nothing, caption As String = Nothing, noButton As String = Nothing
        Dim icon As Image = Nothing
        ' This must be registered before the Show call, because Show blocks until the dialog has
        ' closed.
        AnswerDialog("txtMessageText",
            Sub(f)
                text = Find(Of TextBox)(f, "txtMessageText").Text
                icon = Find(Of PictureBox)(f, "picMessageIcon").Image
                caption = f.Text
                ' With YesNo buttons, btn1 carries the No text. Clicking it closes the dialog, and
                ' Show returns DialogResult.No.
                Dim no = Find(Of Button)(f, "btn1")
                noButton = no.Text
                no.PerformClick()
            End Sub)

        ' The key's text has a placeholder that the last argument fills, which gives "...resource
        ' STR_COMBO is missing...". The caption is not a key, so it is shown unchanged.
        Dim result = Resources.MessageBox.Show("MSG_ERROR_STR_FLD_DESCRIPTION_FORMAT_COMBO", "Cyrino test", MessageBoxButtons.YesNo, MessageBoxIcon.Question, "", "", "STR_COMBO")

        Assert.Equal(DialogResult.No, result)
        Assert.Equal("The list text of resource STR_COMBO is missing or not in the expected format.", text)
        ' A caption that is no resource key is shown as given; button texts come from the shared resources.
        Assert.Equal("Cyrino test", caption)
        Assert.Equal("No", noButton)
        Assert.NotNull(icon)
    End Sub

    <Fact>
    Public Sub LanguagePickerListsTheLanguagesAndStoresTheChosenOne()
        ' The preference is saved here because choosing a language writes to the registry. The
        ' Finally block restores it.
        Dim saved = RegistrySettings.LanguagePreference
        Dim shown As New List(Of String)
        AnswerDialog("lstLanguages",
            Sub(f)
                Dim list = Find(Of ListBox)(f, "lstLanguages")
                For Each item In list.Items
                    shown.Add(list.GetItemText(item))
                Next
                ' Index 1 is the second listed language, which is stored as "FR".
                list.SelectedIndex = 1
                Find(Of Button)(f, "btnOK").PerformClick()
            End Sub)
        Try
            Resources.SelectLanguage()

            Assert.Equal({"English (Calsadex language)", "French (Langage du logiciel Dratalia)"}, shown)
            Assert.Equal("FR", RegistrySettings.LanguagePreference)
            ' GetSelectedLanguage maps the stored code back to a language name.
            Assert.Equal("French", Resources.GetSelectedLanguage())
        Finally
            RegistrySettings.LanguagePreference = saved
        End Try
    End Sub

    <Fact>
    Public Sub GetStringGetImageAndGetIconReturnWhatTheResourceFilesHold()
        ' The first argument picks the language file the text comes from.
        Assert.Equal("The end of the searchable area has been reached.", Resources.GetStringX("EN", "MSG_END_OF_SEARCHABLE_AREA"))
        ' "@[O]OK": the hot key marker is dropped, or turned into "&" when a hot key is wanted.
        Assert.Equal("OK", Resources.GetStringX("EN", "STR_OK"))
        ' The two strings wrap the text and True asks for the hot key, so "@[O]OK" becomes "[" &
        ' "&OK" & "]".
        Assert.Equal("[&OK]", Resources.GetStringX("EN", "STR_OK", "[", "]", True))
        ' A key the files lack comes back as the key itself.
        Assert.Equal("NO_SUCH_KEY", Resources.GetStringX("EN", "NO_SUCH_KEY"))

        Dim icon = Resources.GetIcon("EN", "CALTETIX035")
        Assert.Equal(New Size(32, 32), icon.Size)
        ' The message box images are icons; GetImage hands them out as bitmaps.
        Dim image = CType(Resources.GetImage("EN", "CALTETIX035"), Bitmap)
        ' The 32×32 image's centre pixel is read, which needs the Image cast to Bitmap.
        Assert.Equal(Color.FromArgb(255, 210, 30, 30), image.GetPixel(16, 16))
        ' A missing icon comes back as Nothing, unlike a missing string, which falls back to its
        ' key.
        Assert.Null(Resources.GetIcon("EN", "NO_SUCH_ICON"))
    End Sub

    <Fact>
    Public Sub RegistrySettingsAreWrittenAndReadBack()
        ' Both values are saved before they are overwritten, so the user's real settings survive
        ' the test.
        Dim savedFlag = RegistrySettings.TaskbarNotificationMessagesDisabledPreference
        Dim savedUrl = RegistrySettings.ExcelCentralPointURL
        Try
            RegistrySettings.TaskbarNotificationMessagesDisabledPreference = True
            RegistrySettings.ExcelCentralPointURL = "http://localhost:5000/cp"
            Assert.True(RegistrySettings.TaskbarNotificationMessagesDisabledPreference)
            Assert.Equal("http://localhost:5000/cp", RegistrySettings.ExcelCentralPointURL)

            ' Writing False after True shows that the flag round-trips both ways, not just once.
            RegistrySettings.TaskbarNotificationMessagesDisabledPreference = False
            Assert.False(RegistrySettings.TaskbarNotificationMessagesDisabledPreference)
        Finally
            RegistrySettings.TaskbarNotificationMessagesDisabledPreference = savedFlag
            RegistrySettings.ExcelCentralPointURL = savedUrl
        End Try
    End Sub

End Class
