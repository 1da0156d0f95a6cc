Partial Class fMessageBox
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents picMessageIcon As System.Windows.Forms.PictureBox
    Friend WithEvents txtMessageText As System.Windows.Forms.TextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.pnlButtons = New System.Windows.Forms.Panel
        Me.picMessageIcon = New System.Windows.Forms.PictureBox
        Me.txtMessageText = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'pnlButtons
        '
        Me.pnlButtons.Location = New System.Drawing.Point(48, 208)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(200, 40)
        Me.pnlButtons.TabIndex = 1
        '
        'picMessageIcon
        '
        Me.picMessageIcon.Location = New System.Drawing.Point(16, 56)
        Me.picMessageIcon.Name = "picMessageIcon"
        Me.picMessageIcon.Size = New System.Drawing.Size(32, 32)
        Me.picMessageIcon.TabIndex = 2
        Me.picMessageIcon.TabStop = False
        '
        'txtMessageText
        '
        Me.txtMessageText.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMessageText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMessageText.Location = New System.Drawing.Point(80, 40)
        Me.txtMessageText.Multiline = True
        Me.txtMessageText.Name = "txtMessageText"
        Me.txtMessageText.ReadOnly = True
        Me.txtMessageText.Size = New System.Drawing.Size(128, 64)
        Me.txtMessageText.TabIndex = 3
        Me.txtMessageText.TabStop = False
        Me.txtMessageText.Text = "TextBox1"
        '
        'fMessageBox
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 269)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtMessageText)
        Me.Controls.Add(Me.picMessageIcon)
        Me.Controls.Add(Me.pnlButtons)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fMessageBox"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "fMessageBox"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
