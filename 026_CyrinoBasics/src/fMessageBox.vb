' Replaces the standard message box with a form whose button captions come from the shared
' resource manager and whose size follows its text. Show fills the private properties in a fixed
' order. The text setter measures and sizes the text box, and the buttons setter adds named
' buttons that the default-button setter then looks up. The icon setter sizes the picture, and the
' options setter applies right-to-left settings. ResizeForm then lays everything out from those
' sizes. Each button handler sets DialogResult, which ends the modal loop and becomes Show's
' return value.
#Region "Namespace Cyrino.Basics"

#Region "Namespace Class fMessageBox"

#Region "namespace Class fMessageBox"

Friend Class fMessageBox

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Private Constants"

    ''' <summary>
    ''' Buttons are 75 by 23 pixels with 10-pixel gaps. The text box grows to at most 640 by 480
    ''' before it scrolls.
    ''' </summary>
    Private Const BUTTONWIDTH As Integer = 75
    Private Const BUTTONHEIGHT As Integer = 23
    Private Const CONTROLSPACER As Integer = 10
    Private Const MAXTEXTBOXHEIGHT As Integer = 480
    Private Const MAXTEXTBOXWIDTH As Integer = 640

#End Region

#Region "Stronger Typed Simulated MessageBox Functions"

    Public Shared Function Show(ByVal owner As IWin32Window, ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal defaultButton As MessageBoxDefaultButton, ByVal options As MessageBoxOptions) As DialogResult
        Dim lRV As DialogResult

        Dim myMessageBox As New fMessageBox

        myMessageBox.MessageText = text
        myMessageBox.MessageCaption = caption
        ' Buttons must exist before MessageDefaultButton is set, because that setter finds them by
        ' name.
        myMessageBox.MessageButtons = buttons
        myMessageBox.MessageIcon = icon
        myMessageBox.MessageDefaultButton = defaultButton
        myMessageBox.MessageOptions = options

        ' Runs after every setter, so the text box, icon and button panel sizes it reads are
        ' final.
        myMessageBox.ResizeForm()

        ' An exception while showing is swallowed. lRV then keeps its initial value,
        ' DialogResult.None.
        Try
            ' With an owner, the dialog is modal to that window; without one, it is shown on its
            ' own.
            If owner Is Nothing Then
                myMessageBox.ShowDialog()
                lRV = myMessageBox.DialogResult
            Else
                myMessageBox.ShowDialog(owner)
                lRV = myMessageBox.DialogResult
            End If

        Catch ex As Exception


        Finally
            ' The form is disposed in every case, after its DialogResult has been read.
            myMessageBox.Dispose()
        End Try

        Return lRV
    End Function
#End Region

#Region "Sizes and scales form with objects within the form dynamically"

    ''' <summary>
    ''' Uses a 20-pixel margin on every side and a 20-pixel gap between the content and the button
    ''' panel.
    ''' </summary>
    Private Sub ResizeForm()

        Dim lDeskTopWidth As Integer
        Dim lDeskTopHeight As Integer

        ' Example: text 300x60, icon 32x32 and panel 160x23 give a content width of max(160,
        ' 300+32+10) = 342. The height is max(23+32+20, 23+60+20) = 103. The client area becomes
        ' 382 by 143.
        lDeskTopWidth = Math.Max(pnlButtons.Width, txtMessageText.Width + picMessageIcon.Width + CONTROLSPACER)
        lDeskTopHeight = Math.Max(pnlButtons.Height + picMessageIcon.Height + 20, pnlButtons.Height + txtMessageText.Height + 20)

        ' Adding the difference between the outer size and the client size leaves room for the
        ' border and title bar.
        Me.Width = lDeskTopWidth + 40 + (Me.Width - Me.ClientSize.Width)
        Me.Height = lDeskTopHeight + 40 + (Me.Height - Me.ClientSize.Height)

        ' Centres the panel and puts its bottom 20 pixels above the client bottom. With the
        ' example above, it lands at (111, 100).
        pnlButtons.Location = New Point((ClientSize.Width - pnlButtons.Width) \ 2, ClientSize.Height - 20 - pnlButtons.Height)

        ' Without an icon, only the text is placed, at the top margin, and the vertical centring
        ' at the end is skipped.
        If MessageIcon = MessageBoxIcon.None Then

            ' Only RightAlign moves the text here; RtlReading alone leaves it at the left margin.
            If MessageOptions <> 0 AndAlso (MessageOptions And MessageBoxOptions.RightAlign) = MessageBoxOptions.RightAlign Then
                txtMessageText.Location = New Point(ClientSize.Width - 20 - txtMessageText.Width, 20)
            Else
                txtMessageText.Location = New Point(20, 20)
            End If
            Return

        ElseIf MessageOptions <> 0 AndAlso ((MessageOptions And MessageBoxOptions.RightAlign) = MessageBoxOptions.RightAlign Or (MessageOptions And MessageBoxOptions.RtlReading) = MessageBoxOptions.RtlReading) Then

            ' With both RightAlign and RtlReading, the icon goes to the right margin and the text
            ' ends 10 pixels left of it.
            If (MessageOptions And MessageBoxOptions.RightAlign) = MessageBoxOptions.RightAlign And (MessageOptions And MessageBoxOptions.RtlReading) = MessageBoxOptions.RtlReading Then
                picMessageIcon.Location = New Point(ClientSize.Width - 20 - picMessageIcon.Width, 20)
                txtMessageText.Left = picMessageIcon.Left - CONTROLSPACER - txtMessageText.Width
            ElseIf (MessageOptions And MessageBoxOptions.RightAlign) = MessageBoxOptions.RightAlign Then
                picMessageIcon.Location = New Point(20, 20)
                txtMessageText.Left = ClientSize.Width - 20 - txtMessageText.Width
            Else
                ' RtlReading alone mirrors the layout, with the icon on the right and the text to
                ' its left.
                picMessageIcon.Location = New Point(ClientSize.Width - 20 - picMessageIcon.Width, 20)
                txtMessageText.Left = picMessageIcon.Left - txtMessageText.Width - CONTROLSPACER
            End If

        Else
            ' picMessageIcon and txtMessageText
            picMessageIcon.Location = New Point(20, 20)
            ' In the left-to-right layout, the text starts 10 pixels after the icon's right edge.
            txtMessageText.Left = picMessageIcon.Left + picMessageIcon.Width + CONTROLSPACER

        End If

        ' A taller icon centres the text against it. An icon 32 high and text 14 high give Top =
        ' 20 + 18 \ 2 = 29.
        If picMessageIcon.Height > txtMessageText.Height Then
            txtMessageText.Top = picMessageIcon.Top + (picMessageIcon.Height - txtMessageText.Height) \ 2
        Else
            txtMessageText.Top = 20
        End If

    End Sub

#End Region

#Region "Private Properties"

    Private msMessageText As String
    Private Property MessageText() As String
        Get
            Return msMessageText
        End Get
        Set(ByVal Value As String)
            msMessageText = Value
            ' Assigning the text immediately resizes the text box to fit it.
            txtMessageText.Text = Value
            TextBoxSizer(txtMessageText)
        End Set
    End Property

    Private msMessageCaption As String
    Private Property MessageCaption() As String
        Get
            Return msMessageCaption
        End Get
        Set(ByVal Value As String)

            msMessageCaption = Value

            ' A null or empty caption shows a single space as the title.
            If Not String.IsNullOrEmpty(Value) Then
                Me.Text = Value
            Else
                Me.Text = " "
            End If

        End Set
    End Property

    Private Sub AddButton(ByVal index As Integer, ByVal text As String, ByVal ObjectAsDelegate As EventHandler)
        Dim myButton As New Button

        ' The names btn0, btn1 and btn2 are what MessageDefaultButton searches for.
        myButton.Name = "btn" & index
        myButton.Text = text
        myButton.Visible = True
        myButton.Size = New Size(BUTTONWIDTH, BUTTONHEIGHT)
        ' The panel width is computed before this button is added. With n buttons already present,
        ' it becomes (n+1)*75 + n*10, which is 245 for the third button.
        pnlButtons.Size = New Size((pnlButtons.Controls.Count + 1) * BUTTONWIDTH + pnlButtons.Controls.Count * CONTROLSPACER, BUTTONHEIGHT)
        ' Each slot is 85 pixels (the 75-pixel width plus the 10-pixel gap). The third button sits
        ' at 170 and ends at 245, the panel's right edge.
        myButton.Location = New Point(index * 85, 0)

        AddHandler myButton.Click, ObjectAsDelegate

        pnlButtons.Controls.Add(myButton)

    End Sub

    Private miMessageButtons As MessageBoxButtons
    Private Property MessageButtons() As MessageBoxButtons
        Get
            Return miMessageButtons
        End Get
        Set(ByVal Value As MessageBoxButtons)

            miMessageButtons = Value

            ' The setter only adds buttons, so it expects an empty panel. Any value not listed
            ' gets a single OK button.
            Select Case Value

                Case MessageBoxButtons.OK
                    AddButton(0, Dratalia.SharedResources.SharedResourceManager.GetString("STR_OK"), AddressOf PressedOK)

                Case MessageBoxButtons.OKCancel
                    AddButton(0, Dratalia.SharedResources.SharedResourceManager.GetString("STR_OK"), AddressOf PressedOK)
                    AddButton(1, Dratalia.SharedResources.SharedResourceManager.GetString("STR_CANCEL"), AddressOf PressedCancel)

                Case MessageBoxButtons.AbortRetryIgnore
                    AddButton(0, Dratalia.SharedResources.SharedResourceManager.GetString("STR_ABORT"), AddressOf PressedAbort)
                    AddButton(1, Dratalia.SharedResources.SharedResourceManager.GetString("STR_RETRY"), AddressOf PressedRetry)
                    AddButton(2, Dratalia.SharedResources.SharedResourceManager.GetString("STR_IGNORE"), AddressOf PressedIgnore)

                Case MessageBoxButtons.RetryCancel
                    AddButton(0, Dratalia.SharedResources.SharedResourceManager.GetString("STR_RETRY"), AddressOf PressedRetry)
                    AddButton(1, Dratalia.SharedResources.SharedResourceManager.GetString("STR_CANCEL"), AddressOf PressedCancel)

                Case MessageBoxButtons.YesNo
                    AddButton(0, Dratalia.SharedResources.SharedResourceManager.GetString("STR_YES"), AddressOf PressedYes)
                    AddButton(1, Dratalia.SharedResources.SharedResourceManager.GetString("STR_NO"), AddressOf PressedNo)

                Case MessageBoxButtons.YesNoCancel
                    AddButton(0, Dratalia.SharedResources.SharedResourceManager.GetString("STR_YES"), AddressOf PressedYes)
                    AddButton(1, Dratalia.SharedResources.SharedResourceManager.GetString("STR_NO"), AddressOf PressedNo)
                    AddButton(2, Dratalia.SharedResources.SharedResourceManager.GetString("STR_CANCEL"), AddressOf PressedCancel)

                Case Else
                    AddButton(0, Dratalia.SharedResources.SharedResourceManager.GetString("STR_OK"), AddressOf PressedOK)

            End Select

        End Set
    End Property

    Private miMessageIcon As MessageBoxIcon
    Private Property MessageIcon() As MessageBoxIcon

        Get
            Return miMessageIcon
        End Get
        Set(ByVal Value As MessageBoxIcon)

            miMessageIcon = Value

            ' None gives a zero-size picture, which ResizeForm uses to drop the icon column. Any
            ' other value starts at 32 by 32.
            If miMessageIcon = MessageBoxIcon.None Or miMessageIcon = MessageBoxIcon.None Then
                picMessageIcon.Size = New Size(0, 0)
            Else
                picMessageIcon.Size = New Size(32, 32)
            End If

            ' Error and Hand share Stop's value, Exclamation shares Warning's and Asterisk shares
            ' Information's, so they reuse those images. A value with no image collapses the
            ' picture back to zero size.
            Select Case Value

                Case MessageBoxIcon.Information
                    picMessageIcon.Image = Resources.GetImage("CALTETIX034")

                Case MessageBoxIcon.Stop
                    picMessageIcon.Image = Resources.GetImage("CALTETIX035")

                Case MessageBoxIcon.Warning
                    picMessageIcon.Image = Resources.GetImage("CALTETIX033")

                Case MessageBoxIcon.Question
                    picMessageIcon.Image = Resources.GetImage("CALTETIX036")

                Case Else
                    picMessageIcon.Size = New Size(0, 0)

            End Select

        End Set

    End Property

    Private miMessageDefaultButton As MessageBoxDefaultButton
    Private Property MessageDefaultButton() As MessageBoxDefaultButton

        Get
            Return miMessageDefaultButton
        End Get
        Set(ByVal Value As MessageBoxDefaultButton)

            miMessageDefaultButton = Value

            Dim ctrButton As Control


            ' Selects the button with the matching name. Asking for Button2 or Button3 when fewer
            ' buttons exist selects nothing.
            Select Case Value

                Case MessageBoxDefaultButton.Button1
                    For Each ctrButton In pnlButtons.Controls
                        If ctrButton.Name = "btn0" Then CType(ctrButton, Button).Select()
                    Next

                Case MessageBoxDefaultButton.Button2
                    For Each ctrButton In pnlButtons.Controls
                        If ctrButton.Name = "btn1" Then CType(ctrButton, Button).Select()
                    Next


                Case MessageBoxDefaultButton.Button3
                    For Each ctrButton In pnlButtons.Controls
                        If ctrButton.Name = "btn2" Then CType(ctrButton, Button).Select()
                    Next

            End Select

        End Set

    End Property

    Private miMessageOptions As MessageBoxOptions

    Private Property MessageOptions() As MessageBoxOptions
        Get
            Return miMessageOptions
        End Get
        Set(ByVal Value As MessageBoxOptions)

            miMessageOptions = Value

            ' With no options set, the form keeps its left-to-right defaults.
            If Value = 0 Then Return

            ' Both flags together mirror the whole form. RightAlign alone only right-aligns the
            ' text. RtlReading alone mirrors the form and also right-aligns the text.
            If (Value And MessageBoxOptions.RightAlign) = MessageBoxOptions.RightAlign And (Value And MessageBoxOptions.RtlReading) = MessageBoxOptions.RtlReading Then
                Me.RightToLeft = RightToLeft.Yes

            ElseIf (Value And MessageBoxOptions.RightAlign) = MessageBoxOptions.RightAlign Then
                txtMessageText.TextAlign = HorizontalAlignment.Right

            ElseIf (Value And MessageBoxOptions.RtlReading) = MessageBoxOptions.RtlReading Then
                Me.RightToLeft = RightToLeft.Yes
                txtMessageText.TextAlign = HorizontalAlignment.Right

            End If

        End Set

    End Property

#End Region

#Region "TextBoxSizer helper tool"

    ''' <summary>
    '''   TextBoxSizer
    ''' </summary>
    ''' <param name="txt"></param>
    ''' <remarks></remarks>
    Private Sub TextBoxSizer(ByVal txt As TextBox)

        'LOCAL VARIABLES

        ' TotalHeight first counts the extra lines created by wrapping,
        ' then holds the resulting height of the textbox
        Dim lMyTotalHeight As Integer = 0
        ' MaxWidth will store the total width of the textbox  (longest line determines this)
        Dim lMyMaxWidth As Integer
        ' MaxHeight will store the height of one line
        Dim lMyMaxHeight As Integer

        ' TextSize object will store temp height/width of each line
        ' of the textbox selected in the loop below
        Dim lMyTextSize As SizeF
        ' TextLine is part of the ForEach Loop over the lines in textbox
        Dim lMyTextLine As String

        ' Create graphics object to measure the text's width
        ' and height.
        Dim gr As Graphics
        ' The width comes from the widest measured line. The height is the tallest line's height
        ' times the line count plus the extra lines that wrapping adds. Any failure leaves the
        ' text box at zero size.
        Try
            gr = CreateGraphics()
            Try
                lMyMaxWidth = 0
                lMyMaxHeight = 0
                ' Measure each line of text and keep the longest line.
                For Each lMyTextLine In txt.Lines
                    'foreach line of text get its size and store it in TextSize
                    lMyTextSize = gr.MeasureString(lMyTextLine, txt.Font)
                    'Keep track of the longest line in MaxWidth and the highest line in MaxHeight
                    lMyMaxWidth = Math.Max(lMyMaxWidth, CInt(lMyTextSize.Width))
                    lMyMaxHeight = Math.Max(lMyMaxHeight, CInt(lMyTextSize.Height))

                    ' Now if the Text to add is > than the textbox width, 
                    ' the text will be wrapped
                    ' add to # of lines for EACH multiple of the maximum width
                    ' taken by the line
                    lMyTotalHeight += CInt(lMyTextSize.Width) \ MAXTEXTBOXWIDTH
                Next

                ' increase the number of actual lines in the textbox by # of lines implicit in its width
                ' and multiply that total number by lMyMaxHeight to get its height 
                lMyTotalHeight = lMyMaxHeight * (txt.Lines.Length + lMyTotalHeight)

                ' Cap the height at a reasonable limit.
                If lMyTotalHeight > MAXTEXTBOXHEIGHT Then
                    ' Past 480 pixels, the height is clamped and a vertical scroll bar is shown.
                    ' The width check below depends on this scroll bar setting.
                    txt.ScrollBars = ScrollBars.Vertical
                    txt.Height = MAXTEXTBOXHEIGHT
                Else
                    txt.Height = lMyTotalHeight
                End If

                ' Cap the maximum width of the textbox.
                If lMyMaxWidth > MAXTEXTBOXWIDTH Then
                    If txt.ScrollBars = ScrollBars.Vertical Then
                        ' Widening by the scroll bar's width keeps the capped 640-pixel text area
                        ' from being narrowed by the bar.
                        txt.Width = MAXTEXTBOXWIDTH + SystemInformation.VerticalScrollBarWidth
                    Else
                        txt.Width = MAXTEXTBOXWIDTH
                    End If
                Else
                    txt.Width = lMyMaxWidth
                End If
            Catch ex As Exception
                txt.Width = 0
                txt.Height = 0
            End Try

        Catch ex As Exception
            txt.Width = 0
            txt.Height = 0
        Finally
            gr.Dispose()
        End Try

    End Sub

#End Region

#Region "Private Event Handlers"


#Region "Individual Event Handlers"


    ''' <summary>
    ''' Each handler sets DialogResult, which closes the modal form and becomes the value that Show
    ''' returns.
    ''' </summary>
    Private Sub PressedAbort(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = DialogResult.Abort
    End Sub

    Private Sub PressedCancel(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub PressedIgnore(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = DialogResult.Ignore
    End Sub

    Private Sub PressedNo(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = DialogResult.No
    End Sub

    Private Sub PressedNone(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = DialogResult.None
    End Sub

    Private Sub PressedOK(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub PressedRetry(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = DialogResult.Retry
    End Sub

    Private Sub PressedYes(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = DialogResult.Yes
    End Sub

#End Region

#End Region

End Class

#End Region

#End Region

#End Region
