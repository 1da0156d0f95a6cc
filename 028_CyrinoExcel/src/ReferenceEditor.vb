' Dialog for creating or editing an Excel reference: the user picks a catalog process, then one of
' its environments, then checks dimensions and names the reference. Selection cascades through the
' combo handlers: a process change reloads environments, an environment change reloads dimensions,
' and each step enables or disables the controls below it. The constructor used picks create or
' update mode; update mode replays the stored values after Load. Checked dimensions live in
' _selectedDimensions, which ItemCheck maintains. The caller reads the result through the public
' properties or BuildReferenceAsXML once OK sets DialogResult.
Imports Cyrino.Basics
Imports Cyrino.Basics.LibraryFunctions
Imports Cyrino.Basics.Resources
Imports Cyrino.Info
Imports Dratalia.SharedResources
Imports System.Text

Public Class ReferenceEditor

    ''' <summary>
    ''' Throws if no process is selected, since SelectedValue is then Nothing; btnOK only closes the
    ''' dialog when both combos have a selection.
    ''' </summary>
    Public ReadOnly Property CatalogProcessID() As String
        Get
            Return cboProcess.SelectedValue.ToString
        End Get
    End Property

    Public ReadOnly Property EnvironmentKey() As String
        Get
            Return cboEnvironment.SelectedValue.ToString
        End Get
    End Property

    ''' <summary>
    ''' Joins ColumnFullName_SourceAndField of each selected dimension in the order it was checked,
    ''' then strips the leading comma. Example: A then B gives ",A,B", returned as "A,B"; with
    ''' nothing checked it returns an empty string.
    ''' </summary>
    Public ReadOnly Property Dimensions() As String
        Get
            Dim _tmpStr As String = String.Empty
            For Each _columnInfo As ColumnInfo In _selectedDimensions
                _tmpStr = _tmpStr & "," & _columnInfo.ColumnFullName_SourceAndField
            Next

            If _tmpStr.Length > 0 Then
                Return _tmpStr.Substring(1)
            End If
            Return String.Empty
        End Get
    End Property

    Public ReadOnly Property ProcessName() As String
        Get
            Return CType(cboProcess.SelectedItem, DictionaryEntry).Value.ToString
        End Get
    End Property

    Public ReadOnly Property EnvironmentName() As String
        Get
            Return CType(cboEnvironment.SelectedItem, DictionaryEntry).Value.ToString
        End Get
    End Property

    Dim _functions As Functions

    Private _inLoadProcesses As Boolean = False
    Private _inLoadEnvironments As Boolean = False

    Private _openForUpdate As Boolean = False

    Private _referenceName As String
    Private _catalogProcessID As String
    Private _environmentKey As String
    Private _dimensions As String
    ''' <summary>
    ''' Kept apart from the checked list so that choices survive LoadDimensions clearing and
    ''' refilling the list; Contains and Remove rely on ColumnInfo equality.
    ''' </summary>
    Private _selectedDimensions As New List(Of ColumnInfo)
    Private _existingReferenceNames As List(Of String)
    Private _drilldownProfiles As String

    Public ReadOnly Property DrilldownProfiles As String
        Get
            Return _drilldownProfiles
        End Get
    End Property

    Public ReadOnly Property ReferenceName() As String
        Get
            Return txtReference.Text
        End Get
    End Property

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Case-insensitive match; only the typed name is trimmed, so "Sales " matches an existing
        ' "SALES".
        Dim _refAlreadyExists As Boolean = False
        For Each _existingRefName As String In _existingReferenceNames
            If _existingRefName.ToUpper = txtReference.Text.Trim.ToUpper Then
                _refAlreadyExists = True
                Exit For
            End If
        Next

        ' The uniqueness check is skipped in update mode, where the name box is disabled and holds
        ' the reference's original name.
        If _openForUpdate = False And _refAlreadyExists = True Then
            MessageBox.Show(SharedResourceManager.GetString("MSG_THE_REFERENCE_NAME_MUST_BE_UNIQUE"), My.Application.Info.ProductName)
            Exit Sub
        End If

        If cboProcess.SelectedIndex > -1 And cboEnvironment.SelectedIndex > -1 And txtReference.Text.Length > 0 Then
            ' Setting DialogResult closes the modal dialog; on the error path it stays open for
            ' correction.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Exit Sub
        Else
            MessageBox.Show(SharedResourceManager.GetString("MSG_MISSING_INFO_FOR_EXCEL_REFERENCE"), My.Application.Info.ProductName)
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub LoadProcesses()
        ' Binding the DataSource raises SelectedIndexChanged; the flag makes
        ' cboProcessListIndexChanged ignore those events.
        _inLoadProcesses = True
        Me.Cursor = Cursors.WaitCursor

        cboProcess.DataSource = _functions.CatalogList
        cboProcess.ValueMember = "Key"
        cboProcess.DisplayMember = "Value"

        _inLoadProcesses = False
        ' Forces a state with no process selected. If the index is already -1 no event fires, so
        ' the handler is called directly; otherwise setting -1 raises the event that runs it.
        ' Either way environments are cleared and the environment combo is disabled.
        If cboProcess.SelectedIndex = -1 Then
            cboProcessListIndexChanged()
        Else
            cboProcess.SelectedIndex = -1
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cboProcessListIndexChanged()
        If _inLoadProcesses = True Then Exit Sub
        ' Runs before the index test so the environment list is emptied even when no process is
        ' selected.
        LoadEnvironments()
        If cboProcess.SelectedIndex = -1 Then
            cboEnvironment.Enabled = False
            Exit Sub
        End If
        cboEnvironment.Enabled = True
    End Sub

    Private Sub LoadEnvironments()

        Me.Cursor = Cursors.WaitCursor

        ' The DataSource must be detached first; Items cannot be cleared while the combo is bound.
        cboEnvironment.DataSource = Nothing
        cboEnvironment.Items.Clear()

        If cboProcess.SelectedIndex > -1 Then
            cboEnvironment.DataSource = _functions.GetEnvironmentListForProcess(cboProcess.SelectedValue.ToString)
            cboEnvironment.DisplayMember = "Value"
            cboEnvironment.ValueMember = "Key"
        End If

        ' Same pattern as LoadProcesses: end with no environment selected and make sure the
        ' dimension handler runs exactly once here.
        If cboEnvironment.SelectedIndex = -1 Then
            cboEnvironmentListIndexChanged()
        Else
            cboEnvironment.SelectedIndex = -1
        End If

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub cboEnvironmentListIndexChanged()
        If _inLoadEnvironments = True Then Exit Sub


        ' Reloads first so the dimension list is emptied when the environment selection is
        ' cleared.
        LoadDimensions()
        If cboEnvironment.SelectedIndex = -1 Then
            txtReference.Enabled = False
            chkLstDimensions.Enabled = False
            chkLstDimensions.BackColor = Me.BackColor
            Exit Sub
        End If

        ' In update mode the name stays fixed and only process, environment and dimensions can
        ' change.
        If _openForUpdate = True Then
            txtReference.Enabled = False
        Else
            txtReference.Enabled = True
        End If
        chkLstDimensions.Enabled = True
        chkLstDimensions.BackColor = Color.White

    End Sub

    Private Sub LoadDimensions()

        Me.Cursor = Cursors.WaitCursor

        chkLstDimensions.Items.Clear()
        If cboEnvironment.SelectedIndex > -1 Then
            Dim _environmentKey As String
            ' DataSource is assigned before ValueMember in LoadEnvironments, so during that
            ' binding SelectedValue can be the whole DictionaryEntry rather than its Key; both
            ' forms are handled.
            If (TypeOf cboEnvironment.SelectedValue Is DictionaryEntry) Then
                _environmentKey = CType(cboEnvironment.SelectedValue, DictionaryEntry).Key.ToString
            Else
                _environmentKey = cboEnvironment.SelectedValue.ToString
            End If

            Dim _listeDimensions As List(Of ColumnInfo) = _functions.GetDimensionsList(cboProcess.SelectedValue.ToString, _environmentKey).ToList()

            ' For processes this check reports, columns whose FieldKeyInScript is in
            ' RestrictedMeasures are removed before display.
            If _functions.IsProcessUsingSageIntacctRealTimeStoredProcedure(Me.CatalogProcessID, _environmentKey) Then
                _listeDimensions.RemoveAll(Function(measure) _functions.RestrictedMeasures.Contains(measure.FieldKeyInScript) = True)
            End If

            For Each _columnInfo As ColumnInfo In _listeDimensions
                chkLstDimensions.Items.Add(_columnInfo)
            Next
            ' Re-checks items chosen before the reload. SetItemChecked raises ItemCheck, whose
            ' Contains guard prevents duplicate entries.
            If _selectedDimensions.Count > 0 Then
                Dim _ColumnInfo As ColumnInfo
                For _index As Integer = 0 To chkLstDimensions.Items.Count - 1
                    _ColumnInfo = CType(chkLstDimensions.Items(_index), ColumnInfo)
                    If _selectedDimensions.Contains(_ColumnInfo) = True Then
                        chkLstDimensions.SetItemChecked(_index, True)
                    End If
                Next
            End If
        End If

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Order matters: LoadProcesses leaves nothing selected, then update mode applies the stored
    ''' selections on top.
    ''' </summary>
    Private Sub ReferenceEditor_Load(sender As Object, e As EventArgs) Handles Me.Load
        TranslateForm()
        LoadProcesses()
        If _openForUpdate = True Then
            LoadReferenceForUpdate()
        End If
    End Sub

    Private Sub LoadReferenceForUpdate()
        ' Each assignment raises SelectedIndexChanged, which cascades: the process loads
        ' environments and the environment loads dimensions. The list is therefore filled before
        ' the loop below checks items.
        cboProcess.SelectedValue = _catalogProcessID
        cboEnvironment.SelectedValue = _environmentKey
        Dim _ColumnInfo As ColumnInfo
        For _index As Integer = 0 To chkLstDimensions.Items.Count - 1
            _ColumnInfo = CType(chkLstDimensions.Items(_index), ColumnInfo)
            ' Matches against the stored dimension string, which uses the same
            ' ColumnFullName_SourceAndField form that Dimensions produces. Checking items here
            ' fills _selectedDimensions through ItemCheck.
            If Cyrino.Basics.LibraryFunctions.StringFunctions.InStrArray(_dimensions, _ColumnInfo.ColumnFullName_SourceAndField) Then
                chkLstDimensions.SetItemChecked(_index, True)
            End If
        Next
        txtReference.Text = _referenceName
    End Sub

    Private Sub TranslateForm()
        Me.Text = SharedResourceManager.GetString("STR_REFERENCE_EDITOR")
        lblProcess.Text = SharedResourceManager.GetString("STR_PROCESS", "", ":", "", "", "")
        lblEnvironment.Text = SharedResourceManager.GetString("STR_ENVIRONMENT", "", ":", "", "", "")
        lblReference.Text = SharedResourceManager.GetString("STR_REFERENCE", "", ":", "", "", "")
        btnOK.Text = SharedResourceManager.GetString("STR_OK")
        btnCancel.Text = SharedResourceManager.GetString("STR_CANCEL")
        txtSliceDimensions.Text = SharedResourceManager.GetString("STR_SELECT_DIMENSIONS_FOR_SLICE", String.Empty, ":", "", "", "")
    End Sub

    ''' <summary>
    ''' Returns the same value as CatalogProcessID.
    ''' </summary>
    Public ReadOnly Property CatalogProcessIDSelected() As String
        Get
            Return cboProcess.SelectedValue.ToString
        End Get
    End Property

    Public ReadOnly Property EnvironmentKeySelected() As String
        Get
            Return cboEnvironment.SelectedValue.ToString
        End Get
    End Property

    ''' <summary>
    ''' Create mode: _drilldownProfiles stays Nothing, so DrilldownProfiles returns Nothing and the
    ''' XML body gets only an empty line.
    ''' </summary>
    Public Sub New(ByVal funcs As Functions, existingReferenceNames As List(Of String))
        ' This call is required by the designer.
        Me.InitializeComponent()
        _functions = funcs
        _openForUpdate = False
        _existingReferenceNames = existingReferenceNames
    End Sub

    ''' <summary>
    ''' Update mode: the stored values are applied in LoadReferenceForUpdate when the form loads.
    ''' </summary>
    Public Sub New(ByVal funcs As Functions, catalogProcessID As String, environmentKey As String, dimensions As String, referenceName As String, existingReferenceNames As List(Of String), drilldownProfiles As String)
        'This call is required by the designer.
        Me.InitializeComponent()
        _functions = funcs
        _openForUpdate = True
        _referenceName = referenceName
        _catalogProcessID = catalogProcessID
        _environmentKey = environmentKey
        _dimensions = dimensions
        _existingReferenceNames = existingReferenceNames
        _drilldownProfiles = drilldownProfiles
    End Sub

    Private Sub cboProcess_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboProcess.SelectedIndexChanged
        cboProcessListIndexChanged()
    End Sub

    Private Sub cboEnvironment_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboEnvironment.SelectedIndexChanged
        cboEnvironmentListIndexChanged()
    End Sub

    Public ReadOnly Property BuildReferenceAsXML() As String
        Get
            Dim _xmlRef As StringBuilder = New StringBuilder
            _xmlRef.AppendLine("<refs>")
            ' Only the name passes through SecurityElement.Escape. Cat, env and dims are inserted
            ' as they stand. Example: the name "a & b" becomes name="a &amp; b".
            _xmlRef.AppendLine("<ref cat=""" & Me.CatalogProcessID & """ env=""" & Me.EnvironmentKey & """ dims=""" & Me.Dimensions & """ name=""" & System.Security.SecurityElement.Escape(Me.ReferenceName) & """  >")
            ' The drilldown profiles are inserted verbatim as the inner content of the ref
            ' element.
            _xmlRef.AppendLine(_drilldownProfiles)
            _xmlRef.AppendLine("</ref>")
            _xmlRef.AppendLine("</refs>")
            Return _xmlRef.ToString
        End Get
    End Property

    ''' <summary>
    ''' ItemCheck fires before the item's state changes, so e.NewValue is used rather than the
    ''' list's current check state; an Indeterminate value changes nothing.
    ''' </summary>
    Private Sub chkLstDimensions_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles chkLstDimensions.ItemCheck
        If e.NewValue = CheckState.Checked Then
            Dim _ColumnInfo As ColumnInfo = CType(chkLstDimensions.Items(e.Index), ColumnInfo)
            If _selectedDimensions.Contains(_ColumnInfo) = False Then
                _selectedDimensions.Add(_ColumnInfo)
            End If
        ElseIf e.NewValue = CheckState.Unchecked Then
            Dim _ColumnInfo As ColumnInfo = CType(chkLstDimensions.Items(e.Index), ColumnInfo)
            _selectedDimensions.Remove(_ColumnInfo)
        End If
    End Sub

End Class
