' Shows the parameters of a process's stored procedure in a grid, lets the user edit a "from"
' value and, for FromTo parameters, a "to" value, and writes them back as defaults on OK. The
' constructor stores the process, environment id and prompt callback, and Load sets the localized
' captions before building one row per parameter. Validation works through cell ErrorText: row
' building, cell editing and prompt clicks set or clear it, and IsGridValid scans every cell so OK
' is enabled only while no error text remains. The grid rows must stay in the same order as
' Parameters, because OK, validation and prompt clicks look up parameters by row index.
Imports Cyrino.Info

Public Class StoredProcedure
    Private _process As ProcessInfo
    Private _envId As String
    Private _promptQuery As OpenPrompt

    ''' <summary>
    ''' The callback gets the prompt id, the process, the environment id and the value cell beside
    ''' the clicked button, passed ByRef; after it returns, the OK button state is recomputed.
    ''' </summary>
    Public Delegate Sub OpenPrompt(ByVal promptID As String, ByVal process As Cyrino.Info.ProcessInfo, ByVal envId As String, ByRef targetCell As DataGridViewCell)

    Public Sub New(ByVal process As ProcessInfo, ByVal envId As String, ByVal promptCallback As OpenPrompt)
        InitializeComponent()
        Me._process = process
        Me._envId = envId
        Me._promptQuery = promptCallback
    End Sub

    Private Sub StoredProcedure_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Translate the form
        Me.TranslateForm()

        ' Load and bind the datagridview
        Me.LoadStoredProcedure()
    End Sub

    Private Sub TranslateForm()
        ' The localized pattern is filled with ProcessID through String.Format.
        Me.Text = String.Format(Dratalia.SharedResources.SharedResourceManager.GetString("STR_STORED_PROCEDURE_FOR_PROCESS"), Me._process.ProcessID)
        Me.nameColumn.HeaderText = Dratalia.SharedResources.SharedResourceManager.GetString("STR_FIELD_NAME")
        Me.firstValueColumn.HeaderText = Dratalia.SharedResources.SharedResourceManager.GetString("STR_VALUE") + " (" + Dratalia.SharedResources.SharedResourceManager.GetString("STR_FROM") + ")"
        Me.secondValueColumn.HeaderText = Dratalia.SharedResources.SharedResourceManager.GetString("STR_VALUE") + " (" + Dratalia.SharedResources.SharedResourceManager.GetString("STR_TO") + ")"
        ' The prompt columns hold only "?" buttons, so they get no header text.
        Me.firstPromptColumn.HeaderText = String.Empty
        Me.secondPromptColumn.HeaderText = String.Empty
        Me.okButton.Text = Dratalia.SharedResources.SharedResourceManager.GetString("STR_OK")
        Me.skipButton.Text = Dratalia.SharedResources.SharedResourceManager.GetString("STR_SKIP")
        Me.cancelButton.Text = Dratalia.SharedResources.SharedResourceManager.GetString("STR_CANCEL")
    End Sub

    ''' <summary>
    ''' Cells are built in the order name, from value, from prompt, to value, to prompt. If
    ''' ProcessStoredProcedure is Nothing, no rows are added and OK keeps its designer state.
    ''' </summary>
    Private Sub LoadStoredProcedure()
        ' Set the row template hight
        Me.parametersGrid.RowTemplate.Height = 22

        ' Add the stored procedure parameters to the grid
        If Not Me._process.ProcessStoredProcedure Is Nothing Then
            Dim procRow As DataGridViewRow
            For Each spParam As Cyrino.Info.StoredProcedureInfo.StoredProcedureParameterInfo In Me._process.ProcessStoredProcedure.Parameters
                procRow = New DataGridViewRow
                ' CreateCells gives the row one cell per grid column, using each column's cell
                ' type, so cells 2 and 4 start as buttons.
                procRow.CreateCells(Me.parametersGrid)
                procRow.SetValues(spParam.FieldDescription, spParam.DefaultValue, "?", spParam.SecondDefaultValue, "?")
                procRow.ReadOnly = False
                procRow.Cells(0).ReadOnly = True  ' Name cell
                procRow.Cells(1).ReadOnly = False ' Value cell
                ' Add validation error if the value is empty
                If String.IsNullOrEmpty(spParam.DefaultValue) Then
                    ' An empty default starts the row with an error, so OK is disabled until a
                    ' value is entered.
                    procRow.Cells(1).ErrorText = Dratalia.SharedResources.SharedResourceManager.GetString("MSG_EMPTY_VALUES")
                End If
                ' Disable second value cell for non multiple operators
                If spParam.MultiplicityOperator = StoredProcedureInfo.StoredProcedureOperator.FromTo Then
                    procRow.Cells(3).ReadOnly = False ' Second value cell
                    ' Add validation error if the value is empty
                    If String.IsNullOrEmpty(spParam.SecondDefaultValue) Then
                        procRow.Cells(3).ErrorText = Dratalia.SharedResources.SharedResourceManager.GetString("MSG_EMPTY_VALUES")
                    End If
                Else
                    ' For a non-FromTo parameter the "to" value is cleared, grayed and locked, and
                    ' its button is swapped for a read-only text cell. On OK this row therefore
                    ' writes String.Empty to SecondDefaultValue.
                    procRow.Cells(3).ReadOnly = True
                    procRow.Cells(3).Style.BackColor = Color.Gray
                    procRow.Cells(3).Value = String.Empty
                    procRow.Cells(4) = New DataGridViewTextBoxCell
                    procRow.Cells(4).ReadOnly = True
                    procRow.Cells(4).Style.BackColor = Color.Gray
                End If
                ' Replace the prompt buttons if no prompts are defined
                If String.IsNullOrEmpty(spParam.PromptId) Then
                    ' Without a PromptId both button cells become gray text cells. For example, a
                    ' FromTo parameter with no prompt keeps editable from and to values but has no
                    ' buttons.
                    procRow.Cells(2) = New DataGridViewTextBoxCell
                    procRow.Cells(2).ReadOnly = True
                    procRow.Cells(2).Style.BackColor = Color.Gray
                    procRow.Cells(4) = New DataGridViewTextBoxCell
                    procRow.Cells(4).ReadOnly = True
                    procRow.Cells(4).Style.BackColor = Color.Gray
                End If
                ' Add the stored procedure row
                Me.parametersGrid.Rows.Insert(Me.parametersGrid.Rows.Count, procRow)
            Next
            ' Rows were appended at Rows.Count, so row i matches Parameters(i), and OK reflects
            ' any empty defaults found above.
            Me.okButton.Enabled = Me.IsGridValid()
        End If
    End Sub

    Private Sub okButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles okButton.Click
        ' Set the default parameters values
        If Me.IsGridValid() Then
            For i As Integer = 0 To Me._process.ProcessStoredProcedure.Parameters.Count - 1
                ' Values are copied by index, assuming one grid row per parameter. If the grid is
                ' invalid, nothing is written and the dialog stays open.
                Me._process.ProcessStoredProcedure.Parameters(i).DefaultValue = CStr(Me.parametersGrid.Rows(i).Cells(1).Value)
                Me._process.ProcessStoredProcedure.Parameters(i).SecondDefaultValue = CStr(Me.parametersGrid.Rows(i).Cells(3).Value)
            Next
            ' Setting DialogResult on a modal form closes it and returns OK to the caller.
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub parametersGrid_CellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs) Handles parametersGrid.CellValidating
        ' Validate the first value cell
        Select Case Me.parametersGrid.Columns(e.ColumnIndex).Name

            ' Only ErrorText is set and e.Cancel is never touched, so the user can leave an empty
            ' cell; the error instead blocks OK.
            Case "firstValueColumn" ' first value cell 
                If String.IsNullOrEmpty(e.FormattedValue.ToString()) Then
                    Me.parametersGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = Dratalia.SharedResources.SharedResourceManager.GetString("MSG_EMPTY_VALUES")
                Else
                    Me.parametersGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = String.Empty
                End If

            Case "secondValueColumn" 'second value cell for mulpiplicity operators only  
                ' Only FromTo rows are checked here, because the "to" cell of other rows is locked
                ' and blank on purpose.
                If Me._process.ProcessStoredProcedure.Parameters.Item(e.RowIndex).MultiplicityOperator = StoredProcedureInfo.StoredProcedureOperator.FromTo Then
                    If String.IsNullOrEmpty(e.FormattedValue.ToString()) Then
                        Me.parametersGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = Dratalia.SharedResources.SharedResourceManager.GetString("MSG_EMPTY_VALUES")
                    Else
                        Me.parametersGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = String.Empty
                    End If
                End If
        End Select

        ' Enable disable the ok button
        Me.okButton.Enabled = Me.IsGridValid()
    End Sub

    Private Sub cancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancelButton.Click
        ' Cancel and Skip both close without changing the parameters; they differ only in the
        ' result returned.
        Me.DialogResult = DialogResult.Cancel
        ' Now exits
    End Sub

    Private Sub skipButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles skipButton.Click
        ' Ignore lets the caller tell a skip apart from a cancel.
        Me.DialogResult = DialogResult.Ignore
    End Sub

    ' Reports if everything in the form is valid 
    Private Function IsGridValid() As Boolean
        ' The flag starts True, so an empty grid counts as valid.
        Dim valid As Boolean = True
        ' Loop through all cells in the grid
        For Each row As DataGridViewRow In Me.parametersGrid.Rows
            For Each cell As DataGridViewCell In row.Cells
                If Not String.IsNullOrEmpty(cell.ErrorText) Then
                    valid = False
                    Exit For
                End If
                If Not valid Then Exit For
            Next
        Next
        Return valid
    End Function

    Private Sub parametersGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles parametersGrid.CellContentClick
        ' Header clicks have RowIndex -1 and are filtered out below, since they would index a
        ' missing row.
        Dim grid As DataGridView = CType(sender, DataGridView)
        Dim promptCell As DataGridViewCell = Nothing
        Dim promptID As String = String.Empty

        ' Open prompt if its cell button is clicked
        If TypeOf (grid.Columns(e.ColumnIndex)) Is DataGridViewButtonColumn _
        AndAlso e.RowIndex >= 0 Then
            ' Each button column sits just right of its value column, so clicking column 2 targets
            ' cell 1 and column 4 targets cell 3; both buttons of a row use the same PromptId.
            promptCell = Me.parametersGrid.Rows(e.RowIndex).Cells(e.ColumnIndex - 1)
            promptID = Me._process.ProcessStoredProcedure.Parameters(e.RowIndex).PromptId
            ' The grid cell itself is handed over, and the OK button is then re-evaluated from the
            ' cells' current ErrorText.
            Me._promptQuery(promptID, Me._process, Me._envId, promptCell)

            ' Enable disable the ok button
            Me.okButton.Enabled = Me.IsGridValid()
        End If
    End Sub

End Class
