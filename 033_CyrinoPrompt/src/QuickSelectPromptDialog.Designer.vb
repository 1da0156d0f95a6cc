<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class QuickSelectPromptDialog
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
        Me.pnlOKCancel = New System.Windows.Forms.Panel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.pnlAdvancedFind = New System.Windows.Forms.Panel()
        Me.lblLookIn = New System.Windows.Forms.Label()
        Me.cboLookIn = New System.Windows.Forms.ComboBox()
        Me.btnFindAll = New System.Windows.Forms.Button()
        Me.pnlFind = New System.Windows.Forms.Panel()
        Me.lblFindWhat = New System.Windows.Forms.Label()
        Me.txtFind = New System.Windows.Forms.TextBox()
        Me.dgvPrompt = New System.Windows.Forms.DataGridView()
        Me.pnlGrid = New System.Windows.Forms.Panel()
        Me.pnlOKCancel.SuspendLayout()
        Me.pnlAdvancedFind.SuspendLayout()
        Me.pnlFind.SuspendLayout()
        CType(Me.dgvPrompt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGrid.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlOKCancel
        '
        Me.pnlOKCancel.Controls.Add(Me.btnOK)
        Me.pnlOKCancel.Controls.Add(Me.btnCancel)
        Me.pnlOKCancel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlOKCancel.Location = New System.Drawing.Point(0, 503)
        Me.pnlOKCancel.Name = "pnlOKCancel"
        Me.pnlOKCancel.Size = New System.Drawing.Size(624, 42)
        Me.pnlOKCancel.TabIndex = 7
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(456, 7)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(537, 7)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'pnlAdvancedFind
        '
        Me.pnlAdvancedFind.Controls.Add(Me.lblLookIn)
        Me.pnlAdvancedFind.Controls.Add(Me.cboLookIn)
        Me.pnlAdvancedFind.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAdvancedFind.Location = New System.Drawing.Point(0, 33)
        Me.pnlAdvancedFind.Name = "pnlAdvancedFind"
        Me.pnlAdvancedFind.Size = New System.Drawing.Size(624, 31)
        Me.pnlAdvancedFind.TabIndex = 5
        '
        'lblLookIn
        '
        Me.lblLookIn.AutoSize = True
        Me.lblLookIn.Location = New System.Drawing.Point(12, 3)
        Me.lblLookIn.Name = "lblLookIn"
        Me.lblLookIn.Size = New System.Drawing.Size(46, 13)
        Me.lblLookIn.TabIndex = 2
        Me.lblLookIn.Text = "Look In:"
        '
        'cboLookIn
        '
        Me.cboLookIn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLookIn.FormattingEnabled = True
        Me.cboLookIn.Location = New System.Drawing.Point(94, 0)
        Me.cboLookIn.Name = "cboLookIn"
        Me.cboLookIn.Size = New System.Drawing.Size(187, 21)
        Me.cboLookIn.TabIndex = 3
        '
        'btnFindAll
        '
        Me.btnFindAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFindAll.Location = New System.Drawing.Point(456, 4)
        Me.btnFindAll.Name = "btnFindAll"
        Me.btnFindAll.Size = New System.Drawing.Size(156, 23)
        Me.btnFindAll.TabIndex = 7
        Me.btnFindAll.Text = "Find First/Next"
        Me.btnFindAll.UseVisualStyleBackColor = True
        '
        'pnlFind
        '
        Me.pnlFind.Controls.Add(Me.btnFindAll)
        Me.pnlFind.Controls.Add(Me.lblFindWhat)
        Me.pnlFind.Controls.Add(Me.txtFind)
        Me.pnlFind.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFind.Location = New System.Drawing.Point(0, 0)
        Me.pnlFind.Name = "pnlFind"
        Me.pnlFind.Size = New System.Drawing.Size(624, 33)
        Me.pnlFind.TabIndex = 4
        '
        'lblFindWhat
        '
        Me.lblFindWhat.AutoSize = True
        Me.lblFindWhat.Location = New System.Drawing.Point(12, 9)
        Me.lblFindWhat.Name = "lblFindWhat"
        Me.lblFindWhat.Size = New System.Drawing.Size(59, 13)
        Me.lblFindWhat.TabIndex = 0
        Me.lblFindWhat.Text = "Find What:"
        '
        'txtFind
        '
        Me.txtFind.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFind.Location = New System.Drawing.Point(94, 6)
        Me.txtFind.Name = "txtFind"
        Me.txtFind.Size = New System.Drawing.Size(356, 20)
        Me.txtFind.TabIndex = 1
        '
        'dgvPrompt
        '
        Me.dgvPrompt.AllowUserToAddRows = False
        Me.dgvPrompt.AllowUserToDeleteRows = False
        Me.dgvPrompt.AllowUserToResizeRows = False
        Me.dgvPrompt.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvPrompt.BackgroundColor = System.Drawing.Color.White
        Me.dgvPrompt.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPrompt.Location = New System.Drawing.Point(12, 70)
        Me.dgvPrompt.MultiSelect = False
        Me.dgvPrompt.Name = "dgvPrompt"
        Me.dgvPrompt.RowHeadersVisible = False
        Me.dgvPrompt.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPrompt.Size = New System.Drawing.Size(600, 434)
        Me.dgvPrompt.TabIndex = 0
        '
        'pnlGrid
        '
        Me.pnlGrid.Controls.Add(Me.dgvPrompt)
        Me.pnlGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlGrid.Location = New System.Drawing.Point(0, 0)
        Me.pnlGrid.Name = "pnlGrid"
        Me.pnlGrid.Size = New System.Drawing.Size(624, 545)
        Me.pnlGrid.TabIndex = 6
        '
        'QuickSelectPromptDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(624, 545)
        Me.Controls.Add(Me.pnlOKCancel)
        Me.Controls.Add(Me.pnlAdvancedFind)
        Me.Controls.Add(Me.pnlFind)
        Me.Controls.Add(Me.pnlGrid)
        Me.MinimumSize = New System.Drawing.Size(640, 375)
        Me.Name = "QuickSelectPromptDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "QuickSelectPromptDialog"
        Me.pnlOKCancel.ResumeLayout(False)
        Me.pnlAdvancedFind.ResumeLayout(False)
        Me.pnlAdvancedFind.PerformLayout()
        Me.pnlFind.ResumeLayout(False)
        Me.pnlFind.PerformLayout()
        CType(Me.dgvPrompt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGrid.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlOKCancel As System.Windows.Forms.Panel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents pnlAdvancedFind As System.Windows.Forms.Panel
    Friend WithEvents btnFindAll As System.Windows.Forms.Button
    Friend WithEvents pnlFind As System.Windows.Forms.Panel
    Friend WithEvents lblFindWhat As System.Windows.Forms.Label
    Friend WithEvents txtFind As System.Windows.Forms.TextBox
    Friend WithEvents dgvPrompt As System.Windows.Forms.DataGridView
    Friend WithEvents pnlGrid As System.Windows.Forms.Panel
    Friend WithEvents lblLookIn As System.Windows.Forms.Label
    Friend WithEvents cboLookIn As System.Windows.Forms.ComboBox
End Class
