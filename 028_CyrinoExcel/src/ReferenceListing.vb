' Shows references parsed from an XML string in a grid, lets the user add, edit or delete them
' through ReferenceEditor, and turns the grid back into XML when OK is clicked. The constructor
' stores the Functions helper and the incoming XML, and enables Add, Edit and Delete only for
' permitted non-viewers. Load translates the captions and then fills the grid. Grid columns run: 0
' name, 1 catalog ID, 2 process name, 3 environment key, 4 environment name, 5 dims, 6 dimension
' names, 7 profiles XML. ReferencesXML returns the incoming text until OK rebuilds it.
Imports System.ComponentModel
Imports System.Xml
Imports Dratalia
Imports MessageBox = Cyrino.Basics.Resources.MessageBox

Public Class ReferenceListing
    ''' <summary>
    ''' Holds the caller's XML until BuildReferencesXML replaces it, so a cancelled dialog hands
    ''' back the original text unchanged.
    ''' </summary>
    Private _referencesXML As String
    Private _funcs As Functions

    ReadOnly Property ReferencesXML() As String
        Get
            Return _referencesXML
        End Get
    End Property

    ''' <summary>
    ''' Wired to the Cancel button and leaves _referencesXML untouched.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub TranslateForm()
        Me.Text = SharedResources.SharedResourceManager.GetString("STR_REFERENCES")
        Me.btnAdd.Text = SharedResources.SharedResourceManager.GetString("STR_ADD") + "..."
        Me.btnEdit.Text = SharedResources.SharedResourceManager.GetString("STR_EDIT") + "..."
        Me.btnDelete.Text = SharedResources.SharedResourceManager.GetString("STR_DELETE")
        Me.colReferenceName.HeaderText = SharedResources.SharedResourceManager.GetString("STR_NAME")
        Me.colProcess.HeaderText = SharedResources.SharedResourceManager.GetString("STR_PROCESS")
        Me.colEnvironment.HeaderText = SharedResources.SharedResourceManager.GetString("STR_ENVIRONMENT")
        Me.colDimensions.HeaderText = SharedResources.SharedResourceManager.GetString("STR_DIMENSIONS_TO_CACHE")
        Me.btnOK.Text = SharedResources.SharedResourceManager.GetString("STR_OK")
        Me.btnCancel.Text = SharedResources.SharedResourceManager.GetString("STR_CANCEL")
        Me.btnProcessParam.Text = SharedResources.SharedResourceManager.GetString("STR_SET_PROCESS_PARAMETERS")
        Me.btnStoredProc.Text = SharedResources.SharedResourceManager.GetString("STR_EXECUTE_STORED_PROCEDURE")
    End Sub

    Private Sub ReferenceListing_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Captions are set before the rows are loaded.
        TranslateForm()
        LoadReferenceListing()
    End Sub

    Private Sub LoadReferenceListing()
        Dim xmlDoc As New XmlDocument()
        ' LoadXml throws on empty or malformed text. Each ref also needs name, cat, env and dims
        ' attributes and a profiles child, because a missing one yields Nothing and the .Value or
        ' .OuterXml call then throws.
        xmlDoc.LoadXml(_referencesXML)
        ' The //ref path matches ref elements at any depth. For example, <refs><ref .../><ref
        ' .../></refs> gives two rows.
        Dim refs As XmlNodeList = xmlDoc.SelectNodes("//ref")
        If refs IsNot Nothing Then
            For Each ref As XmlNode In refs
                ' Inserting at Rows.Count appends. Each raw ID is stored next to its looked-up
                ' display name, so later code can read IDs from columns 1, 3 and 5.
                dgvReferences.Rows.Insert(dgvReferences.Rows.Count,
                                          ref.Attributes.GetNamedItem("name").Value,
                                          ref.Attributes.GetNamedItem("cat").Value,
                                          _funcs.GetCatalogName(ref.Attributes.GetNamedItem("cat").Value),
                                          ref.Attributes.GetNamedItem("env").Value,
                                          _funcs.GetEnvironmentName(ref.Attributes.GetNamedItem("env").Value),
                                          ref.Attributes.GetNamedItem("dims").Value,
                                          _funcs.GetDimensionNames(ref.Attributes.GetNamedItem("dims").Value, ref.Attributes.GetNamedItem("cat").Value, ref.Attributes.GetNamedItem("env").Value),
                                          ref.SelectSingleNode("profiles").OuterXml.ToString()
                                          )
            Next
        End If
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' The XML is built before DialogResult is set, so the caller reading ReferencesXML after
        ' the dialog closes sees the grid's current rows.
        BuildReferencesXML()
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub BuildReferencesXML()
        Dim xmlText As New System.Text.StringBuilder
        xmlText.AppendLine("<refs>")
        For Each row As DataGridViewRow In dgvReferences.Rows
            ' The profiles cell holds raw XML, written as the ref's child element. Cell text is
            ' escaped and then concatenated into attribute values.
            xmlText.AppendLine("<ref cat=""" & System.Security.SecurityElement.Escape(row.Cells(1).Value.ToString) & """ env=""" & System.Security.SecurityElement.Escape(row.Cells(3).Value.ToString) & """ dims=""" & System.Security.SecurityElement.Escape(row.Cells(5).Value.ToString) & """ name=""" & System.Security.SecurityElement.Escape(row.Cells(0).Value.ToString) & """  >" & row.Cells(7).Value.ToString & "</ref>")
        Next
        ' An empty grid yields just <refs> and </refs>, which LoadReferenceListing reads back as
        ' zero rows.
        xmlText.AppendLine("</refs>")
        _referencesXML = xmlText.ToString

    End Sub

    Public Sub New(funcs As Functions, referencesXML As String)
        InitializeComponent()
        _funcs = funcs
        _referencesXML = referencesXML

        ' Both calls are evaluated because And does not short-circuit. Controls are enabled only
        ' when getIsViewer is False and CanPermit is True.
        Dim enableCtrls As Boolean = Not _funcs.getIsViewer() And _funcs.CanPermit("REFERENCE_CONFIGURATION")
        btnAdd.Enabled = enableCtrls
        btnEdit.Enabled = enableCtrls
        btnDelete.Enabled = enableCtrls

    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If dgvReferences.SelectedRows.Count > 0 Then
            ' Button2 makes No the default, so pressing Enter does not delete.
            If MessageBox.Show(SharedResources.SharedResourceManager.GetString("MSG_DELETE_THE_SELECTED_REFERENCE"),
                               SharedResources.SharedResourceManager.GetString("STR_DELETE_REFERENCE"),
                               MessageBoxButtons.YesNo,
                               MessageBoxIcon.Question,
                               MessageBoxDefaultButton.Button2,
                               CType(0, MessageBoxOptions)) = System.Windows.Forms.DialogResult.Yes Then

                ' Only the first selected row is removed, even if several are selected.
                dgvReferences.Rows.Remove(dgvReferences.SelectedRows(0))
            End If
        Else
            MessageBox.Show(SharedResources.SharedResourceManager.GetString("MSG_SELECT_REFERENCE_BEFORE_DELETE"),
                            My.Application.Info.ProductName)
        End If
    End Sub

    ''' <summary>
    ''' The editor gets the current names, so it can check a new name against them.
    ''' </summary>
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        'Open the reference editor
        Dim edt As New ReferenceEditor(_funcs, GetExistingReferenceNamesList)

        If edt.ShowDialog = DialogResult.OK Then
            ' A new reference starts with an empty profiles element. Its dimension names are
            ' computed here, just as LoadReferenceListing computes them.
            dgvReferences.Rows.Insert(dgvReferences.Rows.Count,
                                          edt.ReferenceName,
                                          edt.CatalogProcessID,
                                          edt.ProcessName,
                                          edt.EnvironmentKey,
                                          edt.EnvironmentName,
                                          edt.Dimensions,
                                          _funcs.GetDimensionNames(edt.Dimensions, edt.CatalogProcessID, edt.EnvironmentKey),
                                          "<profiles></profiles>"
                                          )
        End If

    End Sub

    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        If dgvReferences.SelectedRows.Count > 0 Then
            ' Only the first selected row is edited.
            EditReference(dgvReferences.SelectedRows.Item(0))
        Else
            MessageBox.Show(SharedResources.SharedResourceManager.GetString("MSG_SELECT_REFERENCE_BEFORE_EDIT"),
                            My.Application.Info.ProductName)
        End If

    End Sub

    Private Sub dgvReferences_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvReferences.CellDoubleClick
        ' Row index -1 is the column header, so double-clicks there are ignored.
        If e.RowIndex > -1 Then
            EditReference(dgvReferences.Rows.Item(e.RowIndex))
        End If
    End Sub

    ''' <summary>
    ''' Opens the editor on the row's IDs, name and profiles XML, and on OK rewrites cells 1 to 7 in
    ''' place. Cell 0, the name, is left as it was.
    ''' </summary>
    Private Sub EditReference(row As DataGridViewRow)

        'Get the reference elements
        Me.Cursor = Cursors.WaitCursor
        ' The name list includes this row's own name, because GetExistingReferenceNamesList reads
        ' every row.
        Dim edt As New ReferenceEditor(_funcs,
                                       row.Cells(1).Value.ToString,
                                       row.Cells(3).Value.ToString,
                                       row.Cells(5).Value.ToString,
                                       row.Cells(0).Value.ToString,
                                       GetExistingReferenceNamesList,
                                       row.Cells(7).Value.ToString)

        If edt.ShowDialog = DialogResult.OK Then
            row.Cells(1).Value = edt.CatalogProcessID
            row.Cells(2).Value = edt.ProcessName
            row.Cells(3).Value = edt.EnvironmentKey
            row.Cells(4).Value = edt.EnvironmentName
            row.Cells(5).Value = edt.Dimensions
            ' The dimension names are recomputed because the catalog, environment or dims may all
            ' have changed.
            row.Cells(6).Value = _funcs.GetDimensionNames(edt.Dimensions, edt.CatalogProcessID, edt.EnvironmentKey)
            row.Cells(7).Value = edt.DrilldownProfiles
        End If
        ' The wait cursor is reset whether the editor returned OK or not.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Collects column 0 of every row, in grid order, as a snapshot taken when called.
    ''' </summary>
    Private Function GetExistingReferenceNamesList() As List(Of String)
        Dim nameList As New List(Of String)
        For Each row As DataGridViewRow In dgvReferences.Rows
            nameList.Add(row.Cells(0).Value.ToString)
        Next
        Return nameList
    End Function

    Private Sub dgvReferences_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvReferences.CellContentClick

    End Sub

    Private Sub btnProcessParam_Click(sender As Object, e As EventArgs) Handles btnProcessParam.Click
        If dgvReferences.SelectedRows.Count > 0 Then
            ' Uses the catalog ID in column 1 and the environment key in column 3 of the first
            ' selected row. Nothing happens when no row is selected.
            _funcs.SetProcessParameters(dgvReferences.SelectedRows.Item(0).Cells(1).Value.ToString, dgvReferences.SelectedRows.Item(0).Cells(3).Value.ToString)
            ' ReferencesXML still holds the incoming or last built XML, not grid edits that OK has
            ' not yet saved.
            _funcs.DrataliaCacheReset(ReferencesXML)
        End If
    End Sub

    Private Sub btnStoredProc_Click(sender As Object, e As EventArgs) Handles btnStoredProc.Click
        If dgvReferences.SelectedRows.Count > 0 Then
            ' Same selection rule and cache reset as the process-parameter button, but it calls
            ' SetStoredProcedure.
            _funcs.SetStoredProcedure(dgvReferences.SelectedRows.Item(0).Cells(1).Value.ToString, dgvReferences.SelectedRows.Item(0).Cells(3).Value.ToString)
            _funcs.DrataliaCacheReset(ReferencesXML)
        End If
    End Sub
End Class
