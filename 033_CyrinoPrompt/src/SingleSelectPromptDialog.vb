' A Windows Forms dialog that shows rows in a grid, lets the user search them, and returns one
' value from the chosen row through Selection. The caller sets the properties before showing the
' form, because the grid is filled in the Load handler rather than in the constructor. The rows
' come from PromptQAM, run through DataAccessBL when both it and EnvInfo are set, or else from the
' delimited PromptList text. FindNext reads the Look In, Match and Search combo boxes to choose
' which cells and rows to scan. OK or a double-click copies the IdColumn cell of the chosen row
' into _selection.
Imports Cyrino.BusinessLogic
Imports Cyrino.Info
Imports Session
Imports Dratalia.SharedResources
Imports Cyrino.Basics
Imports BICoreModels.BusinessEntities
Imports BICoreModels.ServiceModels
Imports Cyrino.Basics.Resources

Public Class SingleSelectPromptDialog

#Region "Private Variables"

#Region "Private Objects"
    ''' <summary>
    ''' Toggled by the advanced find button; it starts False, so SetupUserInterface hides the panel
    ''' when the form is built.
    ''' </summary>
    Private _advancedFindVisible As Boolean = False
    ''' <summary>
    ''' Read once at load to preselect a matching row, then overwritten by OK or by a double-click.
    ''' </summary>
    Private _selection As String = String.Empty
    ''' <summary>
    ''' Zero-based grid column whose cell is returned as the selection; that column is hidden and
    ''' left out of Look In unless _displayIdColumn is True.
    ''' </summary>
    Private _idColumn As Integer = 0
    Private _displayIdColumn As Boolean = False
    ''' <summary>
    ''' Rows are split on _PromptListLineSeperator and cells on _PromptListItemSeperator; the first
    ''' line supplies the column headers only.
    ''' </summary>
    Private _PromptList As String = String.Empty
    Private _PromptListLineSeperator As String = ";"
    Private _PromptListItemSeperator As String = ","
    Private _PromptQAM As QueryAggregateModel
    Private _envInfo As EnvironmentInfo = Nothing
    ''' <summary>
    ''' The find text seen at the last TextChanged; FindNext compares it with the current text to
    ''' decide whether to continue past the selected row.
    ''' </summary>
    Private _currentFindString As String = String.Empty
    Private _processID As String = String.Empty
    Private _dataSourceID As String = String.Empty
    Private _loginToken As String = String.Empty
#End Region

    ''' <summary>
    ''' Maps process column names to their descriptive names, so GetColumnDescription can build grid
    ''' headers.
    ''' </summary>
    Private _columnDict As New Dictionary(Of String, String)

#End Region
#Region "Public Properties"
    ''' <summary>
    ''' Maps straight onto the form caption.
    ''' </summary>
    Public Property Title() As String
        Get
            Return Text
        End Get
        Set(ByVal Value As String)
            Text = Value
        End Set
    End Property

    Public Property IdColumn() As Integer
        Get
            Return _idColumn
        End Get
        Set(ByVal value As Integer)
            _idColumn = value
        End Set
    End Property

    Public Property DisplayIdColumn() As Boolean
        Get
            Return _displayIdColumn
        End Get
        Set(ByVal value As Boolean)
            _displayIdColumn = value
        End Set
    End Property

    Public Property PromptList() As String
        Get
            Return _PromptList
        End Get
        Set(ByVal value As String)
            _PromptList = value
        End Set
    End Property

    Public Property PromptListLineSeperator() As String
        Get
            Return _PromptListLineSeperator
        End Get
        Set(ByVal value As String)
            _PromptListLineSeperator = value
        End Set
    End Property

    Public Property PromptListItemSeperator() As String
        Get
            Return _PromptListItemSeperator
        End Get
        Set(ByVal value As String)
            _PromptListItemSeperator = value
        End Set
    End Property

    Public Property PromptQAM() As QueryAggregateModel
        Get
            Return _PromptQAM
        End Get
        Set(ByVal value As QueryAggregateModel)
            _PromptQAM = value
        End Set
    End Property
    ''' <summary>
    ''' Passed to ProcessBL.GetSingleObject to load the column descriptions used for headers.
    ''' </summary>
    Public Property ProcessID() As String
        Get
            Return _processID
        End Get
        Set(ByVal value As String)
            _processID = value
        End Set
    End Property

    Public Property DataSourceID() As String
        Get
            Return _dataSourceID
        End Get
        Set(ByVal value As String)
            _dataSourceID = value
        End Set
    End Property

    Public Property LoginToken() As String
        Get
            Return _loginToken
        End Get
        Set(ByVal value As String)
            _loginToken = value
        End Set
    End Property


    ''' <summary>
    ''' Only checked for Nothing, as the second condition for using the query path.
    ''' </summary>
    Public Property EnvInfo() As EnvironmentInfo
        Get
            Return _envInfo
        End Get
        Set(ByVal value As EnvironmentInfo)
            _envInfo = value
        End Set
    End Property
#End Region

#Region "Contructor"
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' TranslateForm must run first, because SetupUserInterface sets SelectedIndex 2 on the
        ' combo boxes that TranslateForm fills; with empty item lists that assignment would fail.
        TranslateForm()
        SetupUserInterface()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#End Region

#Region "UI Setup"

    ''' <summary>
    ''' Sets the defaults to "start of field" matching (cboMatch index 2) and "all" direction
    ''' (cboSearch index 2).
    ''' </summary>
    Private Sub SetupUserInterface()
        Me.SetAdvancedFindVisibility(_advancedFindVisible)
        Me.cboMatch.SelectedIndex = 2
        Me.cboSearch.SelectedIndex = 2
    End Sub
    ''' <summary>
    ''' The two fixed Look In entries carry the values -1 and -99, which FindNext reads as "first
    ''' column" and "all columns". The column entries that RetrieveDataAndConfigureColumns adds get
    ''' their grid index, so they never clash with these values. Index 0 then selects "first
    ''' column".
    ''' </summary>
    Private Sub SingleSelectPromptDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.cboLookIn.DisplayMember = "Key"
        Me.cboLookIn.ValueMember = "Value"

        Me.cboLookIn.Items.Add(New DictionaryEntry(SharedResourceManager.GetString("STR_FIRST_COLUMN"), -1))
        Me.cboLookIn.Items.Add(New DictionaryEntry(SharedResourceManager.GetString("STR_ALL_COLUMNS"), -99))

        RetrieveDataAndConfigureColumns()
        Me.cboLookIn.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The order of the Items.Add calls sets the index meanings used elsewhere: cboSearch 0 Up, 1
    ''' Down, 2 All; cboMatch 0 any part, 1 whole field, 2 start of field.
    ''' </summary>
    Private Sub TranslateForm()
        Me.lblFindWhat.Text = SharedResourceManager.GetString("STR_FIND_WHAT", "", ":", "", "", "")
        Me.btnFindFirstNext.Text = SharedResourceManager.GetString("STR_FIND_FIRST_NEXT")
        Me.btnAdvancedFind.Text = SharedResourceManager.GetString("STR_SHOW_ADVANCED_FIND")
        Me.grpAdvancedFind.Text = SharedResourceManager.GetString("STR_ADVANCED_FIND")
        Me.lblLookIn.Text = SharedResourceManager.GetString("STR_LOOK_IN", "", ":", "", "", "")
        Me.lblMatch.Text = SharedResourceManager.GetString("STR_MATCH", "", ":", "", "", "")
        Me.lblSearch.Text = SharedResourceManager.GetString("STR_SEARCH", "", ":", "", "", "")
        Me.chkMatchCase.Text = SharedResourceManager.GetString("STR_MATCH_CASE")
        Me.chkDynamicFind.Text = SharedResourceManager.GetString("STR_DYNAMIC_FIND")
        Me.btnOK.Text = SharedResourceManager.GetString("STR_OK")
        Me.btnCancel.Text = SharedResourceManager.GetString("STR_CANCEL")
        Me.cboSearch.Items.Add(SharedResourceManager.GetString("STR_UP"))
        Me.cboSearch.Items.Add(SharedResourceManager.GetString("STR_DOWN"))
        Me.cboSearch.Items.Add(SharedResourceManager.GetString("STR_ALL"))
        Me.cboMatch.Items.Add(SharedResourceManager.GetString("STR_ANY_PART_OF_FIELD"))
        Me.cboMatch.Items.Add(SharedResourceManager.GetString("STR_WHOLE_FIELD"))
        Me.cboMatch.Items.Add(SharedResourceManager.GetString("STR_START_OF_FIELD"))
    End Sub

    ''' <summary>
    ''' Fills the grid from one of two sources. The query path needs both PromptQAM and _envInfo
    ''' set; otherwise a non-empty PromptList is parsed. With neither, the grid stays empty and Look
    ''' In keeps only its two fixed entries.
    ''' </summary>
    Private Sub RetrieveDataAndConfigureColumns()

        Dim isFirstRow As Boolean = True
        Dim newRow() As Object
        Dim currentSelection As String = _selection

        If Not PromptQAM Is Nothing AndAlso Not _envInfo Is Nothing Then
            Try
                Dim DALtarget As New DataAccessBL(Session.SessionVariables.ServiceManager)
                Dim processBL As New ProcessBL(Session.SessionVariables.ServiceManager)
                Dim processInfo As ProcessInfo = processBL.GetSingleObject((ProcessID))

                If Not processInfo Is Nothing Then

                    ' Cleared before refilling. Dictionary.Add throws on a duplicate ColumnName,
                    ' and the Catch below then reports it, leaving the grid empty.
                    _columnDict.Clear()

                    For Each itm As ColumnInfo In processInfo.ProcessColumns
                        If (Not itm Is Nothing) Then
                            _columnDict.Add(itm.ColumnName, itm.ColumnDescriptiveName)
                        End If
                    Next
                End If

                Dim response As ExcelQueryInitializeResponse = DALtarget.ExecuteQueryAggregateModelQuery(PromptQAM)
                ' When the result flag is False, nothing is added and no message is shown.
                If response.ExcelQueryInitializeResult Then
                    ReDim newRow(response.MetaData.Count - 1)

                    For Each row As List(Of String) In response.Data.Data
                        Dim newRowIndex As Integer
                        Dim currentColumn As Integer

                        For currentColumn = 0 To response.MetaData.Count - 1

                            ' Columns are created while the first data row is handled, so a query
                            ' that returns no rows leaves the grid with no columns.
                            If isFirstRow Then
                                Dim newColumn As DataGridViewColumn = New DataGridViewTextBoxColumn
                                With newColumn
                                    ' The last column fills the remaining width; the others keep
                                    ' their own size.
                                    If currentColumn = response.MetaData.Count - 1 Then
                                        .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                                    Else
                                        .AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
                                    End If
                                    ' Without process info, the raw metadata name is used.
                                    ' Otherwise the process column at the same position is
                                    ' described, so ProcessColumns is matched to the metadata by
                                    ' index.
                                    .HeaderText = If(processInfo Is Nothing, response.MetaData.Item(currentColumn).ColumnName, GetColumnDescription(processInfo.ProcessColumns(currentColumn)))
                                    .Name = response.MetaData.Item(currentColumn).ColumnName
                                    .ReadOnly = True
                                    .Resizable = DataGridViewTriState.True
                                    .SortMode = DataGridViewColumnSortMode.Automatic
                                    ' The Look In entry stores the grid column index, so FindNext
                                    ' can index row.Cells with it directly.
                                    .Visible = _idColumn <> currentColumn OrElse _displayIdColumn
                                End With
                                Me.dgvPrompt.Columns.Add(newColumn)
                                If _idColumn <> currentColumn OrElse _displayIdColumn Then
                                    Me.cboLookIn.Items.Add(New DictionaryEntry(newColumn.HeaderText, currentColumn))
                                End If
                            End If

                            newRow(currentColumn) = row(currentColumn)

                        Next

                        newRowIndex = Me.dgvPrompt.Rows.Add(newRow)
                        ' And binds tighter than Or, so a row is preselected when its first cell
                        ' equals _selection ignoring case (both non-empty), or when _selection is
                        ' the blank indicator and the first cell is empty. Example: _selection
                        ' "abc" selects a row whose first cell is "ABC". Clearing currentSelection
                        ' keeps later rows from also being selected.
                        If currentSelection.Length > 0 AndAlso newRow(0).ToString.Length > 0 And _
                          String.Compare(currentSelection, newRow(0).ToString, True) = 0 Or _
                          String.Compare(currentSelection, Constants.BlankIndicator, True) = 0 And newRow(0).ToString.Length = 0 Then
                            Me.dgvPrompt.Rows(newRowIndex).Selected = True
                            currentSelection = String.Empty
                        End If

                        isFirstRow = False
                    Next
                End If

            Catch ex As Exception
                ' Any failure in loading or the query shows the full exception text; rows added
                ' before the failure stay in the grid.
                System.Windows.Forms.MessageBox.Show(ex.ToString)
            End Try
        ElseIf _PromptList.Length > 0 Then
            ' String.Split with string separators needs an array. StringSplitOptions.None keeps
            ' empty entries, so an empty line becomes a row with one empty cell.
            Dim lineSeperator As String() = New String(0) {_PromptListLineSeperator}
            Dim itemSeperator As String() = New String(0) {_PromptListItemSeperator}


            Dim lines() As String = _PromptList.Split(lineSeperator, StringSplitOptions.None)

            For Each line As String In lines

                Dim items() As String = line.Split(itemSeperator, StringSplitOptions.None)
                ' Sized per line, so each line may have its own item count; columns still come
                ' only from the first line.
                ReDim newRow(items.Length - 1)

                For currentColumn As Integer = 0 To items.Length - 1

                    If isFirstRow Then
                        Dim newColumn As DataGridViewColumn = New DataGridViewTextBoxColumn
                        With newColumn
                            If currentColumn = items.Length - 1 Then
                                .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                            Else
                                .AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
                            End If
                            .HeaderText = items(currentColumn)
                            .Name = items(currentColumn)
                            .ReadOnly = True
                            .Resizable = DataGridViewTriState.True
                            .SortMode = DataGridViewColumnSortMode.Automatic
                            .Visible = _idColumn <> currentColumn OrElse _displayIdColumn
                        End With
                        dgvPrompt.Columns.Add(newColumn)
                        If _idColumn <> currentColumn OrElse _displayIdColumn Then
                            Me.cboLookIn.Items.Add(New DictionaryEntry(newColumn.HeaderText, currentColumn))
                        End If
                    End If

                    newRow(currentColumn) = items(currentColumn)

                Next

                ' The header line builds the columns but is skipped as data. Example:
                ' "ID,Name;1,Alpha;2,Beta" with IdColumn 0 and DisplayIdColumn False gives a
                ' hidden ID column, a visible Name column, and two rows. Look In gains only
                ' "Name", with value 1.
                If isFirstRow Then
                    isFirstRow = False
                    Continue For
                End If

                Dim newRowIndex As Integer = dgvPrompt.Rows.Add(newRow)
                If currentSelection.Length > 0 AndAlso newRow(0).ToString.Length > 0 And _
                  String.Compare(currentSelection, newRow(0).ToString, True) = 0 Or _
                  String.Compare(currentSelection, Constants.BlankIndicator, True) = 0 And newRow(0).ToString.Length = 0 Then
                    dgvPrompt.Rows(newRowIndex).Selected = True
                    currentSelection = String.Empty
                End If
            Next
        End If

    End Sub


    ''' <summary>
    ''' Looks in _columnDict by column name first. If the name is missing, it uses the column name
    ''' with double quotes removed, when anything is left. Otherwise it uses the descriptive name
    ''' with quotes removed. Called with entries from the same ProcessColumns list that filled the
    ''' dictionary, the first branch normally answers.
    ''' </summary>
    Private Function GetColumnDescription(columnInfo As ColumnInfo) As String

        Dim result As String

        If _columnDict.ContainsKey(columnInfo.ColumnName) Then

            result = _columnDict(columnInfo.ColumnName)

        ElseIf columnInfo.ColumnName.Replace("""", "").Length > 0 Then

            result = columnInfo.ColumnName.Replace("""", "")

        Else

            result = columnInfo.ColumnDescriptiveName.Replace("""", "")

        End If

        Return result

    End Function

    ''' <summary>
    ''' With exactly one selected row, the IdColumn cell is returned, or the blank indicator when
    ''' that cell is empty. With no row or several rows, the all indicator is returned. Both cases
    ''' close the dialog with OK.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Me.dgvPrompt.SelectedRows.Count = 1 Then
            If Me.dgvPrompt.SelectedRows(0).Cells(Me._idColumn).Value.ToString.Length > 0 Then
                _selection = Me.dgvPrompt.SelectedRows(0).Cells(Me._idColumn).Value.ToString
            Else
                _selection = Constants.BlankIndicator
            End If
            Me.DialogResult = DialogResult.OK
        Else
            _selection = Constants.AllIndicator
            Me.DialogResult = DialogResult.OK
        End If

    End Sub

    ''' <summary>
    ''' Leaves _selection as it was, so the caller still sees any value it set before.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

#Region "Advanced Find"
    Private Sub btnAdvancedFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdvancedFind.Click
        Me._advancedFindVisible = Not Me._advancedFindVisible
        SetAdvancedFindVisibility(Me._advancedFindVisible)
    End Sub

    ''' <summary>
    ''' The button caption flips between the show and hide resources to match the panel state.
    ''' </summary>
    Private Sub SetAdvancedFindVisibility(ByVal visible As Boolean)
        If visible Then
            pnlAdvancedFind.Visible = True
            btnAdvancedFind.Text = SharedResourceManager.GetString("STR_HIDE_ADVANCED_FIND")
        Else
            pnlAdvancedFind.Visible = False
            btnAdvancedFind.Text = SharedResourceManager.GetString("STR_SHOW_ADVANCED_FIND")
        End If
    End Sub


    Private Sub btnFindFirstNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFindFirstNext.Click
        Me.FindNext(False)
    End Sub

    ''' <summary>
    ''' silentMode suppresses the "end of searchable area" message; dynamic find passes True.
    ''' </summary>
    Private Sub FindNext(ByVal silentMode As Boolean)

        Dim firstCycleFromIndex As Integer
        Dim firstCycleToIndex As Integer
        Dim firstCycleIncrement As Integer
        Dim secondCycleFromIndex As Integer
        Dim secondCycleToIndex As Integer
        Dim secondCycleIncrement As Integer
        Dim startPoint As Integer
        Dim match As Boolean = False

        ' Empty find text does nothing, so the selection is left unchanged.
        If Me.txtFind.Text.Length = 0 Then
            Exit Sub
        End If
        Dim searchFromTheBeginning As Boolean
        ' The same text as last time (case-sensitive) means "find next": the scan starts one row
        ' past the selected row. New text includes the selected row itself, so a row that already
        ' matches stays chosen.
        If String.Compare(_currentFindString, Me.txtFind.Text, False) = 0 Then
            searchFromTheBeginning = False
            If Me.dgvPrompt.SelectedRows.Count = 1 Then
                startPoint = Me.dgvPrompt.SelectedRows(0).Index
            Else
                ' With no selection, -1 makes Down and All start at row 0. Up then runs from -2 to
                ' 0 with step -1 and checks nothing.
                startPoint = -1
            End If
        Else
            searchFromTheBeginning = True
            If Me.dgvPrompt.SelectedRows.Count = 1 Then
                startPoint = Me.dgvPrompt.SelectedRows(0).Index
            Else
                startPoint = 0
            End If
        End If

        ' Example with 10 rows, row 4 selected, the same text, and All: the first pass scans 5 to
        ' 9 and the second pass scans 0 to 3. With new text, the first pass is 4 to 9. Up and Down
        ' leave the second-pass variables at 0, but they are only read when All is chosen.
        Select Case Me.cboSearch.SelectedIndex
            Case 0 'Up
                If searchFromTheBeginning Then
                    firstCycleFromIndex = startPoint
                Else
                    firstCycleFromIndex = startPoint - 1
                End If
                firstCycleToIndex = 0
                firstCycleIncrement = -1
            Case 1 ' Down
                If searchFromTheBeginning Then
                    firstCycleFromIndex = startPoint
                Else
                    firstCycleFromIndex = startPoint + 1
                End If
                firstCycleToIndex = Me.dgvPrompt.Rows.Count - 1
                firstCycleIncrement = 1
            Case 2 'ALL
                If searchFromTheBeginning Then
                    firstCycleFromIndex = startPoint
                Else
                    firstCycleFromIndex = startPoint + 1
                End If
                firstCycleToIndex = Me.dgvPrompt.Rows.Count - 1
                firstCycleIncrement = 1
                'Second Cycle
                secondCycleFromIndex = 0
                secondCycleToIndex = startPoint - 1
                secondCycleIncrement = 1
        End Select

        ' Search according to the desired column
        If CType(Me.cboLookIn.SelectedItem, DictionaryEntry).Value = -99 Then 'All columns
            ' All columns: every cell is tested, including a hidden id column. The first matching
            ' cell selects the row and ends both loops.
            For rowIndex As Integer = firstCycleFromIndex To firstCycleToIndex Step firstCycleIncrement
                Dim row As DataGridViewRow = Me.dgvPrompt.Rows(rowIndex)
                For Each cell As DataGridViewCell In row.Cells
                    If CheckMatch(cell.Value, Me.txtFind.Text, Me.cboMatch.SelectedIndex) Then
                        row.Selected = True
                        match = True
                        Exit For
                    End If
                Next
                If match Then
                    Exit For
                End If
            Next

            If Not match And Me.cboSearch.SelectedIndex = 2 Then ' All(2)       
                For rowIndex As Integer = secondCycleFromIndex To secondCycleToIndex Step secondCycleIncrement
                    Dim row As DataGridViewRow = Me.dgvPrompt.Rows(rowIndex)
                    For Each cell As DataGridViewCell In row.Cells
                        If CheckMatch(cell.Value, Me.txtFind.Text, Me.cboMatch.SelectedIndex) Then
                            row.Selected = True
                            match = True
                            Exit For
                        End If
                    Next
                    If row.Selected Then
                        Exit For
                    End If
                Next
            End If

        ElseIf CType(Me.cboLookIn.SelectedItem, DictionaryEntry).Value = -1 Then 'First Column
            ' First column means grid column 0, even when that column is the hidden id column.
            For rowIndex As Integer = firstCycleFromIndex To firstCycleToIndex Step firstCycleIncrement
                Dim row As DataGridViewRow = Me.dgvPrompt.Rows(rowIndex)
                Dim cell As DataGridViewCell = row.Cells(0)
                If CheckMatch(cell.Value, Me.txtFind.Text, Me.cboMatch.SelectedIndex) Then
                    row.Selected = True
                    match = True
                    Exit For
                End If
            Next

            If Not match And Me.cboSearch.SelectedIndex = 2 Then ' All(2)       

                For rowIndex As Integer = secondCycleFromIndex To secondCycleToIndex Step secondCycleIncrement
                    Dim row As DataGridViewRow = Me.dgvPrompt.Rows(rowIndex)
                    Dim cell As DataGridViewCell = row.Cells(0)
                    If CheckMatch(cell.Value, Me.txtFind.Text, Me.cboMatch.SelectedIndex) Then
                        row.Selected = True
                        match = True
                        Exit For
                    End If
                Next
            End If
        Else
            For rowIndex As Integer = firstCycleFromIndex To firstCycleToIndex Step firstCycleIncrement
                Dim row As DataGridViewRow = Me.dgvPrompt.Rows(rowIndex)
                ' The Look In value is the grid column index stored when the columns were built.
                Dim cell As DataGridViewCell = row.Cells(CType(Me.cboLookIn.SelectedItem, DictionaryEntry).Value)
                If CheckMatch(cell.Value, Me.txtFind.Text, Me.cboMatch.SelectedIndex) Then
                    row.Selected = True
                    match = True
                    Exit For
                End If
            Next

            If Not match And Me.cboSearch.SelectedIndex = 2 Then ' All(2)       

                For rowIndex As Integer = secondCycleFromIndex To secondCycleToIndex Step secondCycleIncrement
                    Dim row As DataGridViewRow = Me.dgvPrompt.Rows(rowIndex)
                    Dim cell As DataGridViewCell = row.Cells(CType(Me.cboLookIn.SelectedItem, DictionaryEntry).Value)
                    If CheckMatch(cell.Value, Me.txtFind.Text, Me.cboMatch.SelectedIndex) Then
                        row.Selected = True
                        match = True
                        Exit For
                    End If
                Next
            End If
        End If

        If match Then
            ' Scrolls only when the match lies outside the visible rows. Up puts the match at the
            ' top; Down and All put it at the bottom. Example: match at index 50 with 20 visible
            ' rows sets the first displayed row to 31.
            If Me.dgvPrompt.SelectedRows(0).Index < Me.dgvPrompt.FirstDisplayedScrollingRowIndex Or Me.dgvPrompt.SelectedRows(0).Index > (Me.dgvPrompt.FirstDisplayedScrollingRowIndex + Me.dgvPrompt.DisplayedRowCount(False) - 1) Then
                If Me.cboSearch.SelectedIndex = 0 Then 'up
                    Me.dgvPrompt.FirstDisplayedScrollingRowIndex = Me.dgvPrompt.SelectedRows(0).Index
                Else
                    Me.dgvPrompt.FirstDisplayedScrollingRowIndex = Math.Max(0, Me.dgvPrompt.SelectedRows(0).Index - Me.dgvPrompt.DisplayedRowCount(False) + 1)
                End If
            End If

        ElseIf Not silentMode Then
            ' Reached when no row matched and the search was started by the Find button.
            MessageBox.Show("MSG_END_OF_SEARCHABLE_AREA", My.Application.Info.ProductName)
        End If

    End Sub

    ''' <summary>
    ''' A cell with no value is treated as empty text. searchMode follows cboMatch (0 any part, 1
    ''' whole, 2 start), and any other value never matches. Without Match Case, both strings are
    ''' upper-cased before IndexOf. Example: "Alpha" with "al" in start mode matches unless Match
    ''' Case is checked.
    ''' </summary>
    Private Function CheckMatch(ByVal searchIn As String, ByVal searchFor As String, ByVal searchMode As Integer) As Boolean
        If searchIn Is Nothing Then
            searchIn = String.Empty
        End If

        If Me.chkMatchCase.Checked Then
            Select Case searchMode
                Case 0 'Any part of the field
                    Return searchIn.IndexOf(searchFor) >= 0
                Case 1 'Whole field
                    Return String.Compare(searchIn, searchFor, False) = 0
                Case 2 'Start of field
                    Return searchIn.IndexOf(searchFor) = 0
                Case Else
                    Return False
            End Select
        Else
            Select Case searchMode
                Case 0 'Any part of the field
                    Return searchIn.ToUpper.IndexOf(searchFor.ToUpper) >= 0
                Case 1 'Whole field
                    Return String.Compare(searchIn, searchFor, True) = 0
                Case 2 'Start of field
                    Return searchIn.ToUpper.IndexOf(searchFor.ToUpper) = 0
                Case Else
                    Return False
            End Select
        End If
    End Function
#End Region

#End Region
    ''' <summary>
    ''' Set before showing to preselect a row whose first cell equals it; read after an OK result.
    ''' </summary>
    Public Property Selection() As String
        Get
            Return _selection
        End Get
        Set(ByVal value As String)
            _selection = value
        End Set
    End Property
    ''' <summary>
    ''' _currentFindString is updated after the dynamic search, so each edit counts as new text and
    ''' the search includes the current row. A later click on Find then sees the same text and moves
    ''' on.
    ''' </summary>
    Private Sub txtFind_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFind.TextChanged
        If chkDynamicFind.Checked Then
            FindNext(True)
        End If
        _currentFindString = Me.txtFind.Text
    End Sub

    ''' <summary>
    ''' Clicks on the header row (index -1) are ignored. Unlike OK, an empty id cell is returned as
    ''' an empty string, not the blank indicator.
    ''' </summary>
    Private Sub dgvPrompt_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvPrompt.CellDoubleClick
        If e.RowIndex > -1 Then
            _selection = Me.dgvPrompt.Rows(e.RowIndex).Cells(Me._idColumn).Value.ToString
            Me.DialogResult = DialogResult.OK
        End If
    End Sub
End Class
