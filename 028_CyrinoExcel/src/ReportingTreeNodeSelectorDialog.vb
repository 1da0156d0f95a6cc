' Lets the user pick one node from a reporting tree and exposes its id and text through two
' properties. The constructor translates the window, then builds the tree from a flat list of node
' records linked by parent id. It preselects the requested node or, failing that, the first root.
' The properties are set at preselection, on each mouse click and again from the tree's selection
' when OK is pressed, so a caller reads them after the dialog closes with OK.
Imports System.ComponentModel
Imports Cyrino.Info

Public Class ReportingTreeNodeSelectorDialog
    ''' <summary>
    ''' The order matters: the controls must exist before SetupWindow and BuildReportingTreeView use
    ''' them, and the preselection in BuildReportingTreeView gives the properties their starting
    ''' values.
    ''' </summary>
    Public Sub New(ByRef nodeList As List(Of ReportingTreeNodeInfo), selectedReportingTreeNodeId As String)
        Me.InitializeComponent()
        Me.SetupWindow()
        Me.BuildReportingTreeView(nodeList, selectedReportingTreeNodeId)
    End Sub

    ' Reporting tree node being selected
    Public Property ReportingTreeNodeId As String = ""

    Public Property ReportingTreeNodeText As String = ""

#Region "Event handlers"

    ''' <summary>
    ''' A mouse click updates both properties at once; on OK they are taken from the node selected
    ''' in the tree, however it was selected.
    ''' </summary>
    Private Sub ReportingTreeView_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles ReportingTreeView.NodeMouseClick
        ReportingTreeNodeId = e.Node.Tag
        ReportingTreeNodeText = e.Node.Text
    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        ' Reading the tree's selection here also covers selection by keyboard, which raises no
        ' NodeMouseClick event.
        If ReportingTreeView.SelectedNode IsNot Nothing Then
            ReportingTreeNodeId = ReportingTreeView.SelectedNode.Tag
            ReportingTreeNodeText = ReportingTreeView.SelectedNode.Text
        End If
        DialogResult = DialogResult.OK
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

#End Region

#Region "Form initialization"

    Private Sub SetupWindow()
        Me.Text = Dratalia.SharedResources.SharedResourceManager.GetString("STR_REPORTING_TREE_NODE_SELECTOR")
        WarningLabel.Text = Dratalia.SharedResources.SharedResourceManager.GetString("STR_REPORTING_TREE_NODE_NOT_FOUND")
        ' Shown later only when a requested id was given but is not in the list.
        WarningLabel.Hide()
        StartPosition = FormStartPosition.CenterParent
    End Sub

    ''' <summary>
    ''' Makes two passes over the list. The first creates a node for each record, keyed by id, so
    ''' the second pass can find a parent even when it comes after its child. A duplicate id makes
    ''' Dictionary.Add throw.
    ''' </summary>
    Private Sub BuildReportingTreeView(ByRef nodeList As List(Of ReportingTreeNodeInfo), selectedReportingTreeNodeId As String)
        Dim reportingTreeNodeList As Dictionary(Of String, TreeNode) = New Dictionary(Of String, TreeNode)
        Dim node As TreeNode = Nothing
        Dim parentTreeNode As TreeNode
        Dim selectedTreeNode As TreeNode

        If nodeList IsNot Nothing Then
            For Each nodeInfo In nodeList
                node = New TreeNode With {
                    .Text = nodeInfo.Description,
                    .Tag = nodeInfo.Id
                }

                reportingTreeNodeList.Add(nodeInfo.Id, node)
            Next

            For Each nodeInfo In nodeList
                node = reportingTreeNodeList.Item(nodeInfo.Id)
                If node IsNot Nothing Then
                    ' Node added to treeview
                    If nodeInfo.ParentId = "" Then
                        ReportingTreeView.Nodes.Add(node)
                    Else
                        ' Child node being added to its parent
                        parentTreeNode = Nothing
                        reportingTreeNodeList.TryGetValue(nodeInfo.ParentId, parentTreeNode)
                        ' A record whose parent id is not in the list is never added to the tree,
                        ' although it stays in the dictionary.
                        If parentTreeNode IsNot Nothing Then
                            parentTreeNode.Nodes.Add(node)
                        End If
                    End If
                End If
            Next
        End If

        ReportingTreeView.ExpandAll()
        selectedTreeNode = Nothing
        ' Select the treenode
        If selectedReportingTreeNodeId IsNot Nothing AndAlso reportingTreeNodeList.ContainsKey(selectedReportingTreeNodeId) Then
            selectedTreeNode = reportingTreeNodeList.Item(selectedReportingTreeNodeId)
        End If
        ' With no id or an unknown one, the first root is selected, and the warning appears only
        ' when an id was given but not found; an empty tree leaves nothing selected.
        If (selectedTreeNode Is Nothing) And (ReportingTreeView.Nodes.Count > 0) Then
            If selectedReportingTreeNodeId IsNot Nothing Then
                WarningLabel.Show()
            End If
            selectedTreeNode = ReportingTreeView.Nodes(0)
        End If
        If selectedTreeNode IsNot Nothing Then
            SetSelectedTreeNode(selectedTreeNode)
        End If
    End Sub

    Private Sub SetSelectedTreeNode(ByRef node As TreeNode)
        Dim nodeId As String

        If node IsNot Nothing Then
            nodeId = CType(node.Tag, String)
            ReportingTreeView.SelectedNode() = node
            ReportingTreeNodeId = nodeId
            ReportingTreeNodeText = node.Text
        End If
    End Sub

#End Region

End Class
