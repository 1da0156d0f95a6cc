' Shows a modal pick list and hands back one value from the row the user chooses. The grid is
' filled either from a query-model result fetched through the business layer or from a delimited
' text list, and the user can search it. Before showing the form, the caller sets Selection to
' seed the search text, plus either PromptQAM with EnvInfo or PromptList. On load the seed text
' moves into the find box, and the look-in combo gets its two fixed search modes and then one
' entry per visible column. An initial search then runs. OK or a row double-click writes the
' id-column value of the selected row into Selection, and SelectedSearchInIndex keeps the last
' look-in choice for the caller to read back.
Imports System.Windows.Forms
Imports Cyrino.BusinessLogic
Imports Cyrino.Info
Imports Cyrino.Basics
Imports BICoreModels.ServiceModels
Imports BICoreModels.BusinessEntities
Imports Dratalia.SharedResources

Public Class QuickSelectPromptDialog

#Region " Private Class level variables "

    ''' <summary>
    ''' Zero-based grid column whose cell value is returned as the selection; that column is hidden
    ''' and left out of the look-in list unless _displayIdColumn is True.
    ''' </summary>
    Private _idColumn As Integer = 0
    Private _displayIdColumn As Boolean = False
    Private _PromptList As String = String.Empty
    ''' <summary>
    ''' PromptList separators: the line separator splits rows and the item separator splits cells
    ''' within a row, each matched as a whole string rather than as a set of characters.
    ''' </summary>
    Private _PromptListLineSeperator As String = ";"
    Private _PromptListItemSeperator As String = ","
    Private _PromptQAM As QueryAggregateModel
    Private _envInfo As EnvironmentInfo = Nothing
    Private _processID As String = String.Empty
    Private _dataSourceID As String = String.Empty
    Private _loginToken As String = String.Empty
    Private _selection As String = String.Empty
    ''' <summary>
    ''' Index into the cboLookIn items, not a column index: 0 is the first-column mode, 1 the
    ''' all-columns mode (the default), and 2 onward the per-column entries in the order visible
    ''' columns were added.
    ''' </summary>
    Private _selectedSearchInIndex As Integer = 1
    ''' <summary>
    ''' Maps a process column's ColumnName to its ColumnDescriptiveName, used for grid headers in
    ''' the query path.
    ''' </summary>
    Private _columnDict As New Dictionary(Of String, String)

#End Region

#Region " Constructor "

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        _selection = String.Empty
        TranslateForm()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Serves as both input and output: read at load as the initial find text, then cleared, and
    ''' set again only when the dialog closes through OK or a double-click.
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
    ''' Setting this beyond the number of look-in entries built at load makes the load-time
    ''' assignment to SelectedIndex throw.
    ''' </summary>
    Public Property SelectedSearchInIndex() As Integer
        Get
            Return _selectedSearchInIndex
        End Get
        Set(ByVal value As Integer)
            _selectedSearchInIndex = value
        End Set
    End Property

    Public Property Title() As String
        Get
            Return Me.Text
        End Get
        Set(ByVal value As String)
            Me.Text = value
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

    Public Property EnvInfo() As EnvironmentInfo
        Get
            Return _envInfo
        End Get
        Set(ByVal value As EnvironmentInfo)
            _envInfo = value
        End Set
    End Property

#End Region

#Region " Events "

    Private Sub QuickSelectPromptDialog_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Order matters here: the fixed modes must sit at indexes 0 and 1 before the column
        ' entries are appended, and the grid must be built before SelectedIndex is restored and
        ' the search runs.
        txtFind.Text = Selection
        ' Cleared so that closing any way other than OK or a double-click leaves the caller an
        ' empty string rather than the seed text.
        _selection = String.Empty
        cboLookIn.DisplayMember = "Key"
        cboLookIn.ValueMember = "Value"
        ' The values -1 and -99 are sentinels that FindAll checks to choose first-column or
        ' all-columns search; per-column entries carry their non-negative column index instead.
        cboLookIn.Items.Add(New System.Collections.DictionaryEntry(SharedResourceManager.GetString("STR_FIRST_COLUMN"), -1))
        cboLookIn.Items.Add(New System.Collections.DictionaryEntry(SharedResourceManager.GetString("STR_ALL_COLUMNS"), -99))
        RetrieveDataAndConfigureColumns()
        ' Setting SelectedIndex raises SelectedIndexChanged, which writes the same value back to
        ' _selectedSearchInIndex.
        cboLookIn.SelectedIndex = _selectedSearchInIndex
        FindAll()
    End Sub

    Private Sub btnFindAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFindAll.Click
        FindAll()
    End Sub


    Private Sub txtFind_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtFind.KeyPress
        ' Enter in the find box runs the search without needing the Find button.
        If e.KeyChar = ControlChars.Cr Then
            FindAll()
        End If
    End Sub

    Private Sub dgvPrompt_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvPrompt.CellDoubleClick
        ' RowIndex is -1 for the column header, so double-clicking a header does not close the
        ' dialog.
        If e.RowIndex > -1 Then
            Dim uiItem As DataGridViewRow = dgvPrompt.Rows(e.RowIndex)
            Dim clonedRow As DataGridViewRow = CType(uiItem.Clone(), DataGridViewRow)
            For i As Int32 = 0 To uiItem.Cells.Count - 1
                clonedRow.Cells(i).Value = uiItem.Cells(i).Value
            Next
            selectAndCloseDialog()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        ' Assigning DialogResult closes the modal form, and _selection is still the empty string
        ' set at load.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        selectAndCloseDialog()
    End Sub

    Private Sub cboLookIn_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLookIn.SelectedIndexChanged
        ' Stored so the caller can read SelectedSearchInIndex after closing and pass it back next
        ' time.
        _selectedSearchInIndex = cboLookIn.SelectedIndex
    End Sub

#End Region

#Region " Private Functions "

    ''' <summary>
    ''' Called from the constructor, after InitializeComponent has created the controls whose
    ''' captions it sets.
    ''' </summary>
    Private Sub TranslateForm()
        btnFindAll.Text = SharedResourceManager.GetString("STR_FIND")
        lblFindWhat.Text = SharedResourceManager.GetString("STR_FIND_WHAT", "", ":", "", "", "")
        lblLookIn.Text = SharedResourceManager.GetString("STR_LOOK_IN", "", ":", "", "", "")
        btnOK.Text = SharedResourceManager.GetString("STR_OK")
        btnCancel.Text = SharedResourceManager.GetString("STR_CANCEL")
    End Sub

    ''' <summary>
    ''' Builds the grid from one of two sources, appending a look-in entry per visible column: the
    ''' query path runs when both PromptQAM and EnvInfo are set, otherwise a non-empty PromptList is
    ''' parsed, and with neither the grid stays empty.
    ''' </summary>
    Private Sub RetrieveDataAndConfigureColumns()
        Dim isFirstRow As Boolean = True
        Dim dataAccessBL As DataAccessBL
        Dim _processInfo As ProcessInfo
        Dim _response As ExcelQueryInitializeResponse
        If Not PromptQAM Is Nothing AndAlso Not EnvInfo Is Nothing Then
            Try
                'Going to the database to execute SQL - ProcessID is used to determine which DataSource object to use.
                dataAccessBL = New DataAccessBL(Session.SessionVariables.ServiceManager)
                _processInfo = New ProcessBL(Session.SessionVariables.ServiceManager).GetSingleObject(ProcessID)
                If Not _processInfo Is Nothing Then
                    ' A duplicate ColumnName makes Add throw, which drops to the Catch below
                    ' before any grid column is built.
                    _columnDict.Clear()
                    For Each columnInfo As ColumnInfo In _processInfo.ProcessColumns
                        If Not columnInfo Is Nothing Then
                            _columnDict.Add(columnInfo.ColumnName, columnInfo.ColumnDescriptiveName)
                        End If
                    Next
                End If
                _response = dataAccessBL.ExecuteQueryAggregateModelQuery(PromptQAM)
                If _response.ExcelQueryInitializeResult Then
                    ' One buffer sized to the metadata column count is refilled for each data row.
                    Dim newRow(_response.MetaData.Count - 1) As Object
                    For Each _list As List(Of String) In _response.Data.Data
                        For i As Integer = 0 To _response.MetaData.Count - 1
                            ' Columns are created while handling the first data row, so a query
                            ' with no rows leaves the grid without columns; unlike the PromptList
                            ' path, that first row is still added as data.
                            If isFirstRow Then
                                Dim column As DataGridViewColumn = New DataGridViewTextBoxColumn()
                                With column
                                    ' Only the last column fills the remaining width.
                                    If i = _response.MetaData.Count - 1 Then
                                        .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                                    Else
                                        .AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
                                    End If
                                    If _processInfo Is Nothing Then
                                        .HeaderText = _response.MetaData(i).ColumnName
                                    Else
                                        ' Process columns are matched to result columns by
                                        ' position, so both lists are expected in the same order.
                                        .HeaderText = GetColumnDescription(_processInfo.ProcessColumns(i))
                                    End If
                                    .Name = _response.MetaData(i).ColumnName
                                    .ReadOnly = True
                                    .Resizable = DataGridViewTriState.True
                                    .SortMode = DataGridViewColumnSortMode.Automatic
                                    .Visible = _idColumn <> i OrElse _displayIdColumn
                                End With
                                dgvPrompt.Columns.Add(column)
                                ' The combo entry stores column index i, which FindAll later uses
                                ' to pick the cell to test.
                                If _idColumn <> i OrElse _displayIdColumn Then
                                    cboLookIn.Items.Add(New System.Collections.DictionaryEntry(column.HeaderText, i))
                                End If
                            End If
                            newRow(i) = _list(i)
                        Next
                        dgvPrompt.Rows.Add(newRow)
                        isFirstRow = False
                    Next
                End If
            Catch exc As Exception
                ' Any failure is shown as the full exception text and leaves whatever had been
                ' built so far.
                MessageBox.Show(exc.ToString)
            End Try
        ElseIf _PromptList.Length > 0 Then
            Dim LineSeperator() As String = {_PromptListLineSeperator}
            Dim ItemSeperator() As String = {_PromptListItemSeperator}
            ' StringSplitOptions.None keeps empty pieces, so a trailing line separator yields an
            ' extra row holding one empty value.
            Dim LineArray() As String = _PromptList.Split(LineSeperator, StringSplitOptions.None)
            For Each Line As String In LineArray
                Dim itemArray() As String = Line.Split(ItemSeperator, StringSplitOptions.None)
                Dim newRow(itemArray.Length - 1) As Object
                For i = 0 To itemArray.Length - 1
                    ' The first line supplies header text and column names and is not added as
                    ' data; for example "ID,Name;1,Alpha;2,Beta" with IdColumn 0 gives a hidden ID
                    ' column, a Name column offered in the combo with value 1, and two rows.
                    If isFirstRow Then
                        Dim column As DataGridViewColumn = New DataGridViewTextBoxColumn()
                        With column
                            If (i = itemArray.Length - 1) Then
                                .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                            Else
                                .AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
                            End If
                            .HeaderText = itemArray(i)
                            .Name = itemArray(i)
                            .ReadOnly = True
                            .Resizable = DataGridViewTriState.True
                            .SortMode = DataGridViewColumnSortMode.Automatic
                            .Visible = _idColumn <> i OrElse _displayIdColumn
                        End With
                        dgvPrompt.Columns.Add(column)
                        If _idColumn <> i OrElse _displayIdColumn Then
                            cboLookIn.Items.Add(New System.Collections.DictionaryEntry(column.HeaderText, i))
                        End If
                    End If
                    newRow(i) = itemArray(i)
                Next
                If isFirstRow Then
                    isFirstRow = False
                Else
                    dgvPrompt.Rows.Add(newRow)
                End If
            Next
        End If
        ' Starts with no row selected, so pressing OK before any search or click returns the all
        ' indicator.
        dgvPrompt.ClearSelection()
    End Sub

    ''' <summary>
    ''' Picks a header: the mapped descriptive name if the column name is known, else the name with
    ''' double quotes removed, else the descriptive name with double quotes removed.
    ''' </summary>
    Private Function GetColumnDescription(columnInfo As ColumnInfo) As String
        If _columnDict.ContainsKey(columnInfo.ColumnName) Then
            Return _columnDict(columnInfo.ColumnName)
        ElseIf columnInfo.ColumnName.Replace("""", "").Length > 0 Then
            Return columnInfo.ColumnName.Replace("""", "")
        Else
            Return columnInfo.ColumnDescriptiveName.Replace("""", "")
        End If
    End Function

    ''' <summary>
    ''' Selects only the first row matching the find text in the look-in scope and stops; an empty
    ''' find text leaves nothing selected.
    ''' </summary>
    Private Sub FindAll()
        Dim foundOne As Boolean = False
        dgvPrompt.ClearSelection()
        If txtFind.Text.Length > 0 Then
            ' All-columns mode tests every cell, hidden ones included, and foundOne breaks the
            ' outer loop after the first matching row.
            If DirectCast(cboLookIn.SelectedItem, System.Collections.DictionaryEntry).Value = -99 Then
                For Each row As DataGridViewRow In dgvPrompt.Rows
                    For Each cell As DataGridViewCell In row.Cells
                        If CheckMatch(cell.Value, txtFind.Text) Then
                            row.Selected = True
                            ' CurrentCell moves only to a visible cell, since a hidden cell cannot
                            ' become current; a match in the hidden id column still selects the
                            ' row.
                            If cell.Visible Then dgvPrompt.CurrentCell = cell
                            foundOne = True
                            Exit For
                        End If
                    Next
                    If foundOne Then Exit For
                Next
            ElseIf DirectCast(cboLookIn.SelectedItem, System.Collections.DictionaryEntry).Value = -1 Then
                For Each row As DataGridViewRow In dgvPrompt.Rows
                    ' First-column mode checks cell 0 even when that column is the hidden id
                    ' column.
                    Dim cell As DataGridViewCell = row.Cells(0)
                    If CheckMatch(cell.Value, txtFind.Text) Then
                        row.Selected = True
                        If cell.Visible Then dgvPrompt.CurrentCell = cell
                        Exit For
                    End If
                Next
            Else
                For Each row As DataGridViewRow In dgvPrompt.Rows
                    Dim cell As DataGridViewCell = row.Cells(DirectCast(cboLookIn.SelectedItem, System.Collections.DictionaryEntry).Value)
                    If CheckMatch(cell.Value, txtFind.Text) Then
                        row.Selected = True
                        ' No visibility check here because hidden columns are never added as
                        ' look-in entries.
                        dgvPrompt.CurrentCell = cell
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Case-insensitive test of a cell value against the find text; a Nothing value counts as
    ''' empty.
    ''' </summary>
    Private Function CheckMatch(ByVal searchIn As String, ByVal searchFor As String) As Boolean
        If searchIn Is Nothing Then searchIn = String.Empty
        If searchFor.IndexOf("*") >= 0 Then
            ' With an asterisk the whole trimmed value must fit the Like pattern, so AB* matches "
            ' abc " but B* does not match abc; other Like wildcards such as ? and # also apply in
            ' this mode.
            Return searchIn.Trim.ToUpper() Like searchFor.ToUpper()
        Else
            ' Without an asterisk it is a prefix test on the untrimmed value: ab matches Abc but
            ' not cab or " ab".
            Return CBool(searchIn.ToUpper().IndexOf(searchFor.ToUpper()) = 0)
        End If
    End Function

    ''' <summary>
    ''' With several rows selected, the last one enumerated sets _selection; an empty id value
    ''' becomes BlankIndicator, no selection gives AllIndicator, and the dialog closes with OK in
    ''' every case.
    ''' </summary>
    Private Sub selectAndCloseDialog()
        If Not dgvPrompt.SelectedRows Is Nothing AndAlso _
            dgvPrompt.SelectedRows.Count > 0 Then
            For Each row As DataGridViewRow In dgvPrompt.SelectedRows
                If row.Cells(_idColumn).Value.ToString.Length > 0 Then
                    _selection = row.Cells(_idColumn).Value.ToString
                Else
                    _selection = Constants.BlankIndicator
                End If
            Next
            Me.DialogResult = DialogResult.OK
        Else
            _selection = Constants.AllIndicator
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

#End Region

End Class
