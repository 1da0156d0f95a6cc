<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Preferences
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
        Me.btnClose = New System.Windows.Forms.Button()
        Me.chkDisablePopupMessages = New System.Windows.Forms.CheckBox()
        Me.btnAdvanced = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(266, 53)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'chkDisablePopupMessages
        '
        Me.chkDisablePopupMessages.AutoSize = True
        Me.chkDisablePopupMessages.Location = New System.Drawing.Point(12, 12)
        Me.chkDisablePopupMessages.Name = "chkDisablePopupMessages"
        Me.chkDisablePopupMessages.Size = New System.Drawing.Size(81, 17)
        Me.chkDisablePopupMessages.TabIndex = 3
        Me.chkDisablePopupMessages.Text = "CheckBox1"
        Me.chkDisablePopupMessages.UseVisualStyleBackColor = True
        '
        'btnAdvanced
        '
        Me.btnAdvanced.Location = New System.Drawing.Point(12, 53)
        Me.btnAdvanced.Name = "btnAdvanced"
        Me.btnAdvanced.Size = New System.Drawing.Size(109, 23)
        Me.btnAdvanced.TabIndex = 4
        Me.btnAdvanced.Text = "Advanced..."
        Me.btnAdvanced.UseVisualStyleBackColor = True
        Me.btnAdvanced.Visible = False
        '
        'Preferences
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(353, 88)
        Me.Controls.Add(Me.btnAdvanced)
        Me.Controls.Add(Me.chkDisablePopupMessages)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Preferences"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Preferences"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnClose As Button
    Friend WithEvents chkDisablePopupMessages As CheckBox
    Friend WithEvents btnAdvanced As Button
End Class
