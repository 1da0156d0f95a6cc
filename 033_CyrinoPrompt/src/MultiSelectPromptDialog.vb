' A pick-list dialog that lets the user move rows between an available grid and a selected grid,
' and returns the id-column values of the chosen rows. Before showing the dialog, the caller sets
' a data source: either PromptQAM with EnvInfo (and ProcessID for headers), or a delimited
' PromptList. The caller also sets IdColumn and any prior Selections. On Load,
' RetrieveDataAndConfigureColumns builds matching columns in both grids, fills the Look In combo
' and splits the rows into preselected and available. The move buttons and double-clicks copy rows
' across and re-run FindAll, and OK rewrites Selections from the selected grid.
Imports System.Text
Imports Cyrino.Basics
Imports Cyrino.BusinessLogic
Imports Cyrino.Info
Imports BICoreModels.BusinessEntities
Imports BICoreModels.ServiceModels
Imports Dratalia.SharedResources
Public Class MultiSelectPromptDialog
#Region "      variable declration section"
    ''' <summary>
    ''' Flipped by btnAdvancedFind_Click; it starts False, so the advanced find panel stays hidden
    ''' until the button is first clicked.
    ''' </summary>
    Private _advancedFindVisible As Boolean = False
#End Region


#Region "      constructor section"
    ''' <summary>
    ''' Order matters here: TranslateForm fills cboMatch with its three items before
    ''' SetupUserInterface selects index 2. Setting the two check boxes raises their CheckedChanged
    ''' handlers when the value changes, but the grids have no columns or rows yet, so FindAll has
    ''' nothing to mark.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' VB field initializers run before this body, so this list replaces the Nothing
        ' initializer. From the start, Selections, SelectionsArray and SelectionsDelimited then
        ' have a list to read and append to.
        _selections = New List(Of String)
        ' wire up translatable resources
        TranslateForm()
        SetupUserInterface()
        chkFilter.Checked = True
        chkDynamicFind.Checked = True
    End Sub
#End Region
#Region "        Dialogue Specific Property Section to be Implemeted in all MultiSelect Prompt Dialogs "
    ''' <summary>
    ''' Id-column values the dialog starts and ends with: they are read on Load to preselect rows
    ''' and rewritten by btnOK_Click.
    ''' </summary>
    Private _selections As List(Of String) = Nothing
    ''' <summary>
    ''' Zero-based cell index that supplies each row's value for Selections and for preselection
    ''' matching. It must be set before Load, because the columns are built there.
    ''' </summary>
    Private _idColumn As Integer = 0
    ''' <summary>
    ''' When False, the column at _idColumn is hidden in both grids and left out of the Look In
    ''' combo.
    ''' </summary>
    Private _displayIdColumn As Boolean = False

    ''' <summary>
    ''' The setter stores the caller's list object itself, not a copy, so btnOK_Click later clears
    ''' and refills that same list.
    ''' </summary>
    Public Property Selections() As List(Of String)
        Get
            Return _selections
        End Get
        Set(ByVal value As List(Of String))
            _selections = value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns a new array built from the list. The setter appends every element to the
    ''' current list instead of replacing it, so existing entries stay.
    ''' </summary>
    Public Property SelectionsArray() As String()
        Get
            Return _selections.ToArray
        End Get
        Set(ByVal value As String())
            For Each item In value
                _selections.Add(item)
            Next
        End Set
    End Property

    ''' <summary>
    ''' Default property, so callers can index the dialog by a delimiter string, such as
    ''' dialog(","), to read or write the selections as one joined string.
    ''' </summary>
    Default Public Property SelectionsDelimited(ByVal delim As String) As String
        Get
            ' Example with delim ", " and selections A and B: the loop builds ", A, B", and
            ' dropping the first delim.Length (2) characters gives "A, B".
            Dim sb As New StringBuilder
            For Each item In _selections
                sb.Append(delim & item)
            Next
            If sb.Length > 0 Then
                Return sb.ToString.Substring(delim.Length)
                ' Must return the substring after truncating the first delimiter added 
            Else
                Return String.Empty
            End If
        End Get
        Set(ByVal value As String)
            ' StringSplitOptions.None keeps empty pieces, and each piece is appended to the
            ' existing list. For example, "A,,B" with "," adds A, an empty entry and B.
            Dim vals() As String = value.Split({delim}, StringSplitOptions.None)
            For Each item In vals
                _selections.Add(item)
            Next
        End Set
    End Property
#End Region
#Region "        Dialogue Specific Property Section to be Implemeted in all MultiSelect Prompt Dialogs "
    ''' <summary>
    ''' Used only when PromptQAM or EnvInfo is Nothing. Its first line supplies the column headers,
    ''' and every later line becomes a row.
    ''' </summary>
    Private _PromptList As String = String.Empty
    ''' <summary>
    ''' Splits PromptList into lines. For example, "Id,Name;1,Alpha;2,Beta" gives one header line
    ''' and two data lines.
    ''' </summary>
    Private _PromptListLineSeperator As String = ";"
    ''' <summary>
    ''' Splits each line into cells, so the header line in the example above becomes the columns Id
    ''' and Name.
    ''' </summary>
    Private _PromptListItemSeperator As String = ","
    ''' <summary>
    ''' Query definition run through DataAccessBL on Load; together with EnvInfo, it selects the
    ''' query path over PromptList.
    ''' </summary>
    Private _PromptQAM As QueryAggregateModel = Nothing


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
    ''' Only tested for Nothing in RetrieveDataAndConfigureColumns, where that test gates the query
    ''' path.
    ''' </summary>
    Private _envInfo As EnvironmentInfo = Nothing

    Private _processID As String = String.Empty
    Private _dataSourceID As String = String.Empty
    Private _loginToken As String = String.Empty

    ''' <summary>
    ''' Key passed to ProcessBL.GetSingleObject on Load; the returned process columns supply the
    ''' descriptive header text for the query results.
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
    Public Property EnvInfo() As EnvironmentInfo
        Get
            Return _envInfo
        End Get
        Set(ByVal value As EnvironmentInfo)
            _envInfo = value
        End Set
    End Property
#End Region
#Region "      Property Section"
    ''' <summary>
    ''' Maps straight onto the form caption.
    ''' </summary>
    Public Property Title() As String
        Get
            Return Text
        End Get
        Set(ByVal value As String)
            Text = value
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
#End Region

#Region "    Methods Section "
#Region "      UserInterface Setup"
    ''' <summary>
    ''' Called from the constructor after TranslateForm. Index 2 is the third cboMatch item, so the
    ''' default match mode is start of field (CheckMatch mode 2).
    ''' </summary>
    Private Sub SetupUserInterface()
        SetAdvancedFindVisibility(_advancedFindVisible)
        cboMatch.SelectedIndex = 2
    End Sub

#End Region
#Region "      Events Methods "
    '''<summary>
    ''' Sets up the look-in combobox and loads the prompt data into the grids
    '''</summary>
    Private Sub MultiSelectPromptDialog_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' set up the combo to show column names (using DictionaryEntry to hold
        ' the display text and the column index)

        cboLookIn.DisplayMember = "Key"
        cboLookIn.ValueMember = "Value"
        ' Look In values are used by FindAll as column indexes. The negative sentinels -1 (cell 0)
        ' and -99 (every cell) cannot clash with a real index, which starts at 0.
        cboLookIn.Items.Add(New DictionaryEntry(SharedResourceManager.GetString("STR_FIRST_COLUMN"), -1))
        cboLookIn.Items.Add(New DictionaryEntry(SharedResourceManager.GetString("STR_ALL_COLUMNS"), -99))


        ' Retrieve Datasource and configure combobox for Looking in the columns
        RetrieveDataAndConfigureColumns()

        ' Set only after RetrieveDataAndConfigureColumns has appended the per-column entries, so
        ' index 0 picks the first-column entry. FindAll reads SelectedItem only when txtFind has
        ' text.
        cboLookIn.SelectedIndex = 0

    End Sub

    '''<summary>
    ''' This method Executes Query based on QueryAggregateModel for the Prompt 
    ''' Binds Returned Data with DataGridView
    ''' populates combobox lookin for Columns of  DataGridview
    ''' Execute Current User Selections in DataGridview 
    '''</summary>
    Private Sub RetrieveDataAndConfigureColumns()
        ' Stays True until the first row is processed. Columns are created during that pass, so a
        ' result with no rows creates no columns at all.
        Dim isfirstTime As Boolean = True
        Dim rowData() As [Object] = Nothing
        ' A copy of _selections, so the caller's list is left as it was. Each matched value is
        ' removed from the copy. A value listed twice can preselect two rows with that value.
        Dim currentSelections As New List(Of String)(_selections)
        ' 31-08-2010 Issue: Prompt Dialog Column Header is not visible It is a control Bug
        ' hence implemented the customized code to populate data grid view 
        ' getting the prompt response through the Business Logic Of DataAccess
        If Not PromptQAM Is Nothing AndAlso Not EnvInfo Is Nothing Then
            ' The query path needs both PromptQAM and EnvInfo. Otherwise a non-empty PromptList is
            ' used, and with neither the grids stay empty.
            Dim res As ExcelQueryInitializeResponse
            Dim BL_DataAccess As DataAccessBL = Nothing
            Try
                BL_DataAccess = New DataAccessBL(Session.SessionVariables.ServiceManager)
                ' ProcessInfo is optional: when it is Nothing, headers fall back to the raw
                ' metadata column names.
                Dim info As ProcessInfo = (New ProcessBL(Session.SessionVariables.ServiceManager)).GetSingleObject(ProcessID)
                If info IsNot Nothing Then
                    ' Rebuilt on each load, keyed by ColumnName. Two process columns with the same
                    ' name make Add throw; the Catch below reports it, and no rows are loaded.
                    _columnDict.Clear()
                    For Each colInfo As ColumnInfo In info.ProcessColumns
                        If colInfo IsNot Nothing Then
                            _columnDict.Add(colInfo.ColumnName, colInfo.ColumnDescriptiveName)
                        End If
                    Next
                End If
                ' Runs the query. If ExcelQueryInitializeResult is False, nothing is loaded and no
                ' message is shown.
                res = BL_DataAccess.ExecuteQueryAggregateModelQuery(PromptQAM)
                If res.ExcelQueryInitializeResult Then


                    ' One array is reused for every query row. Rows.Add copies its values into new
                    ' cells, so overwriting the array for the next row leaves earlier rows intact.
                    ReDim rowData(res.MetaData.Count - 1)
                    For Each row As List(Of String) In res.Data.Data
                        For i As Integer = 0 To res.MetaData.Count - 1
                            If isfirstTime Then
                                Dim txtColumn As DataGridViewColumn = New DataGridViewTextBoxColumn
                                With txtColumn
                                    If i = (res.MetaData.Count - 1) Then
                                        .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                                    Else
                                        .AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
                                    End If
                                    ' Assumes info.ProcessColumns lines up index for index with
                                    ' res.MetaData, since the same i selects both.
                                    .HeaderText = If(info Is Nothing, res.MetaData.Item(i).ColumnName, GetColumnDescription(info.ProcessColumns(i)))
                                    .Name = res.MetaData.Item(i).ColumnName
                                    .ReadOnly = True
                                    .Resizable = DataGridViewTriState.True
                                    .SortMode = DataGridViewColumnSortMode.Automatic
                                    ' Example with _idColumn 0 and _displayIdColumn False: column
                                    ' 0 is hidden and not offered in Look In, while columns 1 and
                                    ' up are shown.
                                    .Visible = (_idColumn <> i OrElse _displayIdColumn)
                                End With
                                dgvAvailable.Columns.Add(txtColumn)
                                ' A column object can belong to only one grid, so dgvSelected gets
                                ' a clone with the same settings. This keeps cell indexes
                                ' identical in both grids, which the row copies rely on.
                                dgvSelected.Columns.Add(CType(txtColumn.Clone, DataGridViewColumn))
                                If _idColumn <> i OrElse _displayIdColumn Then
                                    ' The entry stores the grid column index i, which FindAll uses
                                    ' directly as a cell index.
                                    cboLookIn.Items.Add(New DictionaryEntry(txtColumn.HeaderText, i))
                                End If

                            End If

                            ' Unlike the PromptList path, every query row, including the first, is
                            ' data; the headers come from the metadata.
                            rowData(i) = row.Item(i)
                        Next
                        ' Preselection compares against the id column. An empty id cell matches
                        ' BlankIndicator, which mirrors how the OK button encodes blank ids.
                        If currentSelections.Count > 0 AndAlso rowData(_idColumn).ToString.Length > 0 AndAlso currentSelections.Contains(rowData(_idColumn).ToString) Then
                            ' Example: with currentSelections "7", "7" and three rows whose id is
                            ' 7, the first two rows go to dgvSelected. The third finds no copy
                            ' left and goes to dgvAvailable.
                            dgvSelected.Rows.Add(rowData)
                            currentSelections.RemoveAt(currentSelections.IndexOf(rowData(_idColumn).ToString))
                        ElseIf currentSelections.Count > 0 AndAlso rowData(_idColumn).ToString.Length = 0 AndAlso currentSelections.Contains(Cyrino.Basics.Constants.BlankIndicator) Then
                            dgvSelected.Rows.Add(rowData)
                            currentSelections.RemoveAt(currentSelections.IndexOf(Cyrino.Basics.Constants.BlankIndicator))
                        Else
                            dgvAvailable.Rows.Add(rowData)
                        End If
                        isfirstTime = False
                    Next
                End If

            Catch ex As Exception
                ' Shows the full exception text; any columns and rows added before the failure
                ' stay in the grids.
                MessageBox.Show(ex.ToString)
            End Try

        ElseIf _PromptList.Length > 0 Then
            ' The separators are wrapped in arrays so String.Split treats each as a whole string
            ' rather than as a set of characters. None keeps empty fields, so "1,,x" yields three
            ' cells.
            Dim rowDelim() As String = {_PromptListLineSeperator}
            Dim colDelim() As String = {_PromptListItemSeperator}

            Dim lines() As String = _PromptList.Split(rowDelim, StringSplitOptions.None)
            For Each line In lines

                Dim fields() As String = line.Split(colDelim, StringSplitOptions.None)

                ' Sized per line, so a line may have a different field count than the header line.
                ' Each data line still needs at least _idColumn + 1 fields for the preselection
                ' test.
                ReDim rowData(fields.Length - 1)

                For i As Integer = 0 To fields.Length - 1
                    If isfirstTime Then
                        Dim txtColumn As DataGridViewColumn = New DataGridViewTextBoxColumn
                        With txtColumn
                            If i = (fields.Length - 1) Then
                                .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                            Else
                                .AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
                            End If
                            ' The header line's text serves as both the column caption and the
                            ' column Name.
                            .HeaderText = fields(i)
                            .Name = fields(i)
                            .ReadOnly = True
                            .Resizable = DataGridViewTriState.True
                            .SortMode = DataGridViewColumnSortMode.Automatic
                            .Visible = (_idColumn <> i OrElse _displayIdColumn)
                        End With
                        dgvAvailable.Columns.Add(txtColumn)
                        dgvSelected.Columns.Add(CType(txtColumn.Clone, DataGridViewColumn))
                        If _idColumn <> i OrElse _displayIdColumn Then
                            cboLookIn.Items.Add(New DictionaryEntry(txtColumn.HeaderText, i))
                        End If

                    End If
                    rowData(i) = fields(i)

                Next
                ' The header line is consumed here and never added as a row. From the second line
                ' on, the same preselection rules as the query path apply.
                If isfirstTime Then
                    isfirstTime = False
                Else
                    If currentSelections.Count > 0 AndAlso rowData(_idColumn).ToString.Length > 0 AndAlso currentSelections.Contains(rowData(_idColumn).ToString) Then
                        dgvSelected.Rows.Add(rowData)
                        currentSelections.RemoveAt(currentSelections.IndexOf(rowData(_idColumn).ToString))
                    ElseIf currentSelections.Count > 0 AndAlso rowData(_idColumn).ToString.Length = 0 AndAlso currentSelections.Contains(Cyrino.Basics.Constants.BlankIndicator) Then
                        dgvSelected.Rows.Add(rowData)
                        currentSelections.RemoveAt(currentSelections.IndexOf(Cyrino.Basics.Constants.BlankIndicator))
                    Else
                        dgvAvailable.Rows.Add(rowData)
                    End If
                End If

            Next
        End If
        ' Clears any row highlighted while filling, so FindAll and the move buttons start from an
        ' empty selection.
        dgvAvailable.ClearSelection()
        dgvSelected.ClearSelection()

        ' Applies any text already in txtFind to the freshly loaded rows.
        If chkDynamicFind.Checked Then
            FindAll()
        End If
    End Sub

    ''' <summary>
    ''' Maps ColumnName to ColumnDescriptiveName; filled from the process columns and read by
    ''' GetColumnDescription.
    ''' </summary>
    Private _columnDict As New Dictionary(Of String, String)

    ''' <summary>
    ''' Returns the mapped descriptive name when the column is in the map. Otherwise it returns the
    ''' column name with double quotes removed. A name made only of quote characters is empty after
    ''' stripping, so the descriptive name, also stripped of quotes, is used instead.
    ''' </summary>
    Private Function GetColumnDescription(ByVal columnInfo As ColumnInfo) As String
        If _columnDict.ContainsKey(columnInfo.ColumnName) Then
            Return _columnDict.Item(columnInfo.ColumnName)
        Else
            If columnInfo.ColumnName.Replace("""", String.Empty).Length > 0 Then
                Return columnInfo.ColumnName.Replace("""", String.Empty)
            Else
                Return columnInfo.ColumnDescriptiveName.Replace("""", String.Empty)
            End If
        End If
    End Function

    ''' <summary>
    ''' Rebuilds Selections from the id cell of each selected-grid row, in grid order. An empty id
    ''' becomes BlankIndicator, which RetrieveDataAndConfigureColumns turns back into a match on an
    ''' empty id cell next time.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If dgvSelected.Rows.Count > 0 Then
            _selections.Clear()
            For Each dgvrow As DataGridViewRow In dgvSelected.Rows
                If dgvrow.Cells(_idColumn).Value.ToString.Length > 0 Then
                    _selections.Add(dgvrow.Cells(_idColumn).Value.ToString)
                Else
                    _selections.Add(Cyrino.Basics.Constants.BlankIndicator)
                End If
            Next
            ' Setting DialogResult closes a modally shown dialog and tells the caller to read
            ' Selections.
            DialogResult = Windows.Forms.DialogResult.OK

        Else
            ' With no rows selected, Selections holds only AllIndicator rather than being left
            ' empty.
            _selections.Clear()
            _selections.Add(Cyrino.Basics.Constants.AllIndicator)
            DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        ' Selections is left as the caller set it, since only btnOK_Click rewrites it.
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    ''' <summary>
    ''' Each click flips the stored flag, so the panel alternates between shown and hidden.
    ''' </summary>
    Private Sub btnAdvancedFind_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdvancedFind.Click
        _advancedFindVisible = Not _advancedFindVisible
        SetAdvancedFindVisibility(_advancedFindVisible)
    End Sub

    ''' <summary>
    ''' Shows or hides the advanced panel and swaps the button caption to the opposite action.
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

    ''' <summary>
    ''' Copies only visible rows, so with filtering on, Add All moves just the rows FindAll left
    ''' shown. All copies happen first and removals second, so the For Each over dgvAvailable.Rows
    ''' is not disturbed.
    ''' </summary>
    Private Sub btnAddAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddAll.Click
        For Each dgvrow As DataGridViewRow In dgvAvailable.Rows
            'If available row is visible then only add to the selected rows
            If dgvrow.Visible Then
                ' Cell values are assigned one by one onto the clone, so the new row carries the
                ' same data into the other grid.
                Dim dgvrowselected As DataGridViewRow = CType(dgvrow.Clone, DataGridViewRow)
                For i As Integer = 0 To dgvrow.Cells.Count - 1
                    dgvrowselected.Cells(i).Value = dgvrow.Cells(i).Value
                Next
                dgvSelected.Rows.Add(dgvrowselected)
            End If
        Next

        ' Walks backward so that removing a row does not shift the indexes still to be visited.
        For i As Integer = dgvAvailable.Rows.Count - 1 To 0 Step -1
            Dim dgvrow As DataGridViewRow = dgvAvailable.Rows(i)
            If dgvrow.Visible Then
                dgvAvailable.Rows.Remove(dgvrow)
            End If
        Next

        ' New rows are appended at the end; re-sorting on the existing sort column and direction
        ' keeps the grid in the order the user chose.
        If Not dgvSelected.SortedColumn Is Nothing AndAlso Not dgvSelected.SortOrder = SortOrder.None Then
            dgvSelected.Sort(dgvSelected.SortedColumn, ConvertSortOrder2ListSortOrder(dgvSelected.SortOrder))
        End If
        dgvAvailable.ClearSelection()
        dgvSelected.ClearSelection()

        If chkDynamicFind.Checked Then
            FindAll()
        End If
    End Sub
    ''' <summary>
    ''' Moves every selected-grid row back regardless of visibility, since filtering only hides rows
    ''' in dgvAvailable.
    ''' </summary>
    Private Sub btnRemoveAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemoveAll.Click
        For Each dgvrow As DataGridViewRow In dgvSelected.Rows
            Dim dgvrowavailable As DataGridViewRow = CType(dgvrow.Clone, DataGridViewRow)
            For i As Integer = 0 To dgvrow.Cells.Count - 1
                dgvrowavailable.Cells(i).Value = dgvrow.Cells(i).Value
            Next
            dgvAvailable.Rows.Add(dgvrowavailable)
        Next

        ' Cleared in one call after every row has been copied above.
        dgvSelected.Rows.Clear()

        If Not dgvAvailable.SortedColumn Is Nothing AndAlso Not dgvAvailable.SortOrder = SortOrder.None Then
            dgvAvailable.Sort(dgvAvailable.SortedColumn, ConvertSortOrder2ListSortOrder(dgvAvailable.SortOrder))
        End If
        dgvAvailable.ClearSelection()
        dgvSelected.ClearSelection()

        If chkDynamicFind.Checked Then
            FindAll()
        End If
    End Sub

    ''' <summary>
    ''' Moves only rows that are both highlighted and visible, so highlighted rows the filter hid
    ''' stay behind. The message appears only when no row at all is highlighted.
    ''' </summary>
    Private Sub btnAddSelected_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddSelected.Click
        If dgvAvailable.SelectedRows.Count = 0 Then
            Cyrino.Basics.Resources.MessageBox.Show(SharedResourceManager.GetString("MSG_THERE_IS_NO_FIELD_SELECTED"), SharedResourceManager.GetString("STR_PROMPT_2"))
            Exit Sub
        End If

        ' Indexes are gathered during the loop and used for removal afterwards, since removing
        ' inside the For Each would alter the collection being enumerated.
        Dim rowsremoved() As Integer = {}
        Dim i As Integer = 0
        For Each dgvrow As DataGridViewRow In dgvAvailable.Rows
            If dgvrow.Visible And dgvrow.Selected Then
                Dim dgvrowSelected As DataGridViewRow = CType(dgvrow.Clone, DataGridViewRow)
                For j As Integer = 0 To dgvrow.Cells.Count - 1
                    dgvrowSelected.Cells(j).Value = dgvrow.Cells(j).Value
                Next
                dgvSelected.Rows.Add(dgvrowSelected)
                ReDim Preserve rowsremoved(i)
                rowsremoved(i) = dgvrow.Index
                i += 1

            End If
        Next

        ' Indexes were recorded in ascending order, and each removal shifts later rows up by one,
        ' so the count already removed is subtracted. Example: recorded indexes 2, 5 and 7 remove
        ' rows 2, then 4, then 5.
        Dim index As Integer = 0
        For i = 0 To rowsremoved.Length - 1
            Dim dgvrow As DataGridViewRow = dgvAvailable.Rows(rowsremoved.GetValue(i) - index)
            dgvAvailable.Rows.Remove(dgvrow)
            index += 1
        Next

        If Not dgvSelected.SortedColumn Is Nothing AndAlso Not dgvSelected.SortOrder = SortOrder.None Then
            dgvSelected.Sort(dgvSelected.SortedColumn, ConvertSortOrder2ListSortOrder(dgvSelected.SortOrder))
        End If
        dgvAvailable.ClearSelection()
        dgvSelected.ClearSelection()

        If chkDynamicFind.Checked Then
            FindAll()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same two-phase copy and indexed removal as btnAddSelected_Click, but without a
    ''' visibility test, since nothing here hides dgvSelected rows.
    ''' </summary>
    Private Sub btnRemoveSelected_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemoveSelected.Click
        If dgvSelected.SelectedRows.Count = 0 Then
            Cyrino.Basics.Resources.MessageBox.Show(SharedResourceManager.GetString("MSG_THERE_IS_NO_FIELD_SELECTED"), SharedResourceManager.GetString("STR_PROMPT_2"))
            Exit Sub
        End If
        Dim rowsremoved() As Integer = {}
        Dim i As Integer = 0
        For Each dgvrow As DataGridViewRow In dgvSelected.Rows
            If dgvrow.Selected Then
                Dim dgvrowAvailable As DataGridViewRow = CType(dgvrow.Clone, DataGridViewRow)
                For j As Integer = 0 To dgvrow.Cells.Count - 1
                    dgvrowAvailable.Cells(j).Value = dgvrow.Cells(j).Value
                Next
                dgvAvailable.Rows.Add(dgvrowAvailable)
                ReDim Preserve rowsremoved(i)
                rowsremoved(i) = dgvrow.Index
                i += 1
            End If
        Next

        Dim index As Integer = 0
        For i = 0 To rowsremoved.Length - 1
            Dim dgvrow As DataGridViewRow = dgvSelected.Rows(rowsremoved.GetValue(i) - index)
            dgvSelected.Rows.Remove(dgvrow)
            index += 1
        Next

        If Not dgvAvailable.SortedColumn Is Nothing AndAlso Not dgvAvailable.SortOrder = SortOrder.None Then
            dgvAvailable.Sort(dgvAvailable.SortedColumn, ConvertSortOrder2ListSortOrder(dgvAvailable.SortOrder))
        End If
        dgvAvailable.ClearSelection()
        dgvSelected.ClearSelection()

        If chkDynamicFind.Checked Then
            FindAll()
        End If
    End Sub

    ''' <summary>
    ''' Maps the grid's SortOrder to the ListSortDirection that DataGridView.Sort takes; callers
    ''' reach it only when SortOrder is not None.
    ''' </summary>
    Private Function ConvertSortOrder2ListSortOrder(ByVal order As SortOrder) As System.ComponentModel.ListSortDirection
        Select Case order
            Case SortOrder.Ascending
                Return System.ComponentModel.ListSortDirection.Ascending
            Case SortOrder.Descending
                Return System.ComponentModel.ListSortDirection.Descending
            ' None falls back to Ascending.
            Case Else
                Return System.ComponentModel.ListSortDirection.Ascending
        End Select
    End Function

    ''' <summary>
    ''' Unchecking reveals every available row at once. Checking hides non-matching rows only
    ''' through FindAll, which runs here only when dynamic find is on.
    ''' </summary>
    Private Sub chkFilter_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkFilter.CheckedChanged
        If Not chkFilter.Checked Then
            For Each dgvrow As DataGridViewRow In dgvAvailable.Rows
                dgvrow.Visible = True
            Next
        End If

        If chkDynamicFind.Checked Then
            FindAll()
        End If
    End Sub

    Private Sub btnFindAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFindAll.Click
        FindAll()
    End Sub


    ''' <summary>
    ''' Marks matching available rows as selected and, with filtering on, hides the rest. Clearing
    ''' the selection first matters: hiding tests dgvrow.Selected, so a stale highlight would keep a
    ''' non-matching row visible. With filtering off, rows keep their visibility and only the
    ''' highlight changes.
    ''' </summary>
    Private Sub FindAll()
        dgvAvailable.ClearSelection()
        If txtFind.Text.Length > 0 Then

            ' The Look In value picks the search scope: -99 checks every cell, -1 checks cell 0,
            ' and any other value is the column index stored when the columns were built.
            If CType(cboLookIn.SelectedItem, DictionaryEntry).Value = -99 Then
                ' all columns
                For Each dgvrow As DataGridViewRow In dgvAvailable.Rows
                    For Each dgvcel As DataGridViewCell In dgvrow.Cells
                        If CheckMatch(dgvcel.Value, txtFind.Text, cboMatch.SelectedIndex) Then
                            dgvrow.Selected = True
                            dgvrow.Visible = True
                            ' Stops at the first matching cell, since one match is enough to keep
                            ' the row.
                            Exit For
                        End If
                    Next
                    If chkFilter.Checked AndAlso Not dgvrow.Selected Then
                        dgvrow.Visible = False
                    End If
                Next
            ElseIf CType(cboLookIn.SelectedItem, DictionaryEntry).Value = -1 Then
                ' first column in prompt query
                For Each dgvrow As DataGridViewRow In dgvAvailable.Rows
                    ' Cell 0 is searched even when it is the hidden id column.
                    Dim dgvcel As DataGridViewCell = dgvrow.Cells(0)
                    If CheckMatch(dgvcel.Value, txtFind.Text, cboMatch.SelectedIndex) Then
                        dgvrow.Selected = True
                        dgvrow.Visible = True
                    End If
                    If chkFilter.Checked AndAlso Not dgvrow.Selected Then
                        dgvrow.Visible = False
                    End If
                Next
            Else
                ' named column
                For Each dgvrow As DataGridViewRow In dgvAvailable.Rows
                    ' The stored index lines up with the cells because both grids were built with
                    ' the same column order.
                    Dim dgvcel As DataGridViewCell = CType(dgvrow.Cells(CType(cboLookIn.SelectedItem, DictionaryEntry).Value), DataGridViewCell)
                    If CheckMatch(dgvcel.Value, txtFind.Text, cboMatch.SelectedIndex) Then
                        dgvrow.Selected = True
                        dgvrow.Visible = True
                    End If
                    If chkFilter.Checked AndAlso Not dgvrow.Selected Then
                        dgvrow.Visible = False
                    End If
                Next


            End If
        Else
            ' An empty search with filtering on shows every row again; without filtering,
            ' visibility is left unchanged.
            If chkFilter.Checked Then
                For Each dgvrow As DataGridViewRow In dgvAvailable.Rows
                    dgvrow.Visible = True
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' searchMode is the cboMatch index: 0 is any part, 1 is whole field and 2 is start of field.
    ''' Any other value, such as -1 with no item chosen, falls out of the Select and returns False.
    ''' Example: "Alpha" against "al" in mode 2 matches without Match Case, but not with it.
    ''' </summary>
    Private Function CheckMatch(ByVal searchIn As String, ByVal searchFor As String, ByVal searchMode As Integer) As Boolean
        ' A Nothing cell value is treated as an empty string, so the IndexOf and Compare calls
        ' below have an instance to work on.
        If searchIn Is Nothing Then
            searchIn = String.Empty
        End If
        If chkMatchCase.Checked Then
            Select Case searchMode
                Case 0 ' Any Part of Field
                    Return (searchIn.IndexOf(searchFor) >= 0)
                Case 1 ' Whole Field
                    Return (String.Compare(searchIn, searchFor, False) = 0) ' compare static case sensitive
                Case 2 'Start of Field
                    Return (searchIn.IndexOf(searchFor) = 0)
            End Select
        Else
            Select Case searchMode
                Case 0 ' Any Part of Field
                    Return (searchIn.ToUpper.IndexOf(searchFor.ToUpper) >= 0)
                Case 1 ' Whole Field
                    Return (String.Compare(searchIn, searchFor, True) = 0) ' compare static case insensitive
                Case 2 'Start of Field
                    Return (searchIn.ToUpper.IndexOf(searchFor.ToUpper) = 0)
            End Select
        End If
    End Function
    ''' <summary>
    ''' Clears the highlight in every case. With text, it searches only under dynamic find; emptying
    ''' the box under filtering restores all rows even without dynamic find.
    ''' </summary>
    Private Sub txtFind_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtFind.TextChanged
        dgvAvailable.ClearSelection()
        If txtFind.Text.Length > 0 Then
            If chkDynamicFind.Checked Then
                FindAll()
            End If
        Else
            If chkFilter.Checked Then
                For Each dgvrow As DataGridViewRow In dgvAvailable.Rows
                    dgvrow.Visible = True
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' RowIndex -1 is the header row and is ignored. Moves the one clicked row to dgvSelected, then
    ''' re-sorts and re-searches as the buttons do.
    ''' </summary>
    Private Sub dgvAvailable_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvAvailable.CellDoubleClick
        If e.RowIndex > -1 Then
            Dim dgvrow As DataGridViewRow = dgvAvailable.Rows(e.RowIndex)
            Dim dgvrowSelected As DataGridViewRow = CType(dgvrow.Clone, DataGridViewRow)
            For j As Integer = 0 To dgvrow.Cells.Count - 1
                dgvrowSelected.Cells(j).Value = dgvrow.Cells(j).Value
            Next
            dgvSelected.Rows.Add(dgvrowSelected)
            dgvAvailable.Rows.Remove(dgvrow)

            If Not dgvSelected.SortedColumn Is Nothing AndAlso Not dgvSelected.SortOrder = SortOrder.None Then
                dgvSelected.Sort(dgvSelected.SortedColumn, ConvertSortOrder2ListSortOrder(dgvSelected.SortOrder))
            End If
            dgvAvailable.ClearSelection()
            dgvSelected.ClearSelection()

            If chkDynamicFind.Checked Then
                FindAll()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the available-grid double-click, moving the clicked row back to dgvAvailable.
    ''' </summary>
    Private Sub dgvSelected_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvSelected.CellDoubleClick
        If e.RowIndex > -1 Then
            Dim dgvrow As DataGridViewRow = dgvSelected.Rows(e.RowIndex)
            Dim dgvrowAvailable As DataGridViewRow = CType(dgvrow.Clone, DataGridViewRow)
            For j As Integer = 0 To dgvrow.Cells.Count - 1
                dgvrowAvailable.Cells(j).Value = dgvrow.Cells(j).Value
            Next
            dgvAvailable.Rows.Add(dgvrowAvailable)
            dgvSelected.Rows.Remove(dgvrow)

            If Not dgvAvailable.SortedColumn Is Nothing AndAlso Not dgvAvailable.SortOrder = SortOrder.None Then
                dgvAvailable.Sort(dgvAvailable.SortedColumn, ConvertSortOrder2ListSortOrder(dgvAvailable.SortOrder))
            End If
            dgvAvailable.ClearSelection()
            dgvSelected.ClearSelection()

            If chkDynamicFind.Checked Then
                FindAll()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turning dynamic find on searches immediately; turning it off leaves the current marks and
    ''' visibility as they are.
    ''' </summary>
    Private Sub chkDynamicFind_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkDynamicFind.CheckedChanged
        If chkDynamicFind.Checked Then
            FindAll()
        End If
    End Sub

    ''' <summary>
    ''' Re-runs the search so the new case rule applies at once when dynamic find is on.
    ''' </summary>
    Private Sub chkMatchCase_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkMatchCase.CheckedChanged
        If chkDynamicFind.Checked Then
            FindAll()
        End If
    End Sub

    Private Sub grpAdvancedFind_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles grpAdvancedFind.Enter

    End Sub
#End Region
#Region "      TranslateForm"
    '''<summary>
    ''' This method assigns text or text with special format specifies to resource string keys 
    '''</summary>
    Private Sub TranslateForm()
        lblFindWhat.Text = SharedResourceManager.GetString("STR_FIND_WHAT", "", ":", "", "", "")
        btnFindAll.Text = SharedResourceManager.GetString("STR_FIND")
        btnAdvancedFind.Text = SharedResourceManager.GetString("STR_SHOW_ADVANCED_FIND")
        grpAdvancedFind.Text = SharedResourceManager.GetString("STR_ADVANCED_FIND")
        lblLookIn.Text = SharedResourceManager.GetString("STR_LOOK_IN", "", ":", "", "", "")
        lblMatch.Text = SharedResourceManager.GetString("STR_MATCH", "", ":", "", "", "")
        chkMatchCase.Text = SharedResourceManager.GetString("STR_MATCH_CASE")
        chkFilter.Text = SharedResourceManager.GetString("STR_FILTER_ON_FOUND_ITEMS")
        chkDynamicFind.Text = SharedResourceManager.GetString("STR_DYNAMIC_FIND")
        lblAvailable.Text = SharedResourceManager.GetString("STR_AVAILABLE", "", ":", "", "", "")
        btnAddSelected.Text = SharedResourceManager.GetString("STR_ADD_HIGHLIGHTED")
        btnAddAll.Text = SharedResourceManager.GetString("STR_ADD_ALL")
        btnRemoveSelected.Text = SharedResourceManager.GetString("STR_REMOVE_HIGHLIGHTED")
        btnRemoveAll.Text = SharedResourceManager.GetString("STR_REMOVE_ALL")
        lblSelected.Text = SharedResourceManager.GetString("STR_SELECTED", "", ":", "", "", "")
        btnOK.Text = SharedResourceManager.GetString("STR_OK")
        btnCancel.Text = SharedResourceManager.GetString("STR_CANCEL")


        ' The item order must stay any part, whole field, start of field, because CheckMatch reads
        ' cboMatch.SelectedIndex as modes 0, 1 and 2, and SetupUserInterface selects index 2.
        cboMatch.Items.Add(SharedResourceManager.GetString("STR_ANY_PART_OF_FIELD"))
        cboMatch.Items.Add(SharedResourceManager.GetString("STR_WHOLE_FIELD"))
        cboMatch.Items.Add(SharedResourceManager.GetString("STR_START_OF_FIELD"))
    End Sub
#End Region
#End Region
End Class
