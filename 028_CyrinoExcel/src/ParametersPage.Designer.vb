<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ParametersPage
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
        Me.parametersGrid = New System.Windows.Forms.DataGridView()
        Me.nameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valueColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.okButton = New System.Windows.Forms.Button()
        Me.skipButton = New System.Windows.Forms.Button()
        Me.cancelButton = New System.Windows.Forms.Button()
        CType(Me.parametersGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'parametersGrid
        '
        Me.parametersGrid.AllowUserToAddRows = False
        Me.parametersGrid.AllowUserToDeleteRows = False
        Me.parametersGrid.AllowUserToResizeColumns = False
        Me.parametersGrid.AllowUserToResizeRows = False
        Me.parametersGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.parametersGrid.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.parametersGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.parametersGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.nameColumn, Me.valueColumn})
        Me.parametersGrid.Location = New System.Drawing.Point(12, 12)
        Me.parametersGrid.MultiSelect = False
        Me.parametersGrid.Name = "parametersGrid"
        Me.parametersGrid.RowHeadersVisible = False
        Me.parametersGrid.Size = New System.Drawing.Size(433, 209)
        Me.parametersGrid.TabIndex = 0
        '
        'nameColumn
        '
        Me.nameColumn.HeaderText = "Name"
        Me.nameColumn.Name = "nameColumn"
        Me.nameColumn.ReadOnly = True
        Me.nameColumn.Width = 150
        '
        'valueColumn
        '
        Me.valueColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.valueColumn.HeaderText = "Value"
        Me.valueColumn.Name = "valueColumn"
        '
        'okButton
        '
        Me.okButton.Location = New System.Drawing.Point(208, 227)
        Me.okButton.Name = "okButton"
        Me.okButton.Size = New System.Drawing.Size(75, 23)
        Me.okButton.TabIndex = 1
        Me.okButton.Text = "OK"
        Me.okButton.UseVisualStyleBackColor = True
        '
        'skipButton
        '
        Me.skipButton.Location = New System.Drawing.Point(289, 227)
        Me.skipButton.Name = "skipButton"
        Me.skipButton.Size = New System.Drawing.Size(75, 23)
        Me.skipButton.TabIndex = 2
        Me.skipButton.Text = "Skip"
        Me.skipButton.UseVisualStyleBackColor = True
        '
        'cancelButton
        '
        Me.cancelButton.Location = New System.Drawing.Point(370, 227)
        Me.cancelButton.Name = "cancelButton"
        Me.cancelButton.Size = New System.Drawing.Size(75, 23)
        Me.cancelButton.TabIndex = 3
        Me.cancelButton.Text = "Cancel"
        Me.cancelButton.UseVisualStyleBackColor = True
        '
        'ParametersPage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(458, 262)
        Me.Controls.Add(Me.cancelButton)
        Me.Controls.Add(Me.skipButton)
        Me.Controls.Add(Me.okButton)
        Me.Controls.Add(Me.parametersGrid)
        Me.Name = "ParametersPage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ParametersPage"
        CType(Me.parametersGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents parametersGrid As System.Windows.Forms.DataGridView
    Friend WithEvents okButton As System.Windows.Forms.Button
    Friend WithEvents skipButton As System.Windows.Forms.Button
    Friend WithEvents cancelButton As System.Windows.Forms.Button
    Friend WithEvents nameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents valueColumn As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
