<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StoredProcedure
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
        Me.components = New System.ComponentModel.Container
        Me.cancelButton = New System.Windows.Forms.Button
        Me.okButton = New System.Windows.Forms.Button
        Me.parametersGrid = New System.Windows.Forms.DataGridView
        Me.skipButton = New System.Windows.Forms.Button
        Me.nameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.firstValueColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.firstPromptColumn = New System.Windows.Forms.DataGridViewButtonColumn
        Me.secondValueColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.secondPromptColumn = New System.Windows.Forms.DataGridViewButtonColumn
        CType(Me.parametersGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cancelButton
        '
        Me.cancelButton.Location = New System.Drawing.Point(656, 229)
        Me.cancelButton.Name = "cancelButton"
        Me.cancelButton.Size = New System.Drawing.Size(75, 23)
        Me.cancelButton.TabIndex = 0
        Me.cancelButton.Text = "Cancel"
        Me.cancelButton.UseVisualStyleBackColor = True
        '
        'okButton
        '
        Me.okButton.Location = New System.Drawing.Point(494, 229)
        Me.okButton.Name = "okButton"
        Me.okButton.Size = New System.Drawing.Size(75, 23)
        Me.okButton.TabIndex = 1
        Me.okButton.Text = "OK"
        Me.okButton.UseVisualStyleBackColor = True
        '
        'parametersGrid
        '
        Me.parametersGrid.AllowUserToAddRows = False
        Me.parametersGrid.AllowUserToDeleteRows = False
        Me.parametersGrid.AllowUserToResizeColumns = False
        Me.parametersGrid.AllowUserToResizeRows = False
        Me.parametersGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.parametersGrid.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.parametersGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.parametersGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.nameColumn, Me.firstValueColumn, Me.firstPromptColumn, Me.secondValueColumn, Me.secondPromptColumn})
        Me.parametersGrid.Location = New System.Drawing.Point(12, 12)
        Me.parametersGrid.MultiSelect = False
        Me.parametersGrid.Name = "parametersGrid"
        Me.parametersGrid.RowHeadersVisible = False
        Me.parametersGrid.Size = New System.Drawing.Size(718, 210)
        Me.parametersGrid.TabIndex = 2
        '
        'skipButton
        '
        Me.skipButton.Location = New System.Drawing.Point(575, 229)
        Me.skipButton.Name = "skipButton"
        Me.skipButton.Size = New System.Drawing.Size(75, 23)
        Me.skipButton.TabIndex = 3
        Me.skipButton.Text = "Skip"
        Me.skipButton.UseVisualStyleBackColor = True
        '
        'nameColumn
        '
        Me.nameColumn.HeaderText = "Field Name"
        Me.nameColumn.Name = "nameColumn"
        Me.nameColumn.ReadOnly = True
        Me.nameColumn.Width = 150
        '
        'firstValueColumn
        '
        Me.firstValueColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.firstValueColumn.HeaderText = "Value"
        Me.firstValueColumn.Name = "firstValueColumn"
        Me.firstValueColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.firstValueColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'firstPromptColumn
        '
        Me.firstPromptColumn.HeaderText = "First Prompt"
        Me.firstPromptColumn.Name = "firstPromptColumn"
        Me.firstPromptColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.firstPromptColumn.Width = 20
        '
        'secondValueColumn
        '
        Me.secondValueColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.secondValueColumn.HeaderText = "Second Value"
        Me.secondValueColumn.Name = "secondValueColumn"
        '
        'secondPromptColumn
        '
        Me.secondPromptColumn.HeaderText = "Second Prompt"
        Me.secondPromptColumn.Name = "secondPromptColumn"
        Me.secondPromptColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.secondPromptColumn.Width = 20
        '
        'StoredProcedure
        '
        Me.AcceptButton = Me.okButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(743, 264)
        Me.Controls.Add(Me.skipButton)
        Me.Controls.Add(Me.parametersGrid)
        Me.Controls.Add(Me.okButton)
        Me.Controls.Add(Me.cancelButton)
        Me.MaximizeBox = False
        Me.Name = "StoredProcedure"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "StoredProcedure"
        CType(Me.parametersGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cancelButton As System.Windows.Forms.Button
    Friend WithEvents okButton As System.Windows.Forms.Button
    Friend WithEvents parametersGrid As System.Windows.Forms.DataGridView
    Friend WithEvents skipButton As System.Windows.Forms.Button
    Friend WithEvents nameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents firstValueColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents firstPromptColumn As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents secondValueColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents secondPromptColumn As System.Windows.Forms.DataGridViewButtonColumn
End Class
