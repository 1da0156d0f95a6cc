''' <summary>
''' Lets the user pick one call of a named function out of a formula that contains several. The
''' constructor splits the formula into the text of each call, and the Load handler fills the grid
''' with them in order. OK or a double click records the chosen row's index and text, so the index
''' matches the call's position in the formula. A call is found as the function name followed by an
''' opening parenthesis and ends at the matching closing parenthesis, ignoring parentheses inside
''' double-quoted text.
''' </summary>
Friend Class SelectFromComplexFormula
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' With no row selected, the message is shown and the dialog stays open; because Load
        ' clears the selection, the user must pick a row explicitly.
        If dgvFormulas.SelectedRows.Count = 0 Then
            Basics.Resources.MessageBox.Show("MSG_NO_EQUATION_SELECTED", My.Application.Info.ProductName)
            Return
        End If

        _selectedFormulaIndex = dgvFormulas.SelectedRows(0).Index
        _selectedFormula = dgvFormulas.SelectedRows(0).Cells(0).Value.ToString
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Set by the constructor and used by every search, where each call is looked for as this name
    ''' followed by "(".
    ''' </summary>
    Private _functionName As String
    Private _selectedFormulaIndex As Integer
    Private _selectedFormula As String
    ''' <summary>
    ''' Filled in the constructor and copied into the grid at Load.
    ''' </summary>
    Private _formulas As List(Of String)

    Public ReadOnly Property SelectedFormulaIndex() As Integer
        Get
            Return Me._selectedFormulaIndex
        End Get
    End Property

    Public ReadOnly Property SelectedFormula() As String
        Get
            Return Me._selectedFormula
        End Get
    End Property

    Private Sub SelectFromComplexFormula_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        TranslateForm()
        For Each formulaText As String In _formulas
            dgvFormulas.Rows.Insert(dgvFormulas.Rows.Count, formulaText)
        Next
        ' Clears the grid's default selection, so OK shows the message until the user picks a row.
        dgvFormulas.ClearSelection()
    End Sub

    Private Sub TranslateForm()
        Me.Text = Dratalia.SharedResources.SharedResourceManager.GetString("STR_SELECT_DRATALIA_FORMULA_TO_EDIT")
        Me.Formula.HeaderText = Dratalia.SharedResources.SharedResourceManager.GetString("STR_FORMULA")
        Me.btnOK.Text = Dratalia.SharedResources.SharedResourceManager.GetString("STR_OK")
        Me.btnCancel.Text = Dratalia.SharedResources.SharedResourceManager.GetString("STR_CANCEL")
    End Sub

    Public Sub New(ByVal functionName As String, ByVal complexFormula As String)
        InitializeComponent()
        _functionName = functionName
        SplitComplexFormula(complexFormula)
    End Sub

    ''' <summary>
    ''' Adds one entry per occurrence; an occurrence whose call is never closed yields an empty
    ''' string, so list indexes still line up with occurrences.
    ''' </summary>
    Private Sub SplitComplexFormula(ByVal complexFormula As String)
        Me._formulas = New List(Of String)

        For i As Integer = 0 To Me.CyrinoFormulaCount(complexFormula) - 1
            Me._formulas.Add(Me.ExtractCyrinoFormula(complexFormula, i))
        Next
    End Sub

    ''' <summary>
    ''' Counts occurrences recursively, each search resuming just past the previous match's "(". For
    ''' "=F(1)+F(2)" with name F, matches are at 1 and 6 and then none, giving 2. A nested "F(F(1))"
    ''' also counts 2, and the inner call becomes a separate entry.
    ''' </summary>
    Private Function CyrinoFormulaCount(ByVal complexFormula As String, Optional ByVal startPos As Integer = 0) As Integer
        Dim position As Integer = complexFormula.IndexOf(_functionName & "(", startPos)
        If position = -1 Then
            Return 0
        End If
        Return CyrinoFormulaCount(complexFormula, position + (_functionName & "(").Length) + 1
    End Function

    Private Function ExtractCyrinoFormula(ByVal complexFormula As String, ByVal subFormulaIndex As Integer) As String
        If complexFormula.Length <= 0 Then
            Return String.Empty
        End If

        Dim subFormulaStartPos As Integer = CyrinoFormulaStartPos(complexFormula, subFormulaIndex)
        If subFormulaStartPos < 0 Then
            Return String.Empty
        End If
        Dim subFormulaLength As Integer = CyrinoFormulaLength(complexFormula, subFormulaStartPos)
        If subFormulaLength <= 0 Then
            Return String.Empty
        End If

        Return complexFormula.Substring(subFormulaStartPos, subFormulaLength)
    End Function

    ''' <summary>
    ''' Returns the position of occurrence number subFormulaIndex + 1, or -1 when there are fewer.
    ''' For "=F(1)+F(2)" and index 1, the first match is at 1 and the search resumes at 3. The
    ''' second match is at 6, so the loop ends and returns 6.
    ''' </summary>
    Private Function CyrinoFormulaStartPos(ByVal complexFormula As String, ByVal subFormulaIndex As Integer) As Integer
        Dim nFormula As Integer = 0
        Dim position As Integer
        Dim searchStartPos As Integer = 0

        Do
            position = complexFormula.IndexOf(_functionName & "(", searchStartPos)
            ' IndexOf returns -1 when nothing is found, which is below any search start.
            If position < searchStartPos Then
                Return -1
            End If

            nFormula += 1
            searchStartPos = position + (_functionName & "(").Length
        Loop While nFormula - 1 <> subFormulaIndex

        Return position

    End Function

    ''' <summary>
    ''' Scans from the start position, toggling a string flag on each double quote and counting
    ''' parentheses only outside strings. It stops when the depth first returns to zero after an
    ''' opening parenthesis. From 6 in "=F(1)+F(2)", "(" at 7 gives depth 1 and ")" at 9 gives 0, so
    ''' the length is 9 - 6 + 1 = 4, which is "F(2)".
    ''' </summary>
    Private Function CyrinoFormulaLength(ByVal complexFormula As String, ByVal subFormulaStartPos As Integer) As Integer
        Dim i As Integer
        Dim nameValueLength As Integer
        Dim insideString As Boolean
        Dim insideFunctionCount As Integer

        Dim currentChar As String
        Dim insideFunction As Boolean
        For i = subFormulaStartPos To complexFormula.Length - 1
            currentChar = complexFormula.Substring(i, 1)

            If currentChar = Chr(34) Then  'change the status of insideString as terminated by matching double quotation mark
                insideString = Not insideString
            ElseIf currentChar = "(" And Not insideString Then  'a function clause is started
                insideFunction = True
                insideFunctionCount += 1
            ElseIf currentChar = ")" And Not insideString Then  'a function clause is closed
                insideFunctionCount -= 1
            End If

            If insideFunction And insideFunctionCount = 0 Then
                nameValueLength = i
                Exit For
            End If
        Next

        ' If the call is never closed, nameValueLength stays 0 and the length is 0, which
        ' ExtractCyrinoFormula turns into an empty string.
        If nameValueLength > subFormulaStartPos Then
            Return nameValueLength - subFormulaStartPos + 1
        Else
            Return 0
        End If
    End Function

    Private Sub dgvFormulas_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvFormulas.CellDoubleClick
        ' A row index of -1 is the column header, which holds no formula.
        If e.RowIndex <= -1 Then
            Return
        End If
        _selectedFormulaIndex = e.RowIndex
        _selectedFormula = dgvFormulas.Rows(e.RowIndex).Cells(0).Value.ToString
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
