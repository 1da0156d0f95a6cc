<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ListAdvancedSettings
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
        Me.rdoHorizontalList = New System.Windows.Forms.RadioButton()
        Me.rdoVerticalList = New System.Windows.Forms.RadioButton()
        Me.rdoReplace = New System.Windows.Forms.RadioButton()
        Me.rdoShift = New System.Windows.Forms.RadioButton()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.grpListType = New System.Windows.Forms.GroupBox()
        Me.grpInsertMethod = New System.Windows.Forms.GroupBox()
        Me.rdoSingleCell = New System.Windows.Forms.RadioButton()
        Me.chkDistinct = New System.Windows.Forms.CheckBox()
        Me.grpOrdering = New System.Windows.Forms.GroupBox()
        Me.rdoNoOrder = New System.Windows.Forms.RadioButton()
        Me.rdoAscending = New System.Windows.Forms.RadioButton()
        Me.rdoDescending = New System.Windows.Forms.RadioButton()
        Me.grpListType.SuspendLayout()
        Me.grpInsertMethod.SuspendLayout()
        Me.grpOrdering.SuspendLayout()
        Me.SuspendLayout()
        '
        'rdoHorizontalList
        '
        Me.rdoHorizontalList.AutoSize = True
        Me.rdoHorizontalList.Checked = True
        Me.rdoHorizontalList.Location = New System.Drawing.Point(10, 19)
        Me.rdoHorizontalList.Name = "rdoHorizontalList"
        Me.rdoHorizontalList.Size = New System.Drawing.Size(72, 17)
        Me.rdoHorizontalList.TabIndex = 0
        Me.rdoHorizontalList.TabStop = True
        Me.rdoHorizontalList.Text = "Horizontal"
        Me.rdoHorizontalList.UseVisualStyleBackColor = True
        '
        'rdoVerticalList
        '
        Me.rdoVerticalList.AutoSize = True
        Me.rdoVerticalList.Location = New System.Drawing.Point(10, 42)
        Me.rdoVerticalList.Name = "rdoVerticalList"
        Me.rdoVerticalList.Size = New System.Drawing.Size(60, 17)
        Me.rdoVerticalList.TabIndex = 1
        Me.rdoVerticalList.Text = "Vertical"
        Me.rdoVerticalList.UseVisualStyleBackColor = True
        '
        'rdoReplace
        '
        Me.rdoReplace.AutoSize = True
        Me.rdoReplace.Location = New System.Drawing.Point(10, 42)
        Me.rdoReplace.Name = "rdoReplace"
        Me.rdoReplace.Size = New System.Drawing.Size(127, 17)
        Me.rdoReplace.TabIndex = 1
        Me.rdoReplace.Text = "Replace existing cells"
        Me.rdoReplace.UseVisualStyleBackColor = True
        '
        'rdoShift
        '
        Me.rdoShift.AutoSize = True
        Me.rdoShift.Location = New System.Drawing.Point(10, 65)
        Me.rdoShift.Name = "rdoShift"
        Me.rdoShift.Size = New System.Drawing.Size(108, 17)
        Me.rdoShift.TabIndex = 2
        Me.rdoShift.Text = "Shift existing cells"
        Me.rdoShift.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(264, 308)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(183, 308)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'grpListType
        '
        Me.grpListType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpListType.Controls.Add(Me.rdoHorizontalList)
        Me.grpListType.Controls.Add(Me.rdoVerticalList)
        Me.grpListType.Enabled = False
        Me.grpListType.Location = New System.Drawing.Point(12, 110)
        Me.grpListType.Name = "grpListType"
        Me.grpListType.Size = New System.Drawing.Size(327, 70)
        Me.grpListType.TabIndex = 1
        Me.grpListType.TabStop = False
        Me.grpListType.Text = "List Orientation"
        '
        'grpInsertMethod
        '
        Me.grpInsertMethod.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpInsertMethod.Controls.Add(Me.rdoSingleCell)
        Me.grpInsertMethod.Controls.Add(Me.rdoReplace)
        Me.grpInsertMethod.Controls.Add(Me.rdoShift)
        Me.grpInsertMethod.Location = New System.Drawing.Point(12, 12)
        Me.grpInsertMethod.Name = "grpInsertMethod"
        Me.grpInsertMethod.Size = New System.Drawing.Size(327, 92)
        Me.grpInsertMethod.TabIndex = 0
        Me.grpInsertMethod.TabStop = False
        Me.grpInsertMethod.Text = "List Insertion Method"
        '
        'rdoSingleCell
        '
        Me.rdoSingleCell.AutoSize = True
        Me.rdoSingleCell.Checked = True
        Me.rdoSingleCell.Location = New System.Drawing.Point(10, 19)
        Me.rdoSingleCell.Name = "rdoSingleCell"
        Me.rdoSingleCell.Size = New System.Drawing.Size(154, 17)
        Me.rdoSingleCell.TabIndex = 0
        Me.rdoSingleCell.Text = "Single comma delimited cell"
        Me.rdoSingleCell.UseVisualStyleBackColor = True
        '
        'chkDistinct
        '
        Me.chkDistinct.AutoSize = True
        Me.chkDistinct.Location = New System.Drawing.Point(13, 283)
        Me.chkDistinct.Name = "chkDistinct"
        Me.chkDistinct.Size = New System.Drawing.Size(117, 17)
        Me.chkDistinct.TabIndex = 3
        Me.chkDistinct.Text = "Exclude Duplicates"
        Me.chkDistinct.UseVisualStyleBackColor = True
        '
        'grpOrdering
        '
        Me.grpOrdering.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpOrdering.Controls.Add(Me.rdoDescending)
        Me.grpOrdering.Controls.Add(Me.rdoNoOrder)
        Me.grpOrdering.Controls.Add(Me.rdoAscending)
        Me.grpOrdering.Location = New System.Drawing.Point(12, 186)
        Me.grpOrdering.Name = "grpOrdering"
        Me.grpOrdering.Size = New System.Drawing.Size(327, 91)
        Me.grpOrdering.TabIndex = 2
        Me.grpOrdering.TabStop = False
        Me.grpOrdering.Text = "List Ordering"
        '
        'rdoNoOrder
        '
        Me.rdoNoOrder.AutoSize = True
        Me.rdoNoOrder.Checked = True
        Me.rdoNoOrder.Location = New System.Drawing.Point(10, 19)
        Me.rdoNoOrder.Name = "rdoNoOrder"
        Me.rdoNoOrder.Size = New System.Drawing.Size(51, 17)
        Me.rdoNoOrder.TabIndex = 0
        Me.rdoNoOrder.TabStop = True
        Me.rdoNoOrder.Text = "None"
        Me.rdoNoOrder.UseVisualStyleBackColor = True
        '
        'rdoAscending
        '
        Me.rdoAscending.AutoSize = True
        Me.rdoAscending.Location = New System.Drawing.Point(10, 42)
        Me.rdoAscending.Name = "rdoAscending"
        Me.rdoAscending.Size = New System.Drawing.Size(75, 17)
        Me.rdoAscending.TabIndex = 1
        Me.rdoAscending.Text = "Ascending"
        Me.rdoAscending.UseVisualStyleBackColor = True
        '
        'rdoDescending
        '
        Me.rdoDescending.AutoSize = True
        Me.rdoDescending.Location = New System.Drawing.Point(10, 65)
        Me.rdoDescending.Name = "rdoDescending"
        Me.rdoDescending.Size = New System.Drawing.Size(82, 17)
        Me.rdoDescending.TabIndex = 2
        Me.rdoDescending.Text = "Descending"
        Me.rdoDescending.UseVisualStyleBackColor = True
        '
        'ListAdvancedSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(351, 343)
        Me.Controls.Add(Me.grpOrdering)
        Me.Controls.Add(Me.chkDistinct)
        Me.Controls.Add(Me.grpInsertMethod)
        Me.Controls.Add(Me.grpListType)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ListAdvancedSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "List Settings"
        Me.grpListType.ResumeLayout(False)
        Me.grpListType.PerformLayout()
        Me.grpInsertMethod.ResumeLayout(False)
        Me.grpInsertMethod.PerformLayout()
        Me.grpOrdering.ResumeLayout(False)
        Me.grpOrdering.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rdoHorizontalList As RadioButton
    Friend WithEvents rdoVerticalList As RadioButton
    Friend WithEvents rdoReplace As RadioButton
    Friend WithEvents rdoShift As RadioButton
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents grpListType As GroupBox
    Friend WithEvents grpInsertMethod As GroupBox
    Friend WithEvents rdoSingleCell As RadioButton
    Friend WithEvents chkDistinct As CheckBox
    Friend WithEvents grpOrdering As GroupBox
    Friend WithEvents rdoDescending As RadioButton
    Friend WithEvents rdoNoOrder As RadioButton
    Friend WithEvents rdoAscending As RadioButton
End Class
