''' <summary>
''' The add-in's status window. The user can turn its taskbar notifications off in Preferences;
''' ShowPreferences passes the choice on here.
''' </summary>
Public Class fStatusDisplay

    Public Property TaskbarNotificationMessagesDisabled As Boolean

End Class
