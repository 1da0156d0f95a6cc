<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InsertShift
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.rdoShiftCellsRight = New System.Windows.Forms.RadioButton()
        Me.rdoShiftCellsDown = New System.Windows.Forms.RadioButton()
        Me.rdoEntireRow = New System.Windows.Forms.RadioButton()
        Me.rdoEntireColumn = New System.Windows.Forms.RadioButton()
        Me.rdoReplaceCellsRight = New System.Windows.Forms.RadioButton()
        Me.rdoReplaceCellsDown = New System.Windows.Forms.RadioButton()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'rdoShiftCellsRight
        '
        Me.rdoShiftCellsRight.AutoSize = True
        Me.rdoShiftCellsRight.Location = New System.Drawing.Point(12, 12)
        Me.rdoShiftCellsRight.Name = "rdoShiftCellsRight"
        Me.rdoShiftCellsRight.Size = New System.Drawing.Size(123, 17)
        Me.rdoShiftCellsRight.TabIndex = 0
        Me.rdoShiftCellsRight.TabStop = True
        Me.rdoShiftCellsRight.Text = "Shift cells to the right"
        Me.rdoShiftCellsRight.UseVisualStyleBackColor = True
        '
        'rdoShiftCellsDown
        '
        Me.rdoShiftCellsDown.AutoSize = True
        Me.rdoShiftCellsDown.Checked = True
        Me.rdoShiftCellsDown.Location = New System.Drawing.Point(12, 35)
        Me.rdoShiftCellsDown.Name = "rdoShiftCellsDown"
        Me.rdoShiftCellsDown.Size = New System.Drawing.Size(99, 17)
        Me.rdoShiftCellsDown.TabIndex = 1
        Me.rdoShiftCellsDown.TabStop = True
        Me.rdoShiftCellsDown.Text = "Shift cells down"
        Me.rdoShiftCellsDown.UseVisualStyleBackColor = True
        '
        'rdoEntireRow
        '
        Me.rdoEntireRow.AutoSize = True
        Me.rdoEntireRow.Location = New System.Drawing.Point(12, 73)
        Me.rdoEntireRow.Name = "rdoEntireRow"
        Me.rdoEntireRow.Size = New System.Drawing.Size(72, 17)
        Me.rdoEntireRow.TabIndex = 2
        Me.rdoEntireRow.TabStop = True
        Me.rdoEntireRow.Text = "Entire row"
        Me.rdoEntireRow.UseVisualStyleBackColor = True
        '
        'rdoEntireColumn
        '
        Me.rdoEntireColumn.AutoSize = True
        Me.rdoEntireColumn.Location = New System.Drawing.Point(12, 96)
        Me.rdoEntireColumn.Name = "rdoEntireColumn"
        Me.rdoEntireColumn.Size = New System.Drawing.Size(89, 17)
        Me.rdoEntireColumn.TabIndex = 3
        Me.rdoEntireColumn.TabStop = True
        Me.rdoEntireColumn.Text = "Entire column"
        Me.rdoEntireColumn.UseVisualStyleBackColor = True
        '
        'rdoReplaceCellsRight
        '
        Me.rdoReplaceCellsRight.AutoSize = True
        Me.rdoReplaceCellsRight.Location = New System.Drawing.Point(12, 134)
        Me.rdoReplaceCellsRight.Name = "rdoReplaceCellsRight"
        Me.rdoReplaceCellsRight.Size = New System.Drawing.Size(142, 17)
        Me.rdoReplaceCellsRight.TabIndex = 4
        Me.rdoReplaceCellsRight.TabStop = True
        Me.rdoReplaceCellsRight.Text = "Replace cells to the right"
        Me.rdoReplaceCellsRight.UseVisualStyleBackColor = True
        '
        'rdoReplaceCellsDown
        '
        Me.rdoReplaceCellsDown.AutoSize = True
        Me.rdoReplaceCellsDown.Location = New System.Drawing.Point(12, 157)
        Me.rdoReplaceCellsDown.Name = "rdoReplaceCellsDown"
        Me.rdoReplaceCellsDown.Size = New System.Drawing.Size(120, 17)
        Me.rdoReplaceCellsDown.TabIndex = 5
        Me.rdoReplaceCellsDown.TabStop = True
        Me.rdoReplaceCellsDown.Text = "Replace cells below"
        Me.rdoReplaceCellsDown.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(119, 193)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(38, 193)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'InsertShift
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(206, 228)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.rdoReplaceCellsDown)
        Me.Controls.Add(Me.rdoReplaceCellsRight)
        Me.Controls.Add(Me.rdoEntireColumn)
        Me.Controls.Add(Me.rdoEntireRow)
        Me.Controls.Add(Me.rdoShiftCellsDown)
        Me.Controls.Add(Me.rdoShiftCellsRight)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InsertShift"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "InsertShift"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents rdoShiftCellsRight As RadioButton
    Friend WithEvents rdoShiftCellsDown As RadioButton
    Friend WithEvents rdoEntireRow As RadioButton
    Friend WithEvents rdoEntireColumn As RadioButton
    Friend WithEvents rdoReplaceCellsRight As RadioButton
    Friend WithEvents rdoReplaceCellsDown As RadioButton
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
End Class
