Imports System.Xml
Imports Cyrino.Info
Imports Dratalia.SharedResources

''' <summary>
''' Configures a prompt: the user picks one of the workbook's references and one of its
''' dimensions, whose values the prompt will offer (DrataliaPromptConfiguration).
''' </summary>
Public Class DimensionPrompt

    Private ReadOnly _functions As Functions
    Private ReadOnly _references As New List(Of XmlNode)

    Public ReadOnly Property ReferenceSelected() As String
        Get
            Return cboReference.Text
        End Get
    End Property

    Public ReadOnly Property DimensionSelected() As SelectedDimension
        Get
            Return New SelectedDimension(CType(lstDimensions.SelectedItem, ColumnInfo))
        End Get
    End Property

    ''' <summary>
    ''' The chosen dimension as the prompt configuration records it: ColumnName is the name the
    ''' formulas and prompts use ("source.field"), ColumnDescriptiveName the label.
    ''' </summary>
    Public Class SelectedDimension
        Public ReadOnly Property ColumnName As String
        Public ReadOnly Property ColumnDescriptiveName As String

        Friend Sub New(column As ColumnInfo)
            ColumnName = column.ColumnFullName_SourceAndField
            ColumnDescriptiveName = column.ColumnDescriptiveName
        End Sub
    End Class

    ''' <summary>
    ''' referencesAsXml holds the workbook's references: &lt;refs&gt;&lt;ref cat env dims name/&gt;&lt;/refs&gt;.
    ''' </summary>
    Public Sub New(ByVal funcs As Functions, ByVal referencesAsXml As String)
        ' This call is required by the designer.
        InitializeComponent()
        _functions = funcs

        Dim referencesDoc As New XmlDocument
        referencesDoc.LoadXml(referencesAsXml)
        For Each node As XmlNode In referencesDoc.SelectNodes("//ref")
            _references.Add(node)
            cboReference.Items.Add(node.Attributes.GetNamedItem("name").Value)
        Next
    End Sub

    Private Sub DimensionPrompt_Load(sender As Object, e As EventArgs) Handles Me.Load
        TranslateForm()
        btnOK.Enabled = False
    End Sub

    Private Sub TranslateForm()
        Me.Text = SharedResourceManager.GetString("STR_PROMPT_2")
        lblReference.Text = SharedResourceManager.GetString("STR_REFERENCE", "", ":", "", "", "")
        btnOK.Text = SharedResourceManager.GetString("STR_OK")
        btnCancel.Text = SharedResourceManager.GetString("STR_CANCEL")
    End Sub

    ''' <summary>
    ''' Lists the dimensions of the chosen reference's process in its environment that have a
    ''' prompt, the ones DrataliaPrompt can offer; an unknown process lists none.
    ''' </summary>
    Private Sub cboReference_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboReference.SelectedIndexChanged
        lstDimensions.Items.Clear()
        If cboReference.SelectedIndex > -1 Then
            Dim reference As XmlNode = _references(cboReference.SelectedIndex)
            Me.Cursor = Cursors.WaitCursor
            For Each column As ColumnInfo In If(_functions.GetDimensionsList(reference.Attributes.GetNamedItem("cat").Value, reference.Attributes.GetNamedItem("env").Value), New ColumnInfo() {})
                If column.IsPromptable Then lstDimensions.Items.Add(column)
            Next
            Me.Cursor = Cursors.Default
        End If
        btnOK.Enabled = False
    End Sub

    Private Sub lstDimensions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstDimensions.SelectedIndexChanged
        btnOK.Enabled = lstDimensions.SelectedIndex > -1
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
