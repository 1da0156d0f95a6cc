''' <summary>
''' Shared properties store per-user preferences as named registry values under the single key
''' Constants.UserRegistrySettingKey, and the class keeps no instance state. Each getter reads one
''' named value through LibraryFunctions.RegistryFunctions.ReadFromRegistry, and each setter writes
''' the same name back through WriteToRegistry. The string properties turn a Nothing read into
''' String.Empty and otherwise call ToString, so callers never receive Nothing, while the one
''' Boolean property turns Nothing into False. Nothing is cached, so every Get goes to the registry
''' and a Set is seen by the next Get, with no required call order.
''' </summary>
Public Class RegistrySettings

#Region "Language"
    Public Shared Property LanguagePreference() As String
        Get
            ' The value name "Language" must match the name used by the setter below, or reads
            ' would stop seeing written values.
            Dim LanguagePreferenceValue As Object = LibraryFunctions.RegistryFunctions.ReadFromRegistry(Constants.UserRegistrySettingKey, "Language", "")
            If LanguagePreferenceValue Is Nothing Then
                Return String.Empty
            Else
                ' ToString is applied to whatever object comes back, so a stored value that is not
                ' a string is still returned as its text form.
                Return LanguagePreferenceValue.ToString()
            End If
        End Get
        Set(value As String)
            LibraryFunctions.RegistryFunctions.WriteToRegistry(Constants.UserRegistrySettingKey, "Language", value)
        End Set
    End Property
#End Region

#Region "Messages Preferences"
    Public Shared Property TaskbarNotificationMessagesDisabledPreference() As Boolean
        Get
            Dim TaskbarNotificationMessagesDisabledPreferenceValue As Object = LibraryFunctions.RegistryFunctions.ReadFromRegistry(Constants.UserRegistrySettingKey, "TaskbarNotificationMessagesDisabled", False)
            If TaskbarNotificationMessagesDisabledPreferenceValue Is Nothing Then
                Return False
            Else
                ' CType on an Object uses Visual Basic's runtime conversion, so a stored "True"
                ' string or a nonzero number gives True, while text that is not a Boolean raises
                ' InvalidCastException instead of falling back to False.
                Return CType(TaskbarNotificationMessagesDisabledPreferenceValue, Boolean)
            End If
        End Get
        Set(value As Boolean)
            LibraryFunctions.RegistryFunctions.WriteToRegistry(Constants.UserRegistrySettingKey, "TaskbarNotificationMessagesDisabled", value)
        End Set
    End Property
#End Region

#Region "Resource Log"
    Public Shared Property ResourceLog() As String
        Get
            Dim ResourceLogValue As Object = LibraryFunctions.RegistryFunctions.ReadFromRegistry(Constants.UserRegistrySettingKey, "ResourceLog", "")
            If ResourceLogValue Is Nothing Then
                Return String.Empty
            Else
                Return ResourceLogValue.ToString()
            End If
        End Get
        Set(value As String)
            LibraryFunctions.RegistryFunctions.WriteToRegistry(Constants.UserRegistrySettingKey, "ResourceLog", value)
        End Set
    End Property

#End Region

#Region "Environments"
    Public Shared Property CentralPointEnvironmentDefinition() As String
        Get
            ' The stored value name "EnvironmentsURLLocation" differs from the property name, and
            ' any other code reading this setting directly must use the stored name.
            Dim CentralPointEnvironmentDefinitionValue As Object = LibraryFunctions.RegistryFunctions.ReadFromRegistry(Constants.UserRegistrySettingKey, "EnvironmentsURLLocation", "")
            If CentralPointEnvironmentDefinitionValue Is Nothing Then
                Return String.Empty
            Else
                Return CentralPointEnvironmentDefinitionValue.ToString()
            End If
        End Get
        Set(value As String)
            LibraryFunctions.RegistryFunctions.WriteToRegistry(Constants.UserRegistrySettingKey, "EnvironmentsURLLocation", value)
        End Set
    End Property
#End Region


#Region "Excel Central Point Settings"

    ''' <summary>
    ''' The Excel properties use their own value names, separate from the environment definition
    ''' above, so setting one leaves the others unchanged.
    ''' </summary>
    Public Shared Property ExcelCentralPointURL() As String
        Get
            Dim ExcelCentralPointURLValue As Object = LibraryFunctions.RegistryFunctions.ReadFromRegistry(Constants.UserRegistrySettingKey, "ExcelCentralPointURL", "")
            If ExcelCentralPointURLValue Is Nothing Then
                Return String.Empty
            Else
                Return ExcelCentralPointURLValue.ToString()
            End If
        End Get
        Set(value As String)
            LibraryFunctions.RegistryFunctions.WriteToRegistry(Constants.UserRegistrySettingKey, "ExcelCentralPointURL", value)
        End Set
    End Property

    Public Shared Property ExcelCentralPointNickname() As String
        Get
            Dim ExcelCentralPointNicknameValue As Object = LibraryFunctions.RegistryFunctions.ReadFromRegistry(Constants.UserRegistrySettingKey, "ExcelCentralPointNickname", "")
            If ExcelCentralPointNicknameValue Is Nothing Then
                Return String.Empty
            Else
                Return ExcelCentralPointNicknameValue.ToString()
            End If
        End Get
        Set(value As String)
            LibraryFunctions.RegistryFunctions.WriteToRegistry(Constants.UserRegistrySettingKey, "ExcelCentralPointNickname", value)
        End Set
    End Property

#End Region

End Class
