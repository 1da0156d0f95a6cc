<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SingleSelectPromptDialog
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
        Me.dgvPrompt = New System.Windows.Forms.DataGridView()
        Me.txtFind = New System.Windows.Forms.TextBox()
        Me.btnAdvancedFind = New System.Windows.Forms.Button()
        Me.lblFindWhat = New System.Windows.Forms.Label()
        Me.pnlFind = New System.Windows.Forms.Panel()
        Me.btnFindFirstNext = New System.Windows.Forms.Button()
        Me.pnlAdvancedFind = New System.Windows.Forms.Panel()
        Me.grpAdvancedFind = New System.Windows.Forms.GroupBox()
        Me.chkDynamicFind = New System.Windows.Forms.CheckBox()
        Me.chkMatchCase = New System.Windows.Forms.CheckBox()
        Me.lblSearch = New System.Windows.Forms.Label()
        Me.lblMatch = New System.Windows.Forms.Label()
        Me.lblLookIn = New System.Windows.Forms.Label()
        Me.cboLookIn = New System.Windows.Forms.ComboBox()
        Me.cboSearch = New System.Windows.Forms.ComboBox()
        Me.cboMatch = New System.Windows.Forms.ComboBox()
        Me.pnlGrid = New System.Windows.Forms.Panel()
        Me.pnlOKCancel = New System.Windows.Forms.Panel()
        CType(Me.dgvPrompt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFind.SuspendLayout()
        Me.pnlAdvancedFind.SuspendLayout()
        Me.grpAdvancedFind.SuspendLayout()
        Me.pnlGrid.SuspendLayout()
        Me.pnlOKCancel.SuspendLayout()
        Me.SuspendLayout()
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
        'dgvPrompt
        '
        Me.dgvPrompt.AllowUserToAddRows = False
        Me.dgvPrompt.AllowUserToDeleteRows = False
        Me.dgvPrompt.AllowUserToResizeRows = False
        Me.dgvPrompt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.dgvPrompt.BackgroundColor = System.Drawing.Color.White
        Me.dgvPrompt.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPrompt.Location = New System.Drawing.Point(12, 6)
        Me.dgvPrompt.MultiSelect = False
        Me.dgvPrompt.Name = "dgvPrompt"
        Me.dgvPrompt.RowHeadersVisible = False
        Me.dgvPrompt.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPrompt.Size = New System.Drawing.Size(600, 130)
        Me.dgvPrompt.TabIndex = 0
        '
        'txtFind
        '
        Me.txtFind.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFind.Location = New System.Drawing.Point(94, 6)
        Me.txtFind.Name = "txtFind"
        Me.txtFind.Size = New System.Drawing.Size(345, 20)
        Me.txtFind.TabIndex = 1
        '
        'btnAdvancedFind
        '
        Me.btnAdvancedFind.Location = New System.Drawing.Point(12, 32)
        Me.btnAdvancedFind.Name = "btnAdvancedFind"
        Me.btnAdvancedFind.Size = New System.Drawing.Size(254, 23)
        Me.btnAdvancedFind.TabIndex = 3
        Me.btnAdvancedFind.Text = "Show Advanced Find >>"
        Me.btnAdvancedFind.UseVisualStyleBackColor = True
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
        'pnlFind
        '
        Me.pnlFind.Controls.Add(Me.btnFindFirstNext)
        Me.pnlFind.Controls.Add(Me.lblFindWhat)
        Me.pnlFind.Controls.Add(Me.txtFind)
        Me.pnlFind.Controls.Add(Me.btnAdvancedFind)
        Me.pnlFind.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFind.Location = New System.Drawing.Point(0, 0)
        Me.pnlFind.Name = "pnlFind"
        Me.pnlFind.Size = New System.Drawing.Size(624, 62)
        Me.pnlFind.TabIndex = 0
        '
        'btnFindFirstNext
        '
        Me.btnFindFirstNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFindFirstNext.Location = New System.Drawing.Point(445, 4)
        Me.btnFindFirstNext.Name = "btnFindFirstNext"
        Me.btnFindFirstNext.Size = New System.Drawing.Size(167, 23)
        Me.btnFindFirstNext.TabIndex = 7
        Me.btnFindFirstNext.Text = "Find First/Next"
        Me.btnFindFirstNext.UseVisualStyleBackColor = True
        '
        'pnlAdvancedFind
        '
        Me.pnlAdvancedFind.Controls.Add(Me.grpAdvancedFind)
        Me.pnlAdvancedFind.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAdvancedFind.Location = New System.Drawing.Point(0, 62)
        Me.pnlAdvancedFind.Name = "pnlAdvancedFind"
        Me.pnlAdvancedFind.Size = New System.Drawing.Size(624, 123)
        Me.pnlAdvancedFind.TabIndex = 1
        '
        'grpAdvancedFind
        '
        Me.grpAdvancedFind.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpAdvancedFind.Controls.Add(Me.chkDynamicFind)
        Me.grpAdvancedFind.Controls.Add(Me.chkMatchCase)
        Me.grpAdvancedFind.Controls.Add(Me.lblSearch)
        Me.grpAdvancedFind.Controls.Add(Me.lblMatch)
        Me.grpAdvancedFind.Controls.Add(Me.lblLookIn)
        Me.grpAdvancedFind.Controls.Add(Me.cboLookIn)
        Me.grpAdvancedFind.Controls.Add(Me.cboSearch)
        Me.grpAdvancedFind.Controls.Add(Me.cboMatch)
        Me.grpAdvancedFind.Location = New System.Drawing.Point(12, 6)
        Me.grpAdvancedFind.Name = "grpAdvancedFind"
        Me.grpAdvancedFind.Size = New System.Drawing.Size(600, 107)
        Me.grpAdvancedFind.TabIndex = 0
        Me.grpAdvancedFind.TabStop = False
        Me.grpAdvancedFind.Text = "Advanced Find"
        '
        'chkDynamicFind
        '
        Me.chkDynamicFind.AutoSize = True
        Me.chkDynamicFind.Location = New System.Drawing.Point(308, 44)
        Me.chkDynamicFind.Name = "chkDynamicFind"
        Me.chkDynamicFind.Size = New System.Drawing.Size(90, 17)
        Me.chkDynamicFind.TabIndex = 7
        Me.chkDynamicFind.Text = "Dynamic Find"
        Me.chkDynamicFind.UseVisualStyleBackColor = True
        '
        'chkMatchCase
        '
        Me.chkMatchCase.AutoSize = True
        Me.chkMatchCase.Location = New System.Drawing.Point(308, 21)
        Me.chkMatchCase.Name = "chkMatchCase"
        Me.chkMatchCase.Size = New System.Drawing.Size(83, 17)
        Me.chkMatchCase.TabIndex = 6
        Me.chkMatchCase.Text = "Match Case"
        Me.chkMatchCase.UseVisualStyleBackColor = True
        '
        'lblSearch
        '
        Me.lblSearch.AutoSize = True
        Me.lblSearch.Location = New System.Drawing.Point(6, 78)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(44, 13)
        Me.lblSearch.TabIndex = 4
        Me.lblSearch.Text = "Search:"
        '
        'lblMatch
        '
        Me.lblMatch.AutoSize = True
        Me.lblMatch.Location = New System.Drawing.Point(6, 50)
        Me.lblMatch.Name = "lblMatch"
        Me.lblMatch.Size = New System.Drawing.Size(40, 13)
        Me.lblMatch.TabIndex = 2
        Me.lblMatch.Text = "Match:"
        '
        'lblLookIn
        '
        Me.lblLookIn.AutoSize = True
        Me.lblLookIn.Location = New System.Drawing.Point(6, 22)
        Me.lblLookIn.Name = "lblLookIn"
        Me.lblLookIn.Size = New System.Drawing.Size(46, 13)
        Me.lblLookIn.TabIndex = 0
        Me.lblLookIn.Text = "Look In:"
        '
        'cboLookIn
        '
        Me.cboLookIn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLookIn.FormattingEnabled = True
        Me.cboLookIn.Location = New System.Drawing.Point(93, 19)
        Me.cboLookIn.Name = "cboLookIn"
        Me.cboLookIn.Size = New System.Drawing.Size(187, 21)
        Me.cboLookIn.TabIndex = 1
        '
        'cboSearch
        '
        Me.cboSearch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSearch.FormattingEnabled = True
        Me.cboSearch.Location = New System.Drawing.Point(93, 75)
        Me.cboSearch.Name = "cboSearch"
        Me.cboSearch.Size = New System.Drawing.Size(187, 21)
        Me.cboSearch.TabIndex = 5
        '
        'cboMatch
        '
        Me.cboMatch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMatch.FormattingEnabled = True
        Me.cboMatch.Location = New System.Drawing.Point(93, 47)
        Me.cboMatch.Name = "cboMatch"
        Me.cboMatch.Size = New System.Drawing.Size(187, 21)
        Me.cboMatch.TabIndex = 3
        '
        'pnlGrid
        '
        Me.pnlGrid.Controls.Add(Me.dgvPrompt)
        Me.pnlGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlGrid.Location = New System.Drawing.Point(0, 185)
        Me.pnlGrid.Name = "pnlGrid"
        Me.pnlGrid.Size = New System.Drawing.Size(624, 142)
        Me.pnlGrid.TabIndex = 2
        '
        'pnlOKCancel
        '
        Me.pnlOKCancel.Controls.Add(Me.btnOK)
        Me.pnlOKCancel.Controls.Add(Me.btnCancel)
        Me.pnlOKCancel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlOKCancel.Location = New System.Drawing.Point(0, 327)
        Me.pnlOKCancel.Name = "pnlOKCancel"
        Me.pnlOKCancel.Size = New System.Drawing.Size(624, 42)
        Me.pnlOKCancel.TabIndex = 3
        '
        'SingleSelectPromptDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(624, 369)
        Me.Controls.Add(Me.pnlGrid)
        Me.Controls.Add(Me.pnlOKCancel)
        Me.Controls.Add(Me.pnlAdvancedFind)
        Me.Controls.Add(Me.pnlFind)
        Me.MinimumSize = New System.Drawing.Size(640, 325)
        Me.Name = "SingleSelectPromptDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SingleSelectPromptDialog"
        CType(Me.dgvPrompt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFind.ResumeLayout(False)
        Me.pnlFind.PerformLayout()
        Me.pnlAdvancedFind.ResumeLayout(False)
        Me.grpAdvancedFind.ResumeLayout(False)
        Me.grpAdvancedFind.PerformLayout()
        Me.pnlGrid.ResumeLayout(False)
        Me.pnlOKCancel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents dgvPrompt As System.Windows.Forms.DataGridView
    Friend WithEvents txtFind As System.Windows.Forms.TextBox
    Friend WithEvents btnAdvancedFind As System.Windows.Forms.Button
    Friend WithEvents lblFindWhat As System.Windows.Forms.Label
    Friend WithEvents pnlFind As System.Windows.Forms.Panel
    Friend WithEvents pnlAdvancedFind As System.Windows.Forms.Panel
    Friend WithEvents grpAdvancedFind As System.Windows.Forms.GroupBox
    Friend WithEvents cboLookIn As System.Windows.Forms.ComboBox
    Friend WithEvents cboSearch As System.Windows.Forms.ComboBox
    Friend WithEvents cboMatch As System.Windows.Forms.ComboBox
    Friend WithEvents pnlGrid As System.Windows.Forms.Panel
    Friend WithEvents pnlOKCancel As System.Windows.Forms.Panel
    Friend WithEvents lblSearch As System.Windows.Forms.Label
    Friend WithEvents lblMatch As System.Windows.Forms.Label
    Friend WithEvents lblLookIn As System.Windows.Forms.Label
    Friend WithEvents chkMatchCase As System.Windows.Forms.CheckBox
    Friend WithEvents btnFindFirstNext As System.Windows.Forms.Button
    Friend WithEvents chkDynamicFind As System.Windows.Forms.CheckBox
End Class
