' Shows a dialog that lists a process's parameters by name with editable values and writes the
' edited values back into the process's parameter objects. On load it translates the captions,
' then fills the grid with one row per parameter in list order. CellValidating marks empty values
' with error text and re-evaluates the OK button. OK copies each grid row back to its parameter by
' index. The dialog result tells the caller whether the user confirmed (OK), skipped (Ignore) or
' cancelled (Cancel), and only OK changes the parameters.
Imports Cyrino.Info
Imports Dratalia.SharedResources

Public Class ParametersPage
    Private _process As ProcessInfo
    Private _envId As String

    Public Sub New(process As ProcessInfo, envId As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _process = process
        _envId = envId

    End Sub

    Private Sub ParametersPage_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TranslateForm()
        LoadParametersPage()
    End Sub

    Private Sub TranslateForm()

        ' The window title is the translated caption followed by the process ID.
        Me.Text = SharedResourceManager.GetString("STR_PROCESS_PARAMETERS") & " " & _process.ProcessID
        nameColumn.HeaderText = SharedResourceManager.GetString("STR_FIELD_NAME")
        valueColumn.HeaderText = SharedResourceManager.GetString("STR_VALUE")
        okButton.Text = SharedResourceManager.GetString("STR_OK")
        skipButton.Text = SharedResourceManager.GetString("STR_SKIP")
        cancelButton.Text = SharedResourceManager.GetString("STR_CANCEL")

    End Sub

    Private Sub LoadParametersPage()

        parametersGrid.RowTemplate.Height = 22

        ' When the process has no parameters page, the grid stays empty and the OK button keeps
        ' its designer state.
        If _process.ProcessParametersPage IsNot Nothing Then

            For Each parameter In _process.ProcessParametersPage.Parameters
                Dim row As New DataGridViewRow
                row.CreateCells(parametersGrid)
                row.SetValues(parameter.Name, parameter.DefaultValue)
                row.ReadOnly = False
                ' The name cell is locked, so users can edit only the value in the second column.
                row.Cells(0).ReadOnly = True
                row.Cells(1).ReadOnly = False

                ' Inserting at Rows.Count appends the row, so grid row i matches Parameters(i),
                ' which okButton_Click relies on.
                parametersGrid.Rows.Insert(parametersGrid.Rows.Count, row)
            Next

            okButton.Enabled = IsGridValid()
        End If

    End Sub

    ''' <summary>
    ''' Returns False if any cell carries error text, and True for an empty grid.
    ''' </summary>
    Private Function IsGridValid() As Boolean

        Dim res As Boolean = True

        For Each row As DataGridViewRow In parametersGrid.Rows
            For Each cell As DataGridViewCell In row.Cells
                If Not String.IsNullOrEmpty(cell.ErrorText) Then
                    res = False
                    Exit For
                End If

                If Not res Then
                    Exit For
                End If
            Next
        Next

        Return res
    End Function

    Private Sub parametersGrid_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles parametersGrid.CellValidating

        Dim columnName As String = parametersGrid.Columns(e.ColumnIndex).Name

        If columnName = "valueColumn" Then
            ' Checks the text being committed, so clearing a value cell sets the error and
            ' disables OK until a value is entered again.
            If String.IsNullOrEmpty(e.FormattedValue.ToString) Then
                parametersGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = SharedResourceManager.GetString("MSG_EMPTY_VALUES")
            Else
                parametersGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = String.Empty
            End If
        End If

        okButton.Enabled = IsGridValid()
    End Sub

    Private Sub okButton_Click(sender As Object, e As EventArgs) Handles okButton.Click

        ' Rechecks validity even though the button is normally disabled when the grid is invalid.
        If Not IsGridValid() Then Exit Sub

        If _process.ProcessParametersPage IsNot Nothing Then
            For i As Integer = 0 To _process.ProcessParametersPage.Parameters.Count - 1
                ' The copy by index assumes the grid holds one row per parameter in the same
                ' order.
                _process.ProcessParametersPage.Parameters(i).DefaultValue = CStr(parametersGrid.Rows(i).Cells(1).Value)
            Next
        End If

        ' Setting DialogResult closes the modal form and returns OK to the caller.
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cancelButton_Click(sender As Object, e As EventArgs) Handles cancelButton.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub skipButton_Click(sender As Object, e As EventArgs) Handles skipButton.Click
        ' Ignore lets the caller tell a skip apart from a cancel, and the parameters stay
        ' unchanged.
        DialogResult = System.Windows.Forms.DialogResult.Ignore
    End Sub
End Class
