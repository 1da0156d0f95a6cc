''' <summary>
''' A text box that can be marked as required. When it is, an error icon showing RequiredFieldText
''' appears beside it while Text is empty. The RequiredField setter creates the error provider when
''' the flag is turned on, and clears and disposes it when the flag is turned off, so the provider
''' exists whenever the flag is set. OnValidated and IsValid both apply the check only when the box
''' is editable, enabled and visible; otherwise IsValid returns True. The icon changes only on
''' validation or on reading IsValid, and a Text of one space has length 1 and so passes.
''' </summary>
Public Class TextBox
    Inherits System.Windows.Forms.TextBox

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub 'New

    Private mbRequiredField As Boolean
    Private moErrorProvider As System.Windows.Forms.ErrorProvider

    Private msRequiredFieldText As String = "Required Field"
    Public Property RequiredFieldText() As String
        Get
            Return msRequiredFieldText
        End Get
        Set(value As String)
            msRequiredFieldText = value
        End Set
    End Property

    Public Property RequiredField() As Boolean
        Get
            Return mbRequiredField
        End Get
        Set(ByVal Value As Boolean)
            mbRequiredField = Value

            If Value Then
                If moErrorProvider Is Nothing Then moErrorProvider = New System.Windows.Forms.ErrorProvider
            Else
                If Not moErrorProvider Is Nothing Then
                    moErrorProvider.SetError(Me, String.Empty)
                    moErrorProvider.Dispose()
                    moErrorProvider = Nothing
                End If
            End If
        End Set
    End Property

    Protected Overrides Sub OnValidated(ByVal e As System.EventArgs)
        If RequiredField AndAlso Not Me.ReadOnly AndAlso Enabled AndAlso Visible Then

            If Text.Length > 0 Then
                moErrorProvider.SetError(Me, String.Empty)
            Else
                moErrorProvider.SetError(Me, RequiredFieldText)
            End If
        End If
        MyBase.OnValidated(e)
    End Sub

    Public ReadOnly Property IsValid() As Boolean
        Get
            If RequiredField AndAlso Not Me.ReadOnly AndAlso Enabled AndAlso Visible Then
                OnValidated(New System.EventArgs)
                Return Text.Length > 0
            Else
                Return True
            End If
        End Get
    End Property
End Class
