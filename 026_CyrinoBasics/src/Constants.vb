''' <summary>
''' Values shared by the add-in's parts. All but AllIndicator carry the values of
''' BICoreModels.BIConstants (024). The three language lists are matched by position.
''' </summary>
Public Class Constants

    Public Shared ReadOnly XmlIso8859 As String = "<?xml version='1.0' encoding='utf-8' ?>"
    ''' <summary>
    ''' One cyrino.&lt;abbreviation&gt;.resources file must sit beside the assembly for each entry.
    ''' </summary>
    Public Shared ReadOnly LanguageAbbrevList As String = "EN,FR,DE,ES,ZH,ZH-HK,PT-PT,TR-TR,IT,CA-ES"
    Public Shared ReadOnly LanguageList As String = "English,French"
    Public Shared ReadOnly LanguageInstrList As String = "Calsadex language,Langage du logiciel Dratalia"
    Public Shared ReadOnly DefaultLanguage As String = "EN"
    ''' <summary>
    ''' Relative to HKEY_CURRENT_USER.
    ''' </summary>
    Public Shared ReadOnly UserRegistrySettingKey As String = "SOFTWARE\Cyrino"
    ''' <summary>
    ''' The logical-not sign.
    ''' </summary>
    Public Shared ReadOnly NotLogicalOperatorSymbol As String = ChrW(&HAC)
    Public Shared ReadOnly BlankIndicator As String = "*BLANK"
    Public Shared ReadOnly NullIndicator As String = "*NULL"
    ''' <summary>
    ''' What a prompt dialog returns when it is closed with OK and nothing selected, meaning every
    ''' value. Written in the style of the blank and null markers.
    ''' </summary>
    Public Shared ReadOnly AllIndicator As String = "*ALL"

End Class
