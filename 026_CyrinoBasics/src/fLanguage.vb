' Modal dialog for choosing the UI language from the list that ResourceLanguage builds. On load it
' preselects the language passed in, or the default language if none was passed. After OK,
' LanguageAbbrev holds the chosen abbreviation.
#Region "Namespace Cyrino.Basics"

#Region "Namespace Class fLanguage"

#Region "namespace Class fLanguage"

Friend Class fLanguage

    Private msLanguageAbbrev As String = String.Empty

    Public Sub New()
        InitializeComponent()
    End Sub

    Public ReadOnly Property LanguageAbbrev() As String
        Get
            Return msLanguageAbbrev
        End Get
    End Property

    ''' <summary>
    ''' Gives the abbreviation to preselect. The parameterless constructor leaves it empty, which
    ''' means the default language.
    ''' </summary>
    Public Sub New(ByVal psLanguageAbbrev As String)
        Me.New()

        msLanguageAbbrev = psLanguageAbbrev

    End Sub

    Private Sub fLanguage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'load languages list
        lstLanguages.DataSource = ResourceLanguage.GetResourceLanguages
        lstLanguages.DisplayMember = "LanguageSelectionText"
        lstLanguages.ValueMember = "LanguageAbbreviation"

        'get the ResourceLanguage currently used
        Dim loCurrentLanguage As ResourceLanguage
        If LanguageAbbrev.Length > 0 Then
            loCurrentLanguage = New ResourceLanguage(LanguageAbbrev)
        Else
            loCurrentLanguage = New ResourceLanguage(Constants.DefaultLanguage)
        End If
        ' Matches by abbreviation only, through ResourceLanguage.Equals. If nothing matches, the
        ' list keeps its own initial selection.
        For Each loResLang As ResourceLanguage In Me.lstLanguages.Items
            If Not ResourceLanguage.Equals(loResLang, loCurrentLanguage) Then Continue For
            lstLanguages.SelectedItem = loResLang
            Return
        Next

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' With no selection, the result falls back to Constants.DefaultLanguage.
        If lstLanguages.SelectedItem Is Nothing Then
            msLanguageAbbrev = Constants.DefaultLanguage
        Else
            msLanguageAbbrev = DirectCast(lstLanguages.SelectedItem, ResourceLanguage).LanguageAbbreviation
        End If

        ' Setting DialogResult closes a dialog shown with ShowDialog. If the user closes it
        ' another way, msLanguageAbbrev keeps the value passed in.
        Me.DialogResult = DialogResult.OK

    End Sub


End Class

#End Region

#End Region

#End Region
