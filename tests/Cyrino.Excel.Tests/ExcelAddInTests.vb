Imports System.Collections.Concurrent
Imports System.IO
Imports System.Windows.Forms
Imports BICoreModels.ServiceModels
Imports Excel.GartaZo
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the server stand-in on a free local port and creates the add-in as Excel's front end does.
''' The add-in is one per process, so every test shares it.
''' </summary>
Public Class AddInFixture
    Implements IDisposable

    ''' <summary>
    ''' The server process, handed to StartServer by reference so the constructor can assign this
    ''' ReadOnly field. Dispose kills it only while it still runs and then releases it.
    ''' </summary>
    Private ReadOnly _server As Process
    ''' <summary>
    ''' The loopback address StartServer returns, with the free port it picked. SignIn points the
    ''' shared client configuration at it before each login and also passes it to the add-in.
    ''' </summary>
    Public ReadOnly WebServerUrl As String
    ''' <summary>
    ''' Typed as Object, so every call on it below is bound late. A misspelt member or a wrong
    ''' argument count fails only when that line runs, with a MissingMemberException rather than a
    ''' build error.
    ''' </summary>
    Public ReadOnly AddIn As Object
    ''' <summary>What the server printed, one line per call.</summary>
    Public ReadOnly ServerLog As New ConcurrentQueue(Of String)

    ''' <summary>
    ''' xUnit builds this fixture once for ExcelAddInTests and shares it with every test in that
    ''' class. The order matters: the server must listen before any login, and the language setting
    ''' must be stored before the add-in is created and reads it.
    ''' </summary>
    Public Sub New()
        ' Each line the server prints after its "Listening" line goes to ServerLog, which is why
        ' it is a ConcurrentQueue. The reader task calls Enqueue on a background thread while
        ' tests read the queue on theirs. StartServer reads the first line itself, so the queue
        ' never holds it.
        WebServerUrl = CentralPointServerFixture.StartServer(_server, onLine:=AddressOf ServerLog.Enqueue)

        ' The add-in takes its language from the user's settings, which other programs may have left.
        Call New Dratalia.Services.ServiceManager().GetService(Of Dratalia.Interfaces.IUserSettingsManager)().StoreSetting(BICoreModels.UserSettingTypes.Language, "en")
        ' Late bound, as Excel's front end holds it. (Mono's CreateObject makes COM objects only.)
        AddIn = New Cyrino.Excel.Functions()
    End Sub

    ''' <summary>
    ''' Opens a session at the server's login and hands its token to the add-in, as a host does.
    ''' </summary>
    Public Function SignIn(Optional user As String = "officer", Optional password As String = "Officer#2024") As Boolean
        ' The web server URL is set through a Shared call, so it is process-wide state. Setting it
        ' before every login makes sure the auth client below talks to this fixture's server.
        GartaZosConfiguration.SetWebServerUrl(WebServerUrl)
        ' Result is not checked here. For a refused login, the add-in's own answer to the token in
        ' the next step decides what SignIn returns.
        Dim response = New DrataliaExcelAuthClient().AuthenticateWithRememberMe(New ConnectForExcelWithRememberMeRequest With {.CpPath = "DEMO", .User = user, .Password = password})
        ' Returns whatever the add-in answers for this token. The tests assert it is True for a
        ' good login.
        Return AddIn.AuthenticateWithToken(user, response.AccessKey, "12345", "DEMO", WebServerUrl)
    End Function

    ''' <summary>
    ''' Checking HasExited first avoids Kill's exception for a process that already ended on its
    ''' own, for example after printing an error.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Not _server.HasExited Then _server.Kill()
        _server.Dispose()
    End Sub
End Class

''' <summary>
''' Drives the add-in's public methods as Excel's front end does, each test in a session the server
''' stand-in opened (the officer, who may use processes 101 to 103). Dialogs are answered by a
''' timer that ticks inside their modal loop.
''' </summary>
Public Class ExcelAddInTests
    Implements IClassFixture(Of AddInFixture), IDisposable

    ''' <summary>
    ''' A single reference to process 101 in ENV1 with dimension R.Name, named Sales. Dialogs that
    ''' choose index 0 of cboReference pick it, and the reference editor and listing read and extend
    ''' it.
    ''' </summary>
    Private Const Refs = "<refs><ref cat=""101"" env=""ENV1"" dims=""R.Name"" name=""Sales""><profiles /></ref></refs>"

    ''' <summary>
    ''' Shared, so the Shared ThrowDialogFailure can reach it. It is written from timer ticks on the
    ''' UI thread while a dialog's modal loop runs. It is cleared each time it is read, so a failure
    ''' surfaces once, at the next ThrowDialogFailure or in Dispose.
    ''' </summary>
    Private Shared _dialogFailure As Exception
    Private ReadOnly _host As AddInFixture
    Private ReadOnly _addIn As Object
    ''' <summary>The answers still waiting for their dialog.</summary>
    Private ReadOnly _timers As New List(Of Timer)
    ''' <summary>
    ''' A Windows Forms timer ticks only while a message loop runs on the thread that created it.
    ''' That happens inside a dialog's ShowDialog loop or during DoEvents, and never while a test
    ''' waits on a plain call.
    ''' </summary>
    Private ReadOnly _watchdog As New Timer With {.Interval = 500}
    ''' <summary>
    ''' Holds the time the watchdog first saw each visible form. Entries are never removed, so a
    ''' form is timed from its first sighting for the rest of the test.
    ''' </summary>
    Private ReadOnly _shown As New Dictionary(Of Form, Date)

    ''' <summary>
    ''' xUnit creates a new instance for each test, so every test starts by signing in again as the
    ''' officer. This undoes an earlier test's logout or its switch to jdoe.
    ''' </summary>
    Public Sub New(host As AddInFixture)
        _host = host
        _addIn = host.AddIn
        Assert.True(host.SignIn())
        ' The watchdog runs for the whole test so that an unexpected dialog cannot block the modal
        ' loop forever.
        AddHandler _watchdog.Tick, AddressOf CloseForgottenDialogs
        _watchdog.Start()
    End Sub

    ''' <summary>A dialog a test expected and that never came, or one left open, fails the test.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' The watchdog is stopped first so it cannot close a form while cleanup runs.
        _watchdog.Stop()
        ' A timer leaves the list only when its tick finds its form. Any timer still listed here
        ' is a dialog the test expected and that never appeared.
        Dim waiting = _timers.Count
        For Each timer In _timers
            timer.Stop()
        Next
        ' The answer's own exception is thrown before the count is checked, so the more telling
        ' failure is the one reported.
        ThrowDialogFailure()
        Assert.Equal(0, waiting)
    End Sub

    ''' <summary>
    ''' A dialog nobody answers (an error box the add-in shows, say) would wait forever: after 15
    ''' seconds it is closed and the test fails.
    ''' </summary>
    Private Sub CloseForgottenDialogs(sender As Object, e As EventArgs)
        ' ToList copies OpenForms because Close inside the loop changes that collection, and
        ' enumerating it directly would throw.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            ' Forms owned by another thread, such as the browser window, report InvokeRequired and
            ' are skipped, since they cannot be touched from this thread.
            If f.Visible AndAlso Not f.InvokeRequired Then
                If Not _shown.ContainsKey(f) Then _shown(f) = Date.Now
                ' With a 500 ms tick, a form first seen at 0 s is closed at the first tick after
                ' 15 s, so by about 15.5 s.
                If Date.Now - _shown(f) > TimeSpan.FromSeconds(15) Then
                    ' The text of every nested control goes into the message, so the wording of an
                    ' error box shows in the failure.
                    _dialogFailure = New Exception("Unanswered dialog " & f.Name & ": " & String.Join(" ", Descendants(f).Select(Function(c) c.Text)))
                    f.Close()
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Answers the next dialog of this name: answer gets the form and must close it. A failing
    ''' answer closes it all the same, and ThrowDialogFailure throws the failure.
    ''' </summary>
    Private Sub Answer(formName As String, answer As Action(Of Form))
        ' Each Answer gets its own timer, polling every 50 ms. Its tick runs inside the dialog's
        ' ShowDialog loop, which is how the test reaches a modal form while the add-in's call is
        ' still blocked.
        Dim timer As New Timer With {.Interval = 50}
        _timers.Add(timer)
        AddHandler timer.Tick,
            Sub()
                ' Matches on the form's Name and on visibility only. A form that is created but
                ' not yet shown is left for a later tick.
                Dim f = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Name = formName AndAlso x.Visible)
                If f Is Nothing Then Return
                ' The timer is stopped and removed before the answer runs. The answer's clicks
                ' pump messages, and without this the tick could fire again and answer twice.
                ' Removal also tells Dispose this answer was used.
                timer.Stop()
                _timers.Remove(timer)
                ' An exception escaping a timer tick would go to Windows Forms' thread-exception
                ' handling, not to the test. It is kept instead, and the form is closed so
                ' ShowDialog returns and the add-in's call can finish.
                Try
                    answer(f)
                Catch ex As Exception
                    _dialogFailure = ex
                    f.Close()
                End Try
            End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' Reads and clears the stored failure, then rethrows it as InnerException. Each test calls
    ''' this right after the dialog call so an assertion inside an answer fails at that point.
    ''' </summary>
    Private Shared Sub ThrowDialogFailure()
        Dim failure = _dialogFailure
        _dialogFailure = Nothing
        If failure IsNot Nothing Then Throw New Exception("The dialog's answer failed", failure)
    End Sub

    Private Shared Function Find(Of T As Control)(f As Form, name As String) As T
        ' The search goes through all nested controls. If no control has the name, the index
        ' throws; if it has another type, CType throws. Inside an answer, either becomes the
        ' test's dialog failure.
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Sub Click(f As Form, name As String)
        ' PerformClick raises Click as a user's click does, so a button's DialogResult and its
        ' handlers run.
        Find(Of Button)(f, name).PerformClick()
    End Sub

    ''' <summary>Selects the grid row with a cell that holds the text.</summary>
    Private Shared Sub SelectRow(grid As DataGridView, text As String)
        ' Selection is cleared first so that only the matched row stays selected.
        grid.ClearSelection()
        ' Takes the first row with any cell whose value as text equals the text. First throws when
        ' no row matches.
        Dim row = grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) r.Cells.Cast(Of DataGridViewCell)().Any(Function(c) CStr(c.Value) = text))
        row.Selected = True
        ' The current cell must be a visible one, or the grid refuses it. The row's first visible
        ' cell is used, so the current row and the selected row agree.
        grid.CurrentCell = row.Cells.Cast(Of DataGridViewCell)().First(Function(c) c.Visible)
    End Sub

    Private Shared Function Descendants(parent As Control) As IEnumerable(Of Control)
        ' Walks the control tree depth-first, each control before its children, for example a
        ' form, its panel, then the panel's buttons.
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(Descendants(c)))
    End Function

    ''' <summary>
    ''' Turns a late-bound recordset into one string per row, its field values joined by "|". For
    ''' example a row of Region East and Amount 100 gives "East|100". Convert.ToString gives "" for
    ''' a null or DBNull field, hence "|0".
    ''' </summary>
    Private Shared Function Rows(recordset As Object) As List(Of String)
        Dim result As New List(Of String)
        ' MoveFirst rewinds, so a recordset already read can be read again from its first row.
        recordset.MoveFirst()
        While Not recordset.EOF
            Dim values As New List(Of String)
            For i As Integer = 0 To recordset.Fields.Count - 1
                values.Add(Convert.ToString(recordset.Fields(i).Value))
            Next
            result.Add(String.Join("|", values))
            recordset.MoveNext()
        End While
        Return result
    End Function

    <Fact>
    Public Sub LoginTokenAndLoginWindowAreRefusedByTheLicence()
        Dim errorMessage As String = Nothing
        ' Even after the constructor's token sign-in, the token check answers False and the add-in
        ' reports an empty token.
        Assert.False(_addIn.CheckLoginToken(errorMessage))
        Assert.Equal("", _addIn.GetLoginToken())

        ' A login with credentials goes through the login window without showing it; the server
        ' accepts the password and its licence refuses.
        Assert.False(_addIn.Init(True, False, False, "", "officer", "Officer#2024", "12345", "DEMO", _host.WebServerUrl))
        Assert.Equal("", _addIn.GetLoginToken())
    End Sub

    <Fact>
    Public Sub ARefusedTokenGivesFalseAndAGoodOneAfterItASession()
        ' An unknown token gives False. The sign-in that follows shows that a refusal leaves the
        ' add-in able to open a session.
        Assert.False(_addIn.AuthenticateWithToken("officer", "no-such-token", "12345", "DEMO", _host.WebServerUrl))
        Assert.True(_host.SignIn())
        Assert.Equal("230", _addIn.DrataliaQuery("101", "ENV1", "", "S.Amount", "SUM", "R.Name", 0, False, "East", ".", False))
    End Sub

    <Fact>
    Public Sub LogoutEndsTheSessionAtTheServer()
        ' Ends the session at the server. The next test's constructor signs in again, so later
        ' tests are not affected.
        _addIn.Logout()
        Dim errorMessage As String = Nothing
        Assert.False(_addIn.CheckLoginToken(errorMessage))
    End Sub

    <Fact>
    Public Sub QueryAnswersAValueAListAndErrorCodes()
        ' East alone sums to 230 for process 101 in ENV1. The same figure appears in the other
        ' test file for the query service.
        Assert.Equal("230", _addIn.DrataliaQuery("101", "ENV1", "", "S.Amount", "SUM", "R.Name", 0, False, "East", ".", False))
        Assert.Equal("540.5", _addIn.DrataliaQueryX("101", "ENV1", "", "S.Amount", "SUMREV", 0, False, ".", False))
        ' With distinct True and ordering 0, the regions come once each, in the order the source
        ' gives them, blank included as *BLANK.
        Assert.Equal("East,West,North,*BLANK", _addIn.DrataliaQuery("101", "ENV1", "R.Name", "R.Name", "DYNLIST", "", 0, True, "", ".", False))
        ' An unknown field and an unknown process each give their cell code rather than throwing.
        Assert.Equal("#Field!", _addIn.DrataliaQuery("101", "ENV1", "", "S.Nope", "SUM", "", 0, False, "", ".", False))
        Assert.Equal("#Process!", _addIn.DrataliaQuery("999", "ENV1", "", "S.Amount", "SUM", "", 0, False, "", ".", False))
    End Sub

    <Fact>
    Public Sub PromptDialogsReturnTheSelection()
        Answer("MultiSelectPromptDialog",
            Sub(f)
                SelectRow(Find(Of DataGridView)(f, "dgvAvailable"), "West")
                Click(f, "btnAddSelected")
                Click(f, "btnOK")
            End Sub)
        ' The preset value "E" is already chosen; the answer adds West. The result "E,W" shows the
        ' prompt returns codes, not the names shown in the grid.
        Dim multi = _addIn.DrataliaPromptMulti("ENV1", "101", "Regions", "", "R.Name", "E", True)
        ThrowDialogFailure()
        Assert.Equal("E,W", multi)

        Answer("SingleSelectPromptDialog",
            Sub(f)
                SelectRow(Find(Of DataGridView)(f, "dgvPrompt"), "North")
                Click(f, "btnOK")
            End Sub)
        Dim one = _addIn.DrataliaPromptSingle("ENV1", "101", "Regions", "", "R.Name", "", True)
        ThrowDialogFailure()
        Assert.Equal("N", one)

        Answer("QuickSelectPromptDialog",
            Sub(f)
                SelectRow(Find(Of DataGridView)(f, "dgvPrompt"), "East")
                Click(f, "btnOK")
            End Sub)
        ' Given a starting value and passed late bound, like the other arguments the dialog may
        ' write back.
        Dim lookIn As Integer = 1
        Dim quick = _addIn.DrataliaPromptQuick("ENV1", "101", "Regions", "", "R.Name", "", True, lookIn)
        ThrowDialogFailure()
        Assert.Equal("E", quick)

        ' Quantity is visible from level 5 and jdoe displays up to 3, so its prompt is refused.
        Assert.True(_host.SignIn("jdoe", "Plain#2024"))
        ' Captured inside the answer, because the message box is closed before the assertion runs.
        Dim refusal As String = Nothing
        Answer("fMessageBox",
            Sub(f)
                refusal = String.Join(" ", Descendants(f).Select(Function(c) c.Text))
                ' The OK button is found by its text among the panel's buttons.
                Find(Of Panel)(f, "pnlButtons").Controls.Cast(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
            End Sub)
        ' A refused prompt returns "" after the message box is answered.
        Assert.Equal("", _addIn.DrataliaPromptMulti("ENV1", "101", "Quantity", "", "S.Quantity", "", True))
        ThrowDialogFailure()
        ' Compared without case, so "Authorization" and "authorized" both match.
        Assert.Contains("authoriz", refusal, StringComparison.OrdinalIgnoreCase)
    End Sub

    <Fact>
    Public Sub PromptConfigurationNamesTheDimensionThePromptOffers()
        Answer("DimensionPrompt",
            Sub(f)
                ' Index 0 is the only reference in Refs, Sales.
                Find(Of ComboBox)(f, "cboReference").SelectedIndex = 0
                Dim dimensions = Find(Of ListBox)(f, "lstDimensions")
                ' The list shows the label Region; the configuration stores its column, R.Name,
                ' with the label beside it.
                dimensions.SelectedIndex = dimensions.FindStringExact("Region")
                Click(f, "btnOK")
            End Sub)
        Dim config As String = _addIn.DrataliaPromptConfiguration(Refs)
        ThrowDialogFailure()
        Assert.Equal("<prompt><reference>Sales</reference><column>R.Name</column><columnlabel>Region</columnlabel><lookIn>1</lookIn></prompt>", config)

        ' The prompt reads the configuration back and opens the value list of that dimension.
        Answer("MultiSelectPromptDialog",
            Sub(f)
                SelectRow(Find(Of DataGridView)(f, "dgvAvailable"), "North")
                Click(f, "btnAddSelected")
                Click(f, "btnOK")
            End Sub)
        ' The prompt reads back the configuration just built, so a wrong column there would show
        ' here as a different value list.
        Dim answered = _addIn.DrataliaPrompt("", config, Refs, False)
        ThrowDialogFailure()
        Assert.Equal("N", answered)
    End Sub

    <Fact>
    Public Sub ListSettingsAndInsertShiftReturnTheChoice()
        Answer("ListAdvancedSettings",
            Sub(f)
                ' Every choice differs from the starting values passed in below. The assertions
                ' can therefore only pass if the dialog writes its choices back through the
                ' by-reference arguments.
                Find(Of RadioButton)(f, "rdoShift").Checked = True
                Find(Of RadioButton)(f, "rdoVerticalList").Checked = True
                Find(Of RadioButton)(f, "rdoDescending").Checked = True
                Find(Of CheckBox)(f, "chkDistinct").Checked = False
                Click(f, "btnOK")
            End Sub)
        Dim orientation = Cyrino.Excel.ListAdvancedSettings.ListSettingOrientationAndInsertMethodEnum.SingleCellCommaDelimited
        Dim ordering = Cyrino.Excel.ListAdvancedSettings.ListSettingOrderingEnum.NoOrder
        Dim distinct As Boolean = True
        ' The three variables are passed by reference through the late-bound call and come back
        ' holding the dialog's choices.
        _addIn.DrataliaListSettings(orientation, ordering, distinct)
        ThrowDialogFailure()
        Assert.Equal(Cyrino.Excel.ListAdvancedSettings.ListSettingOrientationAndInsertMethodEnum.VerticalShift, orientation)
        Assert.Equal(Cyrino.Excel.ListAdvancedSettings.ListSettingOrderingEnum.Descending, ordering)
        Assert.False(distinct)

        Answer("InsertShift",
            Sub(f)
                Find(Of RadioButton)(f, "rdoEntireRow").Checked = True
                Click(f, "btnOK")
            End Sub)
        Dim answered = _addIn.DrataliaListInsertShift()
        ThrowDialogFailure()
        Assert.Equal("2", answered)
    End Sub

    <Fact>
    Public Sub ReferencesAreAddedAndListedAndNicknamesBecomeProcessIds()
        Answer("ReferenceEditor",
            Sub(f)
                Dim process = Find(Of ComboBox)(f, "cboProcess")
                ' Both combos are set by the names they display. The reference that comes back
                ' must hold the ids 102 and ENV2 the editor resolved from those names.
                process.SelectedIndex = process.FindStringExact("Budget")
                Dim environment = Find(Of ComboBox)(f, "cboEnvironment")
                environment.SelectedIndex = environment.FindStringExact("Budget")
                Dim dimensions = Find(Of CheckedListBox)(f, "chkLstDimensions")
                dimensions.SetItemChecked(dimensions.FindStringExact("Account"), True)
                Find(Of TextBox)(f, "txtReference").Text = "Plan"
                Click(f, "btnOK")
            End Sub)
        Dim added As String = _addIn.ShowAddReference(Refs)
        ThrowDialogFailure()
        Assert.Contains("<ref cat=""102"" env=""ENV2"" dims=""B.Account"" name=""Plan""", added)

        Answer("ReferenceListing",
            Sub(f)
                Dim grid = Find(Of DataGridView)(f, "dgvReferences")
                ' The listing shows names, Sales analysis and Production, for the ids 101 and ENV1
                ' stored in Refs.
                Assert.Equal("Sales analysis", grid.Rows(0).Cells("colProcess").Value)
                Assert.Equal("Production", grid.Rows(0).Cells("colEnvironment").Value)
                Click(f, "btnOK")
            End Sub)
        Dim listed As String = _addIn.ShowReferenceListing(Refs)
        ThrowDialogFailure()
        Assert.Contains("<ref cat=""101"" env=""ENV1"" dims=""R.Name"" name=""Sales""", listed)

        ' The nickname matches regardless of case: "sales analysis" becomes 101. An unknown one is
        ' kept as it stands, and the elements come back self-closed with a space.
        Assert.Equal("<refs><ref cat=""101"" env=""ENV1"" name=""r1"" /><ref cat=""Unknown"" env=""ENV1"" name=""r2"" /></refs>",
                     _addIn.ConvertCatalogNicknamesToProcessIDs("<refs><ref cat=""sales analysis"" env=""ENV1"" name=""r1""/><ref cat=""Unknown"" env=""ENV1"" name=""r2""/></refs>"))
        ' Dimension names come from the catalog of the reference the editor loaded.
        Assert.Equal("Account", _addIn.GetDimensionNames("B.Account,B.Nope", "102", "ENV2"))
    End Sub

    <Fact>
    Public Sub ParametersPageAndStoredProcedureGoToTheServer()
        ' A token login is a distribution login, which sends the parameters without asking; the
        ' page is shown to a user who signed in through the login window.
        Cyrino.Info.Helper.DataHelper.IsDistribution = False
        ' The flag is Shared state of the add-in's helper. Finally restores distribution mode so
        ' later tests see the token-login behaviour.
        Try
            Answer("ParametersPage",
                Sub(f)
                    Dim grid = Find(Of DataGridView)(f, "parametersGrid")
                    Assert.Equal("2024", grid.Rows(0).Cells(1).Value)
                    ' Typed into the cell, as the user does.
                    grid.CurrentCell = grid.Rows(0).Cells(1)
                    grid.BeginEdit(True)
                    grid.EditingControl.Text = "2030"
                    grid.EndEdit()
                    Click(f, "okButton")
                End Sub)
            _addIn.SetProcessParameters("101", "ENV1")
            ThrowDialogFailure()
        Finally
            Cyrino.Info.Helper.DataHelper.IsDistribution = True
        End Try
        ' Reset clears what the data layer holds, so the read below goes to the server and shows
        ' the value it stored.
        Call New Cyrino.DataAccess.ProcessDAL(Nothing).Reset()
        Assert.Equal("2030", New Cyrino.BusinessLogic.ProcessBL(Nothing).GetSingleObject("101").ProcessParametersPage.Parameters(0).DefaultValue)

        Answer("StoredProcedure",
            Sub(f)
                Dim grid = Find(Of DataGridView)(f, "parametersGrid")
                Assert.Equal("2024", grid.Rows(0).Cells("firstValueColumn").Value)
                Click(f, "okButton")
            End Sub)
        _addIn.SetStoredProcedure("101", "ENV1")
        ThrowDialogFailure()
        ' The server logs the call with its parameters. Year is still 2024 here, so the stored
        ' procedure's values are read separately from the page's default changed above.
        Assert.Contains("EXEC usp_RefreshSales on ENV1/DS1 for officer: @Year = 2024, @Region = East", _host.ServerLog)
    End Sub

    <Fact>
    Public Sub CacheResetEmptiesTheCacheThatCacheInfoLists()
        _addIn.DrataliaQuery("101", "ENV1", "", "S.Amount", "SUM", "R.Name", 0, False, "West", ".", False)
        ' Each cache row is joined with "|", so the process and environment appear as the adjacent
        ' fields "|101|ENV1|".
        Dim cached = Rows(_addIn.GetCacheInfo())
        Assert.Contains(cached, Function(row) row.Contains("|101|ENV1|"))

        ' Both answers are registered before the call; each timer waits for its own form name, the
        ' reset dialog first and then the message box.
        Answer("ManualCacheReset",
            Sub(f)
                Find(Of ComboBox)(f, "cboReference").SelectedIndex = 0
                Find(Of CheckBox)(f, "chkRefreshFormulas").Checked = True
                Click(f, "btnOK")
            End Sub)
        Answer("fMessageBox", Sub(f) Find(Of Panel)(f, "pnlButtons").Controls.Cast(Of Button)().First(Function(b) b.Text = "OK").PerformClick())
        Assert.True(_addIn.DrataliaCacheReset(Refs))
        ThrowDialogFailure()
        Assert.DoesNotContain(Rows(_addIn.GetCacheInfo()), Function(row) row.Contains("|101|ENV1|"))
    End Sub

    <Fact>
    Public Sub AfterCacheResetAForcedValueIsReadFromTheServerAgain()
        ' A lambda, so each call counts the log again. The server logs one ExcelQueryInitialize
        ' line per query it answers.
        Dim queries = Function() _host.ServerLog.Where(Function(line) line.Contains("/ExcelQueryInitialize ")).Count()
        Dim asked = queries()
        ' The final True forces the value to be read from the server even if it is kept.
        Assert.Equal("70", _addIn.DrataliaQuery("101", "ENV1", "", "S.Amount", "SUM", "R.Name", 0, False, "North", ".", True))
        ' Log lines arrive from the background reader, so the count is awaited for up to five
        ' seconds rather than checked at once.
        Assert.True(Threading.SpinWait.SpinUntil(Function() queries() = asked + 1, 5000))

        Answer("ManualCacheReset",
            Sub(f)
                Find(Of ComboBox)(f, "cboReference").SelectedIndex = 0
                Click(f, "btnOK")
            End Sub)
        Answer("fMessageBox", Sub(f) Find(Of Panel)(f, "pnlButtons").Controls.Cast(Of Button)().First(Function(b) b.Text = "OK").PerformClick())
        _addIn.DrataliaCacheReset(Refs)
        ThrowDialogFailure()
        ' Without forcing, the server is still asked after the reset, making two queries in all.
        Assert.Equal("70", _addIn.DrataliaQuery("101", "ENV1", "", "S.Amount", "SUM", "R.Name", 0, False, "North", ".", False))
        Assert.True(Threading.SpinWait.SpinUntil(Function() queries() = asked + 2, 5000))
    End Sub

    <Fact>
    Public Sub PreferencesAndResourceTextsAndIcons()
        Answer("Preferences",
            Sub(f)
                Assert.True(Find(Of Button)(f, "btnAdvanced").Enabled)
                Click(f, "btnClose")
            End Sub)
        ' Starts as True, so a False afterwards shows the dialog wrote back that the language was
        ' not changed.
        Dim languageUpdated As Boolean = True
        Assert.True(_addIn.ShowPreferences(languageUpdated))
        ThrowDialogFailure()
        Assert.False(languageUpdated)

        Assert.Equal("OK", _addIn.GetString("STR_OK"))
        ' The icon is written to a file whose path is returned. The file is checked to be
        ' non-empty and then deleted.
        Dim icon As String = _addIn.GetIconToFile("CALTETIX033")
        Assert.True(New FileInfo(icon).Length > 0)
        File.Delete(icon)
    End Sub

    <Fact>
    Public Sub ListsComeAsXml()
        ' The same environment name is wrapped in CDATA in one list and written plainly in the
        ' other.
        Assert.Contains("<environment id=""ENV2""><![CDATA[Budget]]></environment>", _addIn.GetEnvironmentListAsXML())
        Assert.Contains("<environment id=""ENV1"">Production</environment>", _addIn.GetEnvironmentListForProcessAsXML("101"))
        Dim catalogs As String = _addIn.GetCatalogListAsXML()
        Assert.Contains("<process id=""101"" cubeId=""CUBE1"" cubeVersion = ""3"">Sales analysis</process>", catalogs)
        Assert.DoesNotContain("Regions", catalogs)
        Assert.Contains("<measure id=""S.Amount"" isNumType=""True""><![CDATA[Sales Amount]]></measure>", _addIn.GetMeasuresListAsXML("101", "ENV1"))
        Assert.Contains("<details id=""R.Name""><![CDATA[Region]]></details><promptable>True</promptable>", _addIn.GetDimensionsListAsXML("101", "ENV1"))
        ' For the same cube, version 3 and version 0 return different slice lists, and isMainSlice
        ' is written as "False" in one and "1" in the other.
        Assert.Contains("<slice id=""2"" description=""Region by year"" isMainSlice=""False""></slice>", _addIn.GetSliceListAsXml("CUBE1", 3))
        Assert.Contains("<slice id=""1"" description=""All dimensions"" isMainSlice=""1""></slice>", _addIn.GetSliceListAsXml("CUBE1", 0))
        Assert.Contains("<Id>AL1</Id><Description>Budget workbook</Description>", _addIn.GetAppLinksAsXml())
        Assert.Contains("V2</Id>", _addIn.GetProcessViewList("101", False))
    End Sub

    <Fact>
    Public Sub RecordsetHoldsTheRowsFromTheServer()
        Dim errorMessage As String = Nothing
        ' Columns are separated by "!@!" here and by a comma in the pivot call below; both name
        ' Region and Sales Amount.
        Dim recordset = _addIn.getProcessADODBRecordSet(errorMessage, "ENV1", "101", "", "R.Name", "East", "R.Name!@!S.Amount", Nothing, Nothing, Nothing)
        ' On success the error message stays Nothing.
        Assert.Null(errorMessage)
        Assert.Equal("Region", recordset.Fields(0).Name)
        Assert.Equal("Sales Amount", recordset.Fields(1).Name)
        Assert.Equal({"East|100", "East|50", "East|80"}, Rows(recordset))

        ' One row is padded to the two a pivot table needs.
        Dim pivot = _addIn.getProcessADODBRecordSetForPivotTable(errorMessage, "ENV1", "101", "", "R.Name", "North", "R.Name,S.Amount", Nothing, Nothing, Nothing)
        ' North has a single row, so a blank row with 0 is added to make the two rows a pivot
        ' table needs.
        Assert.Equal({"North|70", "|0"}, Rows(pivot))
    End Sub

    <Fact>
    Public Sub MarkdownAndHtmlLinksGiveTheirTextAndAddress()
        Assert.Equal(("Invoice 2", "http://docs.example/2"), _addIn.ExtractHyperlinkInfo("[Invoice 2](http://docs.example/2)"))
        Assert.Equal(("Order 3", "http://docs.example/3"), _addIn.ExtractHyperlinkInfo("<a href=""http://docs.example/3"">Order 3</a>"))
    End Sub

    <Fact>
    Public Sub SqlWhereOfAProcess()
        ' ENV2 quotes its identifiers with double quotes and names a schema, while ENV1 uses
        ' brackets: the quoting follows the environment.
        Assert.Equal("select ""B"".""Account"",""B"".""Planned"" from FIN.""BUDGET"" ""B"" where ((""B"".""Account"" = '6000'))",
                     _addIn.GetProcessSQLWhere("ENV2", "102", "", "B.Account", "6000"))
        ' With "1" as the third argument, the where clause also carries the [S].[Year] <= 2024
        ' condition. Passing False as the last argument leaves only the dimension filter.
        Assert.EndsWith("where ([S].[Year] <= 2024 AND ([R].[Name] = 'East'))", _addIn.GetProcessSQLWhere("ENV1", "101", "1", "R.Name", "East"))
        Assert.EndsWith("where (([R].[Name] = 'East'))", _addIn.GetProcessSQLWhere("ENV1", "101", "1", "R.Name", "East", False))
        ' A reporting-tree node given alone: node N3 filters West.
        Assert.EndsWith("(([R].[Name] = 'West')))", _addIn.GetProcessSQLWhere("ENV1", "101", "", "%ReportingTreeNode%", "N3"))
    End Sub

    <Fact>
    Public Sub ReportingTreesListTheirNodesAndOneIsChosen()
        Assert.Contains("<reportingtree id=""RT2"" description=""Budget accounts""></reportingtree>", _addIn.GetReportingTreeAsXML())
        Assert.Contains("<reportingtreenode id=""N3"" description=""West"" tabName=""West"" parentId=""N1""></reportingtreenode>", _addIn.GetReportingTreeNodeAsXML("RT1"))
        Assert.Equal("West", _addIn.GetReportingTreeNodeName("N3"))

        Answer("ReportingTreeNodeSelectorDialog",
            Sub(f)
                ' The dialog starts on the node passed in, N2.
                Dim selector = CType(f, Cyrino.Excel.ReportingTreeNodeSelectorDialog)
                Dim tree = Find(Of TreeView)(f, "ReportingTreeView")
                Assert.Equal("N2", selector.ReportingTreeNodeId)
                ' What a click on the node does.
                tree.SelectedNode = tree.Nodes(0).Nodes(1)
                ' The dialog's properties are copied from the node as a click would set them. Tag
                ' holds the node's id.
                selector.ReportingTreeNodeId = CStr(tree.SelectedNode.Tag)
                selector.ReportingTreeNodeText = tree.SelectedNode.Text
                Click(f, "BtnOk")
            End Sub)
        Dim answered = _addIn.SetReportingTreeNode("RT1", "N2", "East")
        ThrowDialogFailure()
        ' The answer is the chosen node's id and text, joined by a comma.
        Assert.Equal("N3,West", answered)

        ' A query on a node sums what the node's filter lets through.
        _addIn.SetReportingTree("RT1")
        ' N3 lets only West through, which sums to 230.5.
        Assert.Equal("230.5", _addIn.DrataliaQuery("101", "ENV1", "", "S.Amount", "SUM", "%ReportingTreeNode%", 0, False, "N3", ".", False))
    End Sub

    <Fact>
    Public Sub ViewUriOpensInTheBrowser()
        ' The token login knows no viewer address; the login window hands it on.
        Assert.StartsWith("#Error! DrataliaMobile URL not found", _addIn.GetMobileViewUri("101", "V1", "", "ENV1"))
        ' WebURL supplies the viewer address that a token login lacks. Finally clears it again.
        Cyrino.Info.Helper.DataHelper.WebURL = "http://localhost/Dratalia"
        Try
            Dim uri As String = _addIn.GetMobileViewUri("101", "V1", "[R].[Name]  = 'East'", "ENV1")
            ' CP is the CRC32 hash of the lower-case path "demo". F is the filter URL-encoded,
            ' with lower-case hex escapes and spaces as "+"; the double space before "=" comes out
            ' as a single "+".
            Assert.Equal("http://localhost/Dratalia/StandAlone/index?CP=" & CRC32Hashing.CRC32.GetCrc32Hash("demo") & "&T=" & _addIn.GetLoginToken() &
                         "&EnvId=ENV1&VID=V1&PID=101&X=true&F=%5bR%5d.%5bName%5d+%3d+%27East%27&OpeningAction=OpenView", uri)

            ' The browser may open on another thread. The loop pumps messages up to 100 times with
            ' 50 ms sleeps, about five seconds, until the form exists and the add-in reports it is
            ' up.
            _addIn.LoadChromiumBrowser(uri)
            Dim browser As Form = Nothing
            For i = 1 To 100
                Application.DoEvents()
                browser = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is ChromiumBrowser.CBrowser)
                If browser IsNot Nothing AndAlso _addIn.isChromiumBrowserUp() Then Exit For
                Threading.Thread.Sleep(50)
            Next
            Assert.True(_addIn.isChromiumBrowserUp())
            Dim page = Descendants(browser).OfType(Of CefSharp.WinForms.ChromiumWebBrowser)().First()
            Assert.Equal(uri, page.Address)
            ' Invoke runs Close on the form's own thread, which the watchdog cannot do for such a
            ' form.
            browser.Invoke(Sub() browser.Close())
        Finally
            Cyrino.Info.Helper.DataHelper.WebURL = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub CanPermitFollowsTheUsersPermissionsOutsideDistribution()
        ' In distribution mode DUPLICATOR is permitted. Outside it, the same key is refused while
        ' PIVOT_TABLE passes, and an unknown key is refused.
        Assert.True(_addIn.CanPermit("DUPLICATOR"))
        Cyrino.Info.Helper.DataHelper.IsDistribution = False
        Try
            Assert.True(_addIn.CanPermit("PIVOT_TABLE"))
            Assert.False(_addIn.CanPermit("DUPLICATOR"))
            Assert.False(_addIn.CanPermit("NO_SUCH_KEY"))
        Finally
            Cyrino.Info.Helper.DataHelper.IsDistribution = True
        End Try
    End Sub
End Class
