<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AvailableSelected
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.btnDown = New System.Windows.Forms.Button()
        Me.btnUp = New System.Windows.Forms.Button()
        Me.btnRemoveAll = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnAddAll = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.lstSelected = New System.Windows.Forms.ListBox()
        Me.lstAvailable = New System.Windows.Forms.ListBox()
        Me.lblSelected = New System.Windows.Forms.Label()
        Me.lblAvailable = New System.Windows.Forms.Label()
        Me.pnlCenterButtons = New System.Windows.Forms.Panel()
        Me.pnlRightButtons = New System.Windows.Forms.Panel()
        Me.pnlCenterButtons.SuspendLayout()
        Me.pnlRightButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnDown
        '
        Me.btnDown.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnDown.Enabled = False
        Me.btnDown.Location = New System.Drawing.Point(0, 90)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(24, 51)
        Me.btnDown.TabIndex = 31
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'btnUp
        '
        Me.btnUp.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnUp.Enabled = False
        Me.btnUp.Location = New System.Drawing.Point(0, 31)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(24, 51)
        Me.btnUp.TabIndex = 30
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'btnRemoveAll
        '
        Me.btnRemoveAll.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnRemoveAll.Enabled = False
        Me.btnRemoveAll.Location = New System.Drawing.Point(25, 118)
        Me.btnRemoveAll.Name = "btnRemoveAll"
        Me.btnRemoveAll.Size = New System.Drawing.Size(75, 23)
        Me.btnRemoveAll.TabIndex = 29
        Me.btnRemoveAll.Text = "<<"
        Me.btnRemoveAll.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        Me.btnRemove.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnRemove.Enabled = False
        Me.btnRemove.Location = New System.Drawing.Point(25, 89)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(75, 23)
        Me.btnRemove.TabIndex = 28
        Me.btnRemove.Text = "<"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnAddAll
        '
        Me.btnAddAll.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnAddAll.Enabled = False
        Me.btnAddAll.Location = New System.Drawing.Point(25, 60)
        Me.btnAddAll.Name = "btnAddAll"
        Me.btnAddAll.Size = New System.Drawing.Size(75, 23)
        Me.btnAddAll.TabIndex = 27
        Me.btnAddAll.Text = ">>"
        Me.btnAddAll.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnAdd.Enabled = False
        Me.btnAdd.Location = New System.Drawing.Point(25, 31)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(75, 23)
        Me.btnAdd.TabIndex = 26
        Me.btnAdd.Text = ">"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'lstSelected
        '
        Me.lstSelected.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lstSelected.FormattingEnabled = True
        Me.lstSelected.Location = New System.Drawing.Point(277, 19)
        Me.lstSelected.Name = "lstSelected"
        Me.lstSelected.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstSelected.Size = New System.Drawing.Size(141, 173)
        Me.lstSelected.TabIndex = 25
        '
        'lstAvailable
        '
        Me.lstAvailable.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lstAvailable.FormattingEnabled = True
        Me.lstAvailable.Location = New System.Drawing.Point(0, 19)
        Me.lstAvailable.Name = "lstAvailable"
        Me.lstAvailable.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstAvailable.Size = New System.Drawing.Size(141, 173)
        Me.lstAvailable.TabIndex = 24
        '
        'lblSelected
        '
        Me.lblSelected.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblSelected.AutoSize = True
        Me.lblSelected.Location = New System.Drawing.Point(277, 0)
        Me.lblSelected.Name = "lblSelected"
        Me.lblSelected.Size = New System.Drawing.Size(52, 13)
        Me.lblSelected.TabIndex = 32
        Me.lblSelected.Text = "Selected:"
        '
        'lblAvailable
        '
        Me.lblAvailable.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblAvailable.AutoSize = True
        Me.lblAvailable.Location = New System.Drawing.Point(0, 0)
        Me.lblAvailable.Name = "lblAvailable"
        Me.lblAvailable.Size = New System.Drawing.Size(53, 13)
        Me.lblAvailable.TabIndex = 33
        Me.lblAvailable.Text = "Available:"
        '
        'pnlCenterButtons
        '
        Me.pnlCenterButtons.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlCenterButtons.Controls.Add(Me.btnAdd)
        Me.pnlCenterButtons.Controls.Add(Me.btnAddAll)
        Me.pnlCenterButtons.Controls.Add(Me.btnRemove)
        Me.pnlCenterButtons.Controls.Add(Me.btnRemoveAll)
        Me.pnlCenterButtons.Location = New System.Drawing.Point(147, 19)
        Me.pnlCenterButtons.Name = "pnlCenterButtons"
        Me.pnlCenterButtons.Size = New System.Drawing.Size(124, 172)
        Me.pnlCenterButtons.TabIndex = 34
        '
        'pnlRightButtons
        '
        Me.pnlRightButtons.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlRightButtons.Controls.Add(Me.btnUp)
        Me.pnlRightButtons.Controls.Add(Me.btnDown)
        Me.pnlRightButtons.Location = New System.Drawing.Point(425, 19)
        Me.pnlRightButtons.Name = "pnlRightButtons"
        Me.pnlRightButtons.Size = New System.Drawing.Size(25, 172)
        Me.pnlRightButtons.TabIndex = 35
        '
        'AvailableSelected
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlRightButtons)
        Me.Controls.Add(Me.pnlCenterButtons)
        Me.Controls.Add(Me.lblAvailable)
        Me.Controls.Add(Me.lblSelected)
        Me.Controls.Add(Me.lstSelected)
        Me.Controls.Add(Me.lstAvailable)
        Me.MinimumSize = New System.Drawing.Size(452, 194)
        Me.Name = "AvailableSelected"
        Me.Size = New System.Drawing.Size(452, 194)
        Me.pnlCenterButtons.ResumeLayout(False)
        Me.pnlRightButtons.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents btnRemoveAll As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnAddAll As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents lstSelected As System.Windows.Forms.ListBox
    Friend WithEvents lstAvailable As System.Windows.Forms.ListBox
    Friend WithEvents lblSelected As System.Windows.Forms.Label
    Friend WithEvents lblAvailable As System.Windows.Forms.Label
    Friend WithEvents pnlCenterButtons As System.Windows.Forms.Panel
    Friend WithEvents pnlRightButtons As System.Windows.Forms.Panel

End Class
