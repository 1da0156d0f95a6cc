' A drop-down that can be marked as required. When it is, an error icon showing RequiredFieldText
' appears beside it while no item is selected. The RequiredField setter creates or disposes the
' error provider. OnValidated, IsValid and the selection-change handler each apply the same check,
' but only while the control is enabled and visible.
Imports System.ComponentModel
Public Class ComboBox
    Inherits System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Runs the parameterless constructor first, then registers the control in the given container.
    ''' </summary>
    Public Sub New(ByVal Container As IContainer)
        MyClass.New()

        Container.Add(Me)
    End Sub 'New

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
        If RequiredField AndAlso Enabled AndAlso Visible Then

            ' A SelectedIndex of -1 means no item is chosen, so the error text is shown; any index
            ' of 0 or above clears it.
            If SelectedIndex > -1 Then
                moErrorProvider.SetError(Me, String.Empty)
            Else
                moErrorProvider.SetError(Me, RequiredFieldText)
            End If
        End If

        MyBase.OnValidated(e)
    End Sub

    Public ReadOnly Property IsValid() As Boolean
        Get
            If RequiredField AndAlso Enabled AndAlso Visible Then
                ' Runs the same check so the icon matches the returned result; this also raises
                ' the Validated event.
                OnValidated(New System.EventArgs)
                Return SelectedIndex > -1
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' Refreshes the icon as soon as the selection changes, instead of waiting for validation.
    ''' </summary>
    Private Sub ComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Me.SelectedIndexChanged
        If RequiredField AndAlso Enabled AndAlso Visible Then

            If SelectedIndex > -1 Then
                moErrorProvider.SetError(Me, String.Empty)
            Else
                moErrorProvider.SetError(Me, RequiredFieldText)
            End If
        End If
    End Sub
End Class
