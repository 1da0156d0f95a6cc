<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReferenceEditor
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
        Me.cboEnvironment = New System.Windows.Forms.ComboBox()
        Me.lblEnvironment = New System.Windows.Forms.Label()
        Me.cboProcess = New System.Windows.Forms.ComboBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblProcess = New System.Windows.Forms.Label()
        Me.lblReference = New System.Windows.Forms.Label()
        Me.txtReference = New System.Windows.Forms.TextBox()
        Me.chkLstDimensions = New System.Windows.Forms.CheckedListBox()
        Me.txtSliceDimensions = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'cboEnvironment
        '
        Me.cboEnvironment.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboEnvironment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEnvironment.FormattingEnabled = True
        Me.cboEnvironment.Location = New System.Drawing.Point(12, 65)
        Me.cboEnvironment.Name = "cboEnvironment"
        Me.cboEnvironment.Size = New System.Drawing.Size(426, 21)
        Me.cboEnvironment.TabIndex = 9
        '
        'lblEnvironment
        '
        Me.lblEnvironment.AutoSize = True
        Me.lblEnvironment.Location = New System.Drawing.Point(12, 49)
        Me.lblEnvironment.Name = "lblEnvironment"
        Me.lblEnvironment.Size = New System.Drawing.Size(69, 13)
        Me.lblEnvironment.TabIndex = 8
        Me.lblEnvironment.Text = "Environment:"
        '
        'cboProcess
        '
        Me.cboProcess.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboProcess.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProcess.FormattingEnabled = True
        Me.cboProcess.Location = New System.Drawing.Point(12, 25)
        Me.cboProcess.Name = "cboProcess"
        Me.cboProcess.Size = New System.Drawing.Size(426, 21)
        Me.cboProcess.TabIndex = 7
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(363, 399)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(282, 399)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 10
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lblProcess
        '
        Me.lblProcess.AutoSize = True
        Me.lblProcess.Location = New System.Drawing.Point(12, 9)
        Me.lblProcess.Name = "lblProcess"
        Me.lblProcess.Size = New System.Drawing.Size(48, 13)
        Me.lblProcess.TabIndex = 6
        Me.lblProcess.Text = "Process:"
        '
        'lblReference
        '
        Me.lblReference.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblReference.AutoSize = True
        Me.lblReference.Location = New System.Drawing.Point(12, 357)
        Me.lblReference.Name = "lblReference"
        Me.lblReference.Size = New System.Drawing.Size(60, 13)
        Me.lblReference.TabIndex = 12
        Me.lblReference.Text = "Reference:"
        '
        'txtReference
        '
        Me.txtReference.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReference.Location = New System.Drawing.Point(12, 373)
        Me.txtReference.Name = "txtReference"
        Me.txtReference.Size = New System.Drawing.Size(426, 20)
        Me.txtReference.TabIndex = 13
        '
        'chkLstDimensions
        '
        Me.chkLstDimensions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkLstDimensions.CheckOnClick = True
        Me.chkLstDimensions.Location = New System.Drawing.Point(12, 137)
        Me.chkLstDimensions.Name = "chkLstDimensions"
        Me.chkLstDimensions.Size = New System.Drawing.Size(426, 199)
        Me.chkLstDimensions.Sorted = True
        Me.chkLstDimensions.TabIndex = 14
        '
        'txtSliceDimensions
        '
        Me.txtSliceDimensions.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSliceDimensions.Location = New System.Drawing.Point(12, 103)
        Me.txtSliceDimensions.Multiline = True
        Me.txtSliceDimensions.Name = "txtSliceDimensions"
        Me.txtSliceDimensions.ReadOnly = True
        Me.txtSliceDimensions.Size = New System.Drawing.Size(345, 34)
        Me.txtSliceDimensions.TabIndex = 17
        Me.txtSliceDimensions.Text = "Select the Dimensions whose value will change often between cell formulas of this" &
    " Workbook:"
        '
        'ReferenceEditor
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(455, 434)
        Me.Controls.Add(Me.txtSliceDimensions)
        Me.Controls.Add(Me.chkLstDimensions)
        Me.Controls.Add(Me.txtReference)
        Me.Controls.Add(Me.lblReference)
        Me.Controls.Add(Me.cboEnvironment)
        Me.Controls.Add(Me.lblEnvironment)
        Me.Controls.Add(Me.cboProcess)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblProcess)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ReferenceEditor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ReferenceEditor"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboEnvironment As ComboBox
    Friend WithEvents lblEnvironment As Label
    Friend WithEvents cboProcess As ComboBox
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents lblProcess As Label
    Friend WithEvents lblReference As Label
    Friend WithEvents txtReference As TextBox
    Friend WithEvents chkLstDimensions As CheckedListBox
    Friend WithEvents txtSliceDimensions As TextBox
End Class
