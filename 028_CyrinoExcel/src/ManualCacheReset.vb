' Shows a dialog where the user chooses to clear cached process data for one reference or for all
' references, or to clear cached security data, and reports that choice to the caller once the
' dialog closes with OK. The constructor stores the reference XML and the environment entries. On
' load the form translates its captions, parses the XML into three index-aligned lists, binds the
' names to the combo box and then sets which controls are enabled. A left, right, right, left
' sequence of double-clicks on the form lets an OK with process data and no reference selected
' become a clear-everything request.
Imports Cyrino.Basics.Resources
Imports System.Xml
Imports Cyrino.Info
Imports Dratalia.SharedResources

Friend Class ManualCacheReset

    Public Enum ClearCacheTypes
        ProcessData
        SecurityData
        EveryThing
    End Enum
    Private _referencesAsXML As String
    Private _refList As List(Of String)
    Private _catList As List(Of String)
    Private _envList As List(Of String)
    Private _envSecurityList As List(Of EnvironmentInfo)
    ''' <summary>
    ''' Progress of the double-click sequence: 0, 25, 50, 75 and then 100. Any click out of order
    ''' returns it to 0.
    ''' </summary>
    Private _secretResetAll As Integer = 0

#Region "Properties"
    Public ReadOnly Property CacheTypeToClear As ClearCacheTypes
        Get
            ' Gives EveryThing only when the sequence has reached 100, process data is chosen and
            ' no reference is selected. This is the same test btnOK_Click uses to offer the full
            ' clear.
            If _secretResetAll = 100 And rdoCachedProcessData.Checked And cboReference.SelectedIndex = -1 Then
                Return ClearCacheTypes.EveryThing
            ElseIf rdoCachedProcessData.Checked Then
                Return ClearCacheTypes.ProcessData
            Else
                Return ClearCacheTypes.SecurityData
            End If
        End Get
    End Property
    Public ReadOnly Property RefreshExcelFormulas As Boolean
        Get
            Return chkRefreshFormulas.Checked
        End Get
    End Property
#End Region


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim msg As String
        ' A Yes closes the dialog with OK while the counter is still 100, so CacheTypeToClear
        ' reports EveryThing. A No resets the counter and falls through, and the empty selection
        ' then triggers the select-reference message.
        If _secretResetAll = 100 And rdoCachedProcessData.Checked And cboReference.SelectedIndex = -1 Then
            If MessageBox.Show("Clear the entire cache?", "Secret Cache Clearing", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, CType(0, MessageBoxOptions)) = Windows.Forms.DialogResult.Yes Then
                DialogResult = Windows.Forms.DialogResult.OK
                Exit Sub
            End If
            _secretResetAll = 0
        Else
            _secretResetAll = 0
        End If

        If rdoCachedProcessData.Checked Then

            If cboReference.SelectedIndex = -1 Then
                MessageBox.Show(SharedResourceManager.GetString("MSG_SELECT_REFERENCE_FOR_CACHE_RESET"), My.Application.Info.ProductName)
                Exit Sub
            Else
                ' The last index is the All entry that LoadReferences appends. For example, with
                ' three refs, indexes 0 to 2 are real references and index 3 asks for the
                ' reset-all confirmation.
                If cboReference.SelectedIndex = _refList.Count - 1 Then
                    msg = SharedResourceManager.GetString("MSG_RESET_ALL_CACHE_CONFIRMATION")
                Else
                    msg = SharedResourceManager.GetString("MSG_RESET_CACHE_CONFIRMATION", "", "", cboReference.SelectedValue.ToString, "", "")
                End If

                ' DialogResult is set only on OK, so Cancel leaves the form open for another
                ' choice.
                If MessageBox.Show(msg, My.Application.Info.ProductName, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2, CType(0, MessageBoxOptions)) = Windows.Forms.DialogResult.OK Then
                    DialogResult = Windows.Forms.DialogResult.OK
                End If
            End If
        Else
            msg = SharedResourceManager.GetString("MSG_RESET_SECURITY_CACHE_CONFIRMATION2", "", "", "", "", "")
            If MessageBox.Show(msg, My.Application.Info.ProductName, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2, CType(0, MessageBoxOptions)) = Windows.Forms.DialogResult.OK Then
                DialogResult = Windows.Forms.DialogResult.OK
            End If
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub LoadReferences()
        Dim xmldoc As New XmlDocument
        xmldoc.LoadXml(_referencesAsXML)

        ' Selects ref elements at any depth. Each one needs name, cat and env attributes,
        ' otherwise GetNamedItem returns Nothing and reading Value throws.
        Dim xmlNodes As XmlNodeList = xmldoc.SelectNodes("//ref")

        For Each xmlNode As XmlNode In xmlNodes
            ' The three lists are filled together so that one combo index addresses the same entry
            ' in each.
            _refList.Add(xmlNode.Attributes.GetNamedItem("name").Value)
            _catList.Add(xmlNode.Attributes.GetNamedItem("cat").Value)
            _envList.Add(xmlNode.Attributes.GetNamedItem("env").Value)
        Next
        _refList.Add(SharedResourceManager.GetString("STR_ALL"))
        ' The All entry carries "-1" as both its catalog ID and its environment key.
        _catList.Add("-1")
        _envList.Add("-1")
        cboReference.DataSource = _refList
        ' Starting with no selection forces an explicit pick before a process-data reset is
        ' accepted.
        cboReference.SelectedIndex = -1 'Default to nothing
    End Sub

    Private Sub DimensionPrompt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TranslateForm()

        ' LoadReferences must bind the list before SetupUI, because SetupUI may clear the combo
        ' selection.
        LoadReferences()
        SetupUI()
    End Sub

    Private Sub TranslateForm()
        Me.Text = SharedResourceManager.GetString("STR_SELECT_PROCESS_FOR_CACHE_RESET")
        lblReferences.Text = SharedResourceManager.GetString("STR_REFERENCE", "", ":", "", "", "")

        btnOK.Text = SharedResourceManager.GetString("STR_OK")
        btnCancel.Text = SharedResourceManager.GetString("STR_CANCEL")
        chkRefreshFormulas.Text = SharedResourceManager.GetString("STR_REFRESH_EXCEL_WORKBOOK")
        rdoCachedProcessData.Text = SharedResourceManager.GetString("STR_CACHED_PROCESS_DATA")
        rdoCachedSecurityData.Text = SharedResourceManager.GetString("STR_CACHED_SECURITY_DATA")
        chkReportingTree.Text = SharedResourceManager.GetString("STR_REPORTING_TREE")

    End Sub
    Public ReadOnly Property ReferenceSelected As String
        Get
            ' With a List(Of String) data source the selected value is the name string itself. A
            ' selection is needed, because the value is Nothing at index -1.
            Return cboReference.SelectedValue.ToString()
        End Get
    End Property

    Public ReadOnly Property CatalogProcessIDSelected As String
        Get
            ' Needs a selected reference, because List indexing at -1 throws. Selecting the
            ' security option, or taking the clear-everything path, leaves the index at -1.
            Return _catList.Item(cboReference.SelectedIndex)
        End Get
    End Property
    Public ReadOnly Property EnvironmentKeySelected As String
        Get
            ' An environment key applies only to process data, so security resets get an empty
            ' string.
            If rdoCachedProcessData.Checked Then
                Return _envList.Item(cboReference.SelectedIndex)
            Else
                Return String.Empty
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the internal list itself, with the trailing "-1" entry for All included.
    ''' </summary>
    Public ReadOnly Property GetCatalogProcessIDList As List(Of String)
        Get
            Return _catList
        End Get
    End Property
    Public ReadOnly Property GetEnvironmentKeyList As List(Of String)
        Get
            Return _envList
        End Get
    End Property


    Public Sub New(ByVal referencesAsXml As String, ByVal environmentList As Dictionary(Of String, EnvironmentInfo))
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        _referencesAsXML = referencesAsXml
        _refList = New List(Of String)
        _catList = New List(Of String)
        _envList = New List(Of String)
        _envSecurityList = New List(Of EnvironmentInfo)

        ' Copies the entries in the dictionary's enumeration order.
        For Each envItem As EnvironmentInfo In environmentList.Values
            _envSecurityList.Add(envItem)
        Next
    End Sub

    Private Sub rdoCachedProcessData_Click(sender As Object, e As EventArgs) Handles rdoCachedProcessData.Click
        SetupUI()
    End Sub
    ''' <summary>
    ''' The reference picker is usable only for process data. Switching to security data clears the
    ''' selection so that no stale reference remains.
    ''' </summary>
    Private Sub SetupUI()
        lblReferences.Enabled = rdoCachedProcessData.Checked
        cboReference.Enabled = rdoCachedProcessData.Checked
        If rdoCachedSecurityData.Checked Then
            cboReference.SelectedIndex = -1
        End If
    End Sub
    Private Sub rdoCachedSecurityData_CheckedChanged(sender As Object, e As EventArgs) Handles rdoCachedSecurityData.CheckedChanged
        SetupUI()
    End Sub

    Private Sub ManualCacheReset_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDoubleClick
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                ' A left double-click starts the sequence at 0 and completes it at 75, giving 100.
                Select Case _secretResetAll
                    Case 0
                        _secretResetAll = 25
                    Case 75
                        _secretResetAll = 100
                    Case Else
                        _secretResetAll = 0
                End Select
            Case Windows.Forms.MouseButtons.Right
                ' Right double-clicks advance the sequence from 25 to 50 and from 50 to 75. Any
                ' other button leaves the value unchanged.
                Select Case _secretResetAll
                    Case 25
                        _secretResetAll = 50
                    Case 50
                        _secretResetAll = 75
                    Case Else
                        _secretResetAll = 0
                End Select
        End Select
    End Sub
End Class
