''' <summary>
''' Dialog in which the user picks how an insert displaces existing cells, and which reports that
''' choice as an integer code through InsertShiftOption. OK and Cancel only set DialogResult, so a
''' caller showing it with ShowDialog gets the result and then reads InsertShiftOption. On Load
''' every caption is replaced with a localized string from the shared resource manager.
''' </summary>
Public Class InsertShift
    ''' <summary>
    ''' Codes follow the radio order: 0 shift right, 1 shift down, 2 entire row, 3 entire column, 4
    ''' replace right, 5 replace down.
    ''' </summary>
    Public ReadOnly Property InsertShiftOption As Integer
        Get
            If rdoShiftCellsRight.Checked Then
                Return 0
            ElseIf rdoShiftCellsDown.Checked Then
                Return 1
            ElseIf rdoEntireRow.Checked Then
                Return 2
            ElseIf rdoEntireColumn.Checked Then
                Return 3
            ElseIf rdoReplaceCellsRight.Checked Then
                Return 4
            ElseIf rdoReplaceCellsDown.Checked Then
                Return 5
            End If
            ' With no radio checked the result is 0, indistinguishable from shift right.
            Return 0
        End Get
    End Property

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Assigning DialogResult on a modally shown form closes it and returns this value from
        ' ShowDialog.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub InsertShift_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Runs before first display, so designer captions never appear.
        TranslateForm()
    End Sub

    Private Sub TranslateForm()
        Me.Text = Dratalia.SharedResources.SharedResourceManager.GetString("STR_INSERT_METHOD")
        rdoShiftCellsRight.Text = Dratalia.SharedResources.SharedResourceManager.GetString("STR_SHIFT_CELLS_TO_THE_RIGHT")
        rdoShiftCellsDown.Text = Dratalia.SharedResources.SharedResourceManager.GetString("STR_SHIFT_CELLS_DOWN")
        rdoEntireRow.Text = Dratalia.SharedResources.SharedResourceManager.GetString("STR_ENTIRE_ROW")
        rdoEntireColumn.Text = Dratalia.SharedResources.SharedResourceManager.GetString("STR_ENTIRE_COLUMN")
        rdoReplaceCellsRight.Text = Dratalia.SharedResources.SharedResourceManager.GetString("STR_REPLACE_CELLS_TO_THE_RIGHT")
        rdoReplaceCellsDown.Text = Dratalia.SharedResources.SharedResourceManager.GetString("STR_REPLACE_CELLS_BELOW")
        btnOK.Text = Dratalia.SharedResources.SharedResourceManager.GetString("STR_OK")
        btnCancel.Text = Dratalia.SharedResources.SharedResourceManager.GetString("STR_CANCEL")
    End Sub
End Class
