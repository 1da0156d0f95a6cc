' Shows a preferences dialog whose checkbox controls taskbar notification popups and is backed by
' a registry setting. The constructor loads the checkbox from the registry and enables the
' advanced button only for a security officer. Load translates the captions, and Close writes the
' checkbox back to the registry and returns OK.
Imports Cyrino.Basics
Imports Dratalia.SharedResources

Public Class Preferences

    Public ReadOnly Property TaskbarNotificationMessagesDisabled As Boolean
        Get
            ' Reads the checkbox live, so after the dialog closes it reports the last choice
            ' whether or not Close saved it.
            Return chkDisablePopupMessages.Checked
        End Get
    End Property

    Public ReadOnly Property LanguageUpdated As Boolean
        Get
            Return _languageUpdated
        End Get
    End Property
    Private _languageUpdated As Boolean = False

    Private Sub TranslateForm()

        Me.Text = SharedResourceManager.GetString("STR_DRATALIA_ADD_IN_FOR_EXCEL_PREFERENCES")
        chkDisablePopupMessages.Text = SharedResourceManager.GetString("STR_DISABLE_TASKBAR_NOTIFICATION_MESSAGES")
        btnClose.Text = SharedResourceManager.GetString("STR_CLOSE")
        btnAdvanced.Text = SharedResourceManager.GetString("STR_ADVANCED", "", "...", "", "", "")

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click

        ' The registry is updated only here, so closing the form any other way leaves the stored
        ' preference unchanged.
        RegistrySettings.TaskbarNotificationMessagesDisabledPreference = chkDisablePopupMessages.Checked

        DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    Private _funcs As Functions

    Public Sub New(funcs As Functions, isSecurityOfficer As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        chkDisablePopupMessages.Checked = RegistrySettings.TaskbarNotificationMessagesDisabledPreference

        btnAdvanced.Enabled = isSecurityOfficer

        _funcs = funcs
    End Sub

    Private Sub Preferences_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TranslateForm()
    End Sub

    Private Sub btnAdvanced_Click(sender As Object, e As EventArgs) Handles btnAdvanced.Click

    End Sub
End Class
