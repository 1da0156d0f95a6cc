Imports Cyrino.Basics
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MultiSelectPromptDialog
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
		Me.dgvAvailable = New System.Windows.Forms.DataGridView()
		Me.txtFind = New System.Windows.Forms.TextBox()
		Me.btnFindAll = New System.Windows.Forms.Button()
		Me.btnAdvancedFind = New System.Windows.Forms.Button()
		Me.lblFindWhat = New System.Windows.Forms.Label()
		Me.pnlFind = New System.Windows.Forms.Panel()
		Me.pnlAdvancedFind = New System.Windows.Forms.Panel()
		Me.grpAdvancedFind = New System.Windows.Forms.GroupBox()
		Me.chkDynamicFind = New System.Windows.Forms.CheckBox()
		Me.chkFilter = New System.Windows.Forms.CheckBox()
		Me.chkMatchCase = New System.Windows.Forms.CheckBox()
		Me.lblMatch = New System.Windows.Forms.Label()
		Me.lblLookIn = New System.Windows.Forms.Label()
		Me.cboLookIn = New System.Windows.Forms.ComboBox()
		Me.cboMatch = New System.Windows.Forms.ComboBox()
		Me.pnlOKCancel = New System.Windows.Forms.Panel()
		Me.btnRemoveAll = New System.Windows.Forms.Button()
		Me.btnAddAll = New System.Windows.Forms.Button()
		Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
		Me.lblAvailable = New System.Windows.Forms.Label()
		Me.btnRemoveSelected = New System.Windows.Forms.Button()
		Me.btnAddSelected = New System.Windows.Forms.Button()
		Me.dgvSelected = New System.Windows.Forms.DataGridView()
		Me.lblSelected = New System.Windows.Forms.Label()
		CType(Me.dgvAvailable, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.pnlFind.SuspendLayout()
		Me.pnlAdvancedFind.SuspendLayout()
		Me.grpAdvancedFind.SuspendLayout()
		Me.pnlOKCancel.SuspendLayout()
		CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SplitContainer1.Panel1.SuspendLayout()
		Me.SplitContainer1.Panel2.SuspendLayout()
		Me.SplitContainer1.SuspendLayout()
		CType(Me.dgvSelected, System.ComponentModel.ISupportInitialize).BeginInit()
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
		'dgvAvailable
		'
		Me.dgvAvailable.AllowUserToAddRows = False
		Me.dgvAvailable.AllowUserToDeleteRows = False
		Me.dgvAvailable.AllowUserToResizeRows = False
		Me.dgvAvailable.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.dgvAvailable.BackgroundColor = System.Drawing.Color.White
		Me.dgvAvailable.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.dgvAvailable.Location = New System.Drawing.Point(12, 25)
		Me.dgvAvailable.Name = "dgvAvailable"
		Me.dgvAvailable.RowHeadersVisible = False
		Me.dgvAvailable.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.dgvAvailable.Size = New System.Drawing.Size(600, 209)
		Me.dgvAvailable.TabIndex = 0
		'
		'txtFind
		'
		Me.txtFind.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtFind.Location = New System.Drawing.Point(94, 6)
		Me.txtFind.Name = "txtFind"
		Me.txtFind.Size = New System.Drawing.Size(417, 20)
		Me.txtFind.TabIndex = 1
		'
		'btnFindAll
		'
		Me.btnFindAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnFindAll.Location = New System.Drawing.Point(517, 4)
		Me.btnFindAll.Name = "btnFindAll"
		Me.btnFindAll.Size = New System.Drawing.Size(95, 23)
		Me.btnFindAll.TabIndex = 2
		Me.btnFindAll.Text = "Find"
		Me.btnFindAll.UseVisualStyleBackColor = True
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
		Me.pnlFind.Controls.Add(Me.lblFindWhat)
		Me.pnlFind.Controls.Add(Me.txtFind)
		Me.pnlFind.Controls.Add(Me.btnFindAll)
		Me.pnlFind.Controls.Add(Me.btnAdvancedFind)
		Me.pnlFind.Dock = System.Windows.Forms.DockStyle.Top
		Me.pnlFind.Location = New System.Drawing.Point(0, 0)
		Me.pnlFind.Name = "pnlFind"
		Me.pnlFind.Size = New System.Drawing.Size(624, 62)
		Me.pnlFind.TabIndex = 0
		'
		'pnlAdvancedFind
		'
		Me.pnlAdvancedFind.Controls.Add(Me.grpAdvancedFind)
		Me.pnlAdvancedFind.Dock = System.Windows.Forms.DockStyle.Top
		Me.pnlAdvancedFind.Location = New System.Drawing.Point(0, 62)
		Me.pnlAdvancedFind.Name = "pnlAdvancedFind"
		Me.pnlAdvancedFind.Size = New System.Drawing.Size(624, 107)
		Me.pnlAdvancedFind.TabIndex = 1
		'
		'grpAdvancedFind
		'
		Me.grpAdvancedFind.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.grpAdvancedFind.Controls.Add(Me.chkDynamicFind)
		Me.grpAdvancedFind.Controls.Add(Me.chkFilter)
		Me.grpAdvancedFind.Controls.Add(Me.chkMatchCase)
		Me.grpAdvancedFind.Controls.Add(Me.lblMatch)
		Me.grpAdvancedFind.Controls.Add(Me.lblLookIn)
		Me.grpAdvancedFind.Controls.Add(Me.cboLookIn)
		Me.grpAdvancedFind.Controls.Add(Me.cboMatch)
		Me.grpAdvancedFind.Location = New System.Drawing.Point(12, 6)
		Me.grpAdvancedFind.Name = "grpAdvancedFind"
		Me.grpAdvancedFind.Size = New System.Drawing.Size(600, 95)
		Me.grpAdvancedFind.TabIndex = 0
		Me.grpAdvancedFind.TabStop = False
		Me.grpAdvancedFind.Text = "Advanced Find"
		'
		'chkDynamicFind
		'
		Me.chkDynamicFind.AutoSize = True
		Me.chkDynamicFind.Location = New System.Drawing.Point(308, 67)
		Me.chkDynamicFind.Name = "chkDynamicFind"
		Me.chkDynamicFind.Size = New System.Drawing.Size(90, 17)
		Me.chkDynamicFind.TabIndex = 8
		Me.chkDynamicFind.Text = "Dynamic Find"
		Me.chkDynamicFind.UseVisualStyleBackColor = True
		'
		'chkFilter
		'
		Me.chkFilter.AutoSize = True
		Me.chkFilter.Location = New System.Drawing.Point(308, 44)
		Me.chkFilter.Name = "chkFilter"
		Me.chkFilter.Size = New System.Drawing.Size(126, 17)
		Me.chkFilter.TabIndex = 7
		Me.chkFilter.Text = "Filter On Found Items"
		Me.chkFilter.UseVisualStyleBackColor = True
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
		Me.cboLookIn.DropDownWidth = 187
		Me.cboLookIn.FormattingEnabled = True
		Me.cboLookIn.Location = New System.Drawing.Point(93, 19)
		Me.cboLookIn.Name = "cboLookIn"
		Me.cboLookIn.Size = New System.Drawing.Size(187, 21)
		Me.cboLookIn.TabIndex = 1
		'
		'cboMatch
		'
		Me.cboMatch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboMatch.DropDownWidth = 187
		Me.cboMatch.FormattingEnabled = True
		Me.cboMatch.Location = New System.Drawing.Point(93, 47)
		Me.cboMatch.Name = "cboMatch"
		Me.cboMatch.Size = New System.Drawing.Size(187, 21)
		Me.cboMatch.TabIndex = 3
		'
		'pnlOKCancel
		'
		Me.pnlOKCancel.Controls.Add(Me.btnOK)
		Me.pnlOKCancel.Controls.Add(Me.btnCancel)
		Me.pnlOKCancel.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.pnlOKCancel.Location = New System.Drawing.Point(0, 647)
		Me.pnlOKCancel.Name = "pnlOKCancel"
		Me.pnlOKCancel.Size = New System.Drawing.Size(624, 42)
		Me.pnlOKCancel.TabIndex = 3
		'
		'btnRemoveAll
		'
		Me.btnRemoveAll.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.btnRemoveAll.Location = New System.Drawing.Point(448, 11)
		Me.btnRemoveAll.Name = "btnRemoveAll"
		Me.btnRemoveAll.Size = New System.Drawing.Size(122, 23)
		Me.btnRemoveAll.TabIndex = 3
		Me.btnRemoveAll.Text = "Remove All"
		Me.btnRemoveAll.UseVisualStyleBackColor = True
		'
		'btnAddAll
		'
		Me.btnAddAll.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.btnAddAll.Location = New System.Drawing.Point(180, 11)
		Me.btnAddAll.Name = "btnAddAll"
		Me.btnAddAll.Size = New System.Drawing.Size(115, 23)
		Me.btnAddAll.TabIndex = 2
		Me.btnAddAll.Text = "Add All"
		Me.btnAddAll.UseVisualStyleBackColor = True
		'
		'SplitContainer1
		'
		Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SplitContainer1.Location = New System.Drawing.Point(0, 169)
		Me.SplitContainer1.Name = "SplitContainer1"
		Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
		'
		'SplitContainer1.Panel1
		'
		Me.SplitContainer1.Panel1.Controls.Add(Me.dgvAvailable)
		Me.SplitContainer1.Panel1.Controls.Add(Me.lblAvailable)
		Me.SplitContainer1.Panel1MinSize = 20
		'
		'SplitContainer1.Panel2
		'
		Me.SplitContainer1.Panel2.Controls.Add(Me.btnRemoveSelected)
		Me.SplitContainer1.Panel2.Controls.Add(Me.btnAddSelected)
		Me.SplitContainer1.Panel2.Controls.Add(Me.btnRemoveAll)
		Me.SplitContainer1.Panel2.Controls.Add(Me.btnAddAll)
		Me.SplitContainer1.Panel2.Controls.Add(Me.dgvSelected)
		Me.SplitContainer1.Panel2.Controls.Add(Me.lblSelected)
		Me.SplitContainer1.Panel2MinSize = 50
		Me.SplitContainer1.Size = New System.Drawing.Size(624, 478)
		Me.SplitContainer1.SplitterDistance = 237
		Me.SplitContainer1.TabIndex = 4
		'
		'lblAvailable
		'
		Me.lblAvailable.AutoSize = True
		Me.lblAvailable.Location = New System.Drawing.Point(15, 7)
		Me.lblAvailable.Name = "lblAvailable"
		Me.lblAvailable.Size = New System.Drawing.Size(53, 13)
		Me.lblAvailable.TabIndex = 1
		Me.lblAvailable.Text = "Available:"
		'
		'btnRemoveSelected
		'
		Me.btnRemoveSelected.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.btnRemoveSelected.Location = New System.Drawing.Point(323, 11)
		Me.btnRemoveSelected.Name = "btnRemoveSelected"
		Me.btnRemoveSelected.Size = New System.Drawing.Size(119, 23)
		Me.btnRemoveSelected.TabIndex = 5
		Me.btnRemoveSelected.Text = "Remove Highlighted"
		Me.btnRemoveSelected.UseVisualStyleBackColor = True
		'
		'btnAddSelected
		'
		Me.btnAddSelected.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.btnAddSelected.Location = New System.Drawing.Point(54, 11)
		Me.btnAddSelected.Name = "btnAddSelected"
		Me.btnAddSelected.Size = New System.Drawing.Size(120, 23)
		Me.btnAddSelected.TabIndex = 4
		Me.btnAddSelected.Text = "Add Highlighted"
		Me.btnAddSelected.UseVisualStyleBackColor = True
		'
		'dgvSelected
		'
		Me.dgvSelected.AllowUserToAddRows = False
		Me.dgvSelected.AllowUserToDeleteRows = False
		Me.dgvSelected.AllowUserToResizeRows = False
		Me.dgvSelected.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.dgvSelected.BackgroundColor = System.Drawing.Color.White
		Me.dgvSelected.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.dgvSelected.Location = New System.Drawing.Point(12, 53)
		Me.dgvSelected.Name = "dgvSelected"
		Me.dgvSelected.RowHeadersVisible = False
		Me.dgvSelected.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.dgvSelected.Size = New System.Drawing.Size(600, 178)
		Me.dgvSelected.TabIndex = 1
		'
		'lblSelected
		'
		Me.lblSelected.AutoSize = True
		Me.lblSelected.Location = New System.Drawing.Point(12, 37)
		Me.lblSelected.Name = "lblSelected"
		Me.lblSelected.Size = New System.Drawing.Size(52, 13)
		Me.lblSelected.TabIndex = 2
		Me.lblSelected.Text = "Selected:"
		'
		'MultiSelectPromptDialog
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(624, 689)
		Me.Controls.Add(Me.SplitContainer1)
		Me.Controls.Add(Me.pnlOKCancel)
		Me.Controls.Add(Me.pnlAdvancedFind)
		Me.Controls.Add(Me.pnlFind)
		Me.MinimumSize = New System.Drawing.Size(640, 375)
		Me.Name = "MultiSelectPromptDialog"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "MultiSelectPromptDialog"
		CType(Me.dgvAvailable, System.ComponentModel.ISupportInitialize).EndInit()
		Me.pnlFind.ResumeLayout(False)
		Me.pnlFind.PerformLayout()
		Me.pnlAdvancedFind.ResumeLayout(False)
		Me.grpAdvancedFind.ResumeLayout(False)
		Me.grpAdvancedFind.PerformLayout()
		Me.pnlOKCancel.ResumeLayout(False)
		Me.SplitContainer1.Panel1.ResumeLayout(False)
		Me.SplitContainer1.Panel1.PerformLayout()
		Me.SplitContainer1.Panel2.ResumeLayout(False)
		Me.SplitContainer1.Panel2.PerformLayout()
		CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.SplitContainer1.ResumeLayout(False)
		CType(Me.dgvSelected, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents btnOK As System.Windows.Forms.Button
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents dgvAvailable As System.Windows.Forms.DataGridView
	Friend WithEvents txtFind As System.Windows.Forms.TextBox
	Friend WithEvents btnFindAll As System.Windows.Forms.Button
	Friend WithEvents btnAdvancedFind As System.Windows.Forms.Button
	Friend WithEvents lblFindWhat As System.Windows.Forms.Label
	Friend WithEvents pnlFind As System.Windows.Forms.Panel
	Friend WithEvents pnlAdvancedFind As System.Windows.Forms.Panel
	Friend WithEvents grpAdvancedFind As System.Windows.Forms.GroupBox
	Friend WithEvents cboLookIn As System.Windows.Forms.ComboBox
	Friend WithEvents cboMatch As System.Windows.Forms.ComboBox
	Friend WithEvents pnlOKCancel As System.Windows.Forms.Panel
	Friend WithEvents lblMatch As System.Windows.Forms.Label
	Friend WithEvents lblLookIn As System.Windows.Forms.Label
	Friend WithEvents chkMatchCase As System.Windows.Forms.CheckBox
	Friend WithEvents btnRemoveAll As System.Windows.Forms.Button
	Friend WithEvents btnAddAll As System.Windows.Forms.Button
	Friend WithEvents chkFilter As System.Windows.Forms.CheckBox
	Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
	Friend WithEvents lblAvailable As System.Windows.Forms.Label
	Friend WithEvents lblSelected As System.Windows.Forms.Label
	Friend WithEvents dgvSelected As System.Windows.Forms.DataGridView
	Friend WithEvents btnRemoveSelected As System.Windows.Forms.Button
	Friend WithEvents btnAddSelected As System.Windows.Forms.Button
	Friend WithEvents chkDynamicFind As System.Windows.Forms.CheckBox
End Class
