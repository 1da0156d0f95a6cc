<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ManualCacheReset
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.cboReference = New System.Windows.Forms.ComboBox()
        Me.chkRefreshFormulas = New System.Windows.Forms.CheckBox()
        Me.rdoCachedProcessData = New System.Windows.Forms.RadioButton()
        Me.lblReferences = New System.Windows.Forms.Label()
        Me.rdoCachedSecurityData = New System.Windows.Forms.RadioButton()
        Me.chkReportingTree = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(242, 125)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(323, 125)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'cboReference
        '
        Me.cboReference.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboReference.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReference.FormattingEnabled = True
        Me.cboReference.Location = New System.Drawing.Point(61, 48)
        Me.cboReference.Name = "cboReference"
        Me.cboReference.Size = New System.Drawing.Size(337, 21)
        Me.cboReference.TabIndex = 1
        '
        'chkRefreshFormulas
        '
        Me.chkRefreshFormulas.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkRefreshFormulas.AutoSize = True
        Me.chkRefreshFormulas.Location = New System.Drawing.Point(12, 129)
        Me.chkRefreshFormulas.Name = "chkRefreshFormulas"
        Me.chkRefreshFormulas.Size = New System.Drawing.Size(145, 17)
        Me.chkRefreshFormulas.TabIndex = 6
        Me.chkRefreshFormulas.Text = "Refresh Excel Workbook"
        Me.chkRefreshFormulas.UseVisualStyleBackColor = True
        '
        'rdoCachedProcessData
        '
        Me.rdoCachedProcessData.AutoSize = True
        Me.rdoCachedProcessData.Checked = True
        Me.rdoCachedProcessData.Location = New System.Drawing.Point(12, 12)
        Me.rdoCachedProcessData.Name = "rdoCachedProcessData"
        Me.rdoCachedProcessData.Size = New System.Drawing.Size(129, 17)
        Me.rdoCachedProcessData.TabIndex = 9
        Me.rdoCachedProcessData.TabStop = True
        Me.rdoCachedProcessData.Text = "Cached Process Data"
        Me.rdoCachedProcessData.UseVisualStyleBackColor = True
        '
        'lblReferences
        '
        Me.lblReferences.AutoSize = True
        Me.lblReferences.Location = New System.Drawing.Point(58, 32)
        Me.lblReferences.Name = "lblReferences"
        Me.lblReferences.Size = New System.Drawing.Size(60, 13)
        Me.lblReferences.TabIndex = 0
        Me.lblReferences.Text = "Reference:"
        '
        'rdoCachedSecurityData
        '
        Me.rdoCachedSecurityData.AutoSize = True
        Me.rdoCachedSecurityData.Location = New System.Drawing.Point(12, 75)
        Me.rdoCachedSecurityData.Name = "rdoCachedSecurityData"
        Me.rdoCachedSecurityData.Size = New System.Drawing.Size(129, 17)
        Me.rdoCachedSecurityData.TabIndex = 10
        Me.rdoCachedSecurityData.Text = "Cached Security Data"
        Me.rdoCachedSecurityData.UseVisualStyleBackColor = True
        '
        'chkReportingTree
        '
        Me.chkReportingTree.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkReportingTree.AutoSize = True
        Me.chkReportingTree.Location = New System.Drawing.Point(12, 106)
        Me.chkReportingTree.Name = "chkReportingTree"
        Me.chkReportingTree.Size = New System.Drawing.Size(142, 17)
        Me.chkReportingTree.TabIndex = 11
        Me.chkReportingTree.Text = "Refresh Reporting Trees"
        Me.chkReportingTree.UseVisualStyleBackColor = True
        '
        'ManualCacheReset
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(410, 160)
        Me.Controls.Add(Me.chkReportingTree)
        Me.Controls.Add(Me.rdoCachedSecurityData)
        Me.Controls.Add(Me.rdoCachedProcessData)
        Me.Controls.Add(Me.chkRefreshFormulas)
        Me.Controls.Add(Me.cboReference)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblReferences)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ManualCacheReset"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Clear data cached for..."
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents cboReference As ComboBox
    Friend WithEvents chkRefreshFormulas As CheckBox
    Friend WithEvents rdoCachedProcessData As RadioButton
    Friend WithEvents lblReferences As Label
    Friend WithEvents rdoCachedSecurityData As RadioButton
    Friend WithEvents chkReportingTree As CheckBox
End Class
