<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReferenceListing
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
        Me.dgvReferences = New System.Windows.Forms.DataGridView()
        Me.colReferenceName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCatalogNickname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colProcess = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colEnvironmentKey = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colEnvironment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDimensionKeys = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDimensions = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDrilldownProfiles = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnProcessParam = New System.Windows.Forms.Button()
        Me.btnStoredProc = New System.Windows.Forms.Button()
        CType(Me.dgvReferences, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvReferences
        '
        Me.dgvReferences.AllowUserToAddRows = False
        Me.dgvReferences.AllowUserToDeleteRows = False
        Me.dgvReferences.AllowUserToResizeRows = False
        Me.dgvReferences.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvReferences.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.dgvReferences.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvReferences.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colReferenceName, Me.colCatalogNickname, Me.colProcess, Me.colEnvironmentKey, Me.colEnvironment, Me.colDimensionKeys, Me.colDimensions, Me.colDrilldownProfiles})
        Me.dgvReferences.Location = New System.Drawing.Point(16, 15)
        Me.dgvReferences.Margin = New System.Windows.Forms.Padding(4)
        Me.dgvReferences.MultiSelect = False
        Me.dgvReferences.Name = "dgvReferences"
        Me.dgvReferences.ReadOnly = True
        Me.dgvReferences.RowHeadersVisible = False
        Me.dgvReferences.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvReferences.Size = New System.Drawing.Size(959, 260)
        Me.dgvReferences.TabIndex = 0
        '
        'colReferenceName
        '
        Me.colReferenceName.HeaderText = "Name"
        Me.colReferenceName.Name = "colReferenceName"
        Me.colReferenceName.ReadOnly = True
        '
        'colCatalogNickname
        '
        Me.colCatalogNickname.HeaderText = "CatalogNickname"
        Me.colCatalogNickname.Name = "colCatalogNickname"
        Me.colCatalogNickname.ReadOnly = True
        Me.colCatalogNickname.Visible = False
        '
        'colProcess
        '
        Me.colProcess.HeaderText = "Process"
        Me.colProcess.Name = "colProcess"
        Me.colProcess.ReadOnly = True
        Me.colProcess.Width = 200
        '
        'colEnvironmentKey
        '
        Me.colEnvironmentKey.HeaderText = "EnvironmentKey"
        Me.colEnvironmentKey.Name = "colEnvironmentKey"
        Me.colEnvironmentKey.ReadOnly = True
        Me.colEnvironmentKey.Visible = False
        '
        'colEnvironment
        '
        Me.colEnvironment.HeaderText = "Environment"
        Me.colEnvironment.Name = "colEnvironment"
        Me.colEnvironment.ReadOnly = True
        Me.colEnvironment.Width = 200
        '
        'colDimensionKeys
        '
        Me.colDimensionKeys.HeaderText = "DimensionKeysToCache"
        Me.colDimensionKeys.Name = "colDimensionKeys"
        Me.colDimensionKeys.ReadOnly = True
        Me.colDimensionKeys.Visible = False
        '
        'colDimensions
        '
        Me.colDimensions.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colDimensions.HeaderText = "Dimensions To Cache"
        Me.colDimensions.Name = "colDimensions"
        Me.colDimensions.ReadOnly = True
        '
        'colDrilldownProfiles
        '
        Me.colDrilldownProfiles.HeaderText = "Drilldown profiles keys"
        Me.colDrilldownProfiles.Name = "colDrilldownProfiles"
        Me.colDrilldownProfiles.ReadOnly = True
        Me.colDrilldownProfiles.Visible = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(875, 282)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 28)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.Location = New System.Drawing.Point(16, 282)
        Me.btnAdd.Margin = New System.Windows.Forms.Padding(4)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(100, 28)
        Me.btnAdd.TabIndex = 1
        Me.btnAdd.Text = "Add..."
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        Me.btnEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnEdit.Location = New System.Drawing.Point(124, 282)
        Me.btnEdit.Margin = New System.Windows.Forms.Padding(4)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(100, 28)
        Me.btnEdit.TabIndex = 2
        Me.btnEdit.Text = "Edit..."
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.Location = New System.Drawing.Point(232, 282)
        Me.btnDelete.Margin = New System.Windows.Forms.Padding(4)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(100, 28)
        Me.btnDelete.TabIndex = 3
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(767, 282)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(100, 28)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnProcessParam
        '
        Me.btnProcessParam.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnProcessParam.Location = New System.Drawing.Point(340, 282)
        Me.btnProcessParam.Margin = New System.Windows.Forms.Padding(4)
        Me.btnProcessParam.Name = "btnProcessParam"
        Me.btnProcessParam.Size = New System.Drawing.Size(200, 28)
        Me.btnProcessParam.TabIndex = 6
        Me.btnProcessParam.Text = "Set Process Parameters"
        Me.btnProcessParam.UseVisualStyleBackColor = True
        '
        'btnStoredProc
        '
        Me.btnStoredProc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnStoredProc.Location = New System.Drawing.Point(548, 282)
        Me.btnStoredProc.Margin = New System.Windows.Forms.Padding(4)
        Me.btnStoredProc.Name = "btnStoredProc"
        Me.btnStoredProc.Size = New System.Drawing.Size(198, 28)
        Me.btnStoredProc.TabIndex = 7
        Me.btnStoredProc.Text = "Call Stored Procedure"
        Me.btnStoredProc.UseVisualStyleBackColor = True
        '
        'ReferenceListing
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(991, 325)
        Me.Controls.Add(Me.btnStoredProc)
        Me.Controls.Add(Me.btnProcessParam)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.dgvReferences)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimumSize = New System.Drawing.Size(818, 359)
        Me.Name = "ReferenceListing"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ReferenceListing"
        CType(Me.dgvReferences, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents dgvReferences As DataGridView
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnAdd As Button
    Friend WithEvents btnEdit As Button
    Friend WithEvents btnDelete As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents colReferenceName As DataGridViewTextBoxColumn
    Friend WithEvents colCatalogNickname As DataGridViewTextBoxColumn
    Friend WithEvents colProcess As DataGridViewTextBoxColumn
    Friend WithEvents colEnvironmentKey As DataGridViewTextBoxColumn
    Friend WithEvents colEnvironment As DataGridViewTextBoxColumn
    Friend WithEvents colDimensionKeys As DataGridViewTextBoxColumn
    Friend WithEvents colDimensions As DataGridViewTextBoxColumn
    Friend WithEvents colDrilldownProfiles As DataGridViewTextBoxColumn
    Friend WithEvents btnProcessParam As Button
    Friend WithEvents btnStoredProc As Button
End Class
