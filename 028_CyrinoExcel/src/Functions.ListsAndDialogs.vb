' Exposes reporting-tree nodes, catalog measures and catalog dimensions as XML strings, opens the
' formula, reference, preference and password dialogs, and handles logout, permission checks and
' resource lookups for the Excel add-in. Most public entry points call Init first and return an
' empty string or False when it fails, then call IsAuthenticated before touching the proxy or
' catalog data. XML is assembled by hand with a StringBuilder that starts with the shared ISO-8859
' declaration and wraps one element per item in a root element. Reporting-tree methods share
' TransferReportingTreeNodeToXML for output. The dimension methods share GetDimensionsList, which
' supplies the published dimension columns of a catalog.
Imports System.Text
Imports Cyrino.Basics
Imports Cyrino.Basics.Resources
Imports Dratalia.ResourcesManager
Imports Dratalia.DBProviders.Abstractions
Imports Cyrino.BusinessLogic
Imports Cyrino.Info
Imports Cyrino.Excel.Service
Imports BICoreModels.Helper
Imports Dratalia.ServiceManager
Imports Microsoft.Extensions.Configuration
Imports Cyrino.Info.Helper
Imports LoginWPF

Imports System.Data.SqlClient
Imports ChromiumBrowser
Imports Microsoft.Extensions.Logging
Imports Excel.GartaZo
Imports Session
Imports Microsoft.Office.Interop
Imports Dratalia.Globals
Imports Microsoft.CSharp

Partial Public Class Functions

    Public Function GetReportingTreeNodeAsXML(ByVal reportingTreeId As String) As String

        ' A failed Init returns an empty string without any message; the authentication message
        ' further down appears only when Init succeeded.
        If Init(False, False, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = False Then
            Return String.Empty
        Else
            If IsAuthenticated() = True Then
                Dim psb As New StringBuilder
                Dim l_lstReportingTreeNodeInfo As New List(Of ReportingTreeNodeInfo)

                Dim lstReportingTreeNodeInfo = _proxy.GetCurrentReportingTreeNode(reportingTreeId)

                ' Only distributable nodes are kept, sorted ascending by Order, so the XML lists
                ' nodes in display order rather than in the order the proxy returned them.
                l_lstReportingTreeNodeInfo = lstReportingTreeNodeInfo.Where(Function(rtn) rtn.IsDistributable).OrderBy(Function(reportingTreeNodeInfo) reportingTreeNodeInfo.Order).ToList
                Return TransferReportingTreeNodeToXML(l_lstReportingTreeNodeInfo, psb)

            Else
                ' In distribution mode the authorization message is suppressed and the caller only
                ' sees the empty string.
                If (DataHelper.IsDistribution = False) Then
                    MessageBox.Show(Dratalia.SharedResources.SharedResourceManager.GetString("MSG_NO_AUTHORIZATION"), My.Application.Info.ProductName)
                End If

                Return String.Empty
            End If
        End If
    End Function
    Public Function GetReportingTreeNodeAsXMLForDuplicateChildrenOnly(ByVal reportingTreeId As String, ByVal groupId As String) As String
        If Init(False, False, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = False Then
            Return String.Empty
        Else
            If IsAuthenticated() = True Then
                ' The incoming id can carry a display prefix; for example "Reporting Tree Node :
                ' 42" becomes "42" before it is compared with node ids.
                groupId = groupId.Replace("Reporting Tree Node :", "").Trim()
                Dim psb As New StringBuilder
                Dim l_lstReportingTreeNodeInfo As New List(Of ReportingTreeNodeInfo)
                Dim l_reportingTreeNodeInfoToDuplicate As New List(Of ReportingTreeNodeInfo)

                Dim lstReportingTreeNodeInfo = _proxy.GetCurrentReportingTreeNode(reportingTreeId)

                ' Sorting by Order before the search and the recursion means the children gathered
                ' below come out in Order within each parent.
                l_lstReportingTreeNodeInfo = lstReportingTreeNodeInfo.OrderBy(Function(reportingTreeNodeInfo) reportingTreeNodeInfo.Order).ToList
                ' The first node whose Id equals groupId must be a Group, otherwise the method
                ' stops with an empty string. When no node matches, the loop adds nothing, but the
                ' recursion below still collects any nodes whose ParentId is groupId.
                For Each child In l_lstReportingTreeNodeInfo
                    If child.Id = groupId Then
                        If child.Type <> "Group" Then
                            If (DataHelper.IsDistribution = False) Then
                                MessageBox.Show(Dratalia.SharedResources.SharedResourceManager.GetString("MSG_USE_GROUP_TO_DUPLICATE_ON_CHILDREN"), My.Application.Info.ProductName)
                            End If
                            Return String.Empty
                        Else
                            l_reportingTreeNodeInfoToDuplicate.Add(child)
                            Exit For
                        End If
                    End If
                Next
                ' The result holds the group node first, followed by its descendants in
                ' depth-first order, for example group, child A, A's children, then child B.
                GetChildrenRecursive(groupId, l_reportingTreeNodeInfoToDuplicate, l_lstReportingTreeNodeInfo)

                ' The distributable filter runs after the tree walk and there is no second sort,
                ' so the depth-first order is kept and the group node itself is dropped if it is
                ' not distributable.
                l_lstReportingTreeNodeInfo = l_reportingTreeNodeInfoToDuplicate.Where(Function(rtn) rtn.IsDistributable).ToList
                Return TransferReportingTreeNodeToXML(l_lstReportingTreeNodeInfo, psb)

            Else
                If (DataHelper.IsDistribution = False) Then
                    MessageBox.Show(Dratalia.SharedResources.SharedResourceManager.GetString("MSG_NO_AUTHORIZATION"), My.Application.Info.ProductName)
                End If

                Return String.Empty
            End If
        End If
    End Function
    ''' <summary>
    ''' Appends to listOfChildrenFromGroup every node in list whose ParentId equals parentId. It
    ''' descends only into children of type "Group", so leaf-type nodes end a branch. The whole list
    ''' is scanned once per visited group.
    ''' </summary>
    Private Function GetChildrenRecursive(ByVal parentId As String, ByVal listOfChildrenFromGroup As List(Of ReportingTreeNodeInfo), ByVal list As List(Of ReportingTreeNodeInfo))

        For Each rt In list
            If rt.ParentId = parentId Then
                listOfChildrenFromGroup.Add(rt)
                If rt.Type = "Group" Then
                    GetChildrenRecursive(rt.Id, listOfChildrenFromGroup, list)
                End If
            End If
        Next

    End Function
    ''' <summary>
    ''' Writes each node as an empty element with id, description, tabName and parentId attributes.
    ''' Description and tabName pass through SecurityElement.Escape, so "A &amp; B" is written as "A
    ''' &amp;amp; B". A Nothing ParentId is written as parentId="". A Nothing list produces only the
    ''' empty root element.
    ''' </summary>
    Private Function TransferReportingTreeNodeToXML(ByVal list As List(Of ReportingTreeNodeInfo), ByVal sb As StringBuilder) As String
        sb.AppendLine(Cyrino.Basics.Constants.XmlIso8859)
        sb.AppendLine("<reportingtreenodes>")
        If list IsNot Nothing Then
            For Each reportingTreeNode In list
                sb.AppendLine("<reportingtreenode id=""" & reportingTreeNode.Id & """ description=""" & System.Security.SecurityElement.Escape(reportingTreeNode.Description) & """ tabName=""" & System.Security.SecurityElement.Escape(reportingTreeNode.TabName) & """ parentId=""" & If(reportingTreeNode.ParentId Is Nothing, "", reportingTreeNode.ParentId) & """></reportingtreenode>")
            Next
        End If
        sb.AppendLine("</reportingtreenodes>")
        Return sb.ToString
    End Function

    Public Function GetMeasuresListAsXML(ByVal catalogProcessID As String, ByVal environmentKey As String) As String
        If Init(False, False, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = False Then
            Return String.Empty
        ElseIf IsAuthenticated() = True Then

            ' An invalid catalog id always shows the message, even in distribution mode, unlike
            ' the reporting-tree methods above.
            If Not IsValidCatalogProcessID(catalogProcessID) Then
                MessageBox.Show(Dratalia.SharedResources.SharedResourceManager.GetString("MSG_INVALID_CATALOG_NAME"), My.Application.Info.ProductName)
                Return String.Empty

            Else
                Dim psb As New StringBuilder
                ' ToList copies the result into a List, which is what makes RemoveAll below
                ' available.
                Dim measuresList = GetMeasuresList(catalogProcessID, environmentKey).ToList()

                If IsProcessUsingSageIntacctRealTimeStoredProcedure(catalogProcessID, environmentKey) Then

                    ' For processes that use the real-time stored procedure, any measure whose
                    ' FieldKeyInScript is in RestrictedMeasures is removed before the XML is
                    ' written.
                    measuresList.RemoveAll(Function(measure) RestrictedMeasures.Contains(measure.FieldKeyInScript))
                End If

                psb.AppendLine(Cyrino.Basics.Constants.XmlIso8859)
                psb.AppendLine("<measures>")
                If measuresList IsNot Nothing Then
                    For Each colInfo In measuresList
                        ' isNumType takes the Boolean's string form, "True" or "False". The
                        ' descriptive name goes into a CDATA section, so it is not escaped.
                        psb.AppendLine("<measure id=""" & colInfo.ColumnFullName_SourceAndField & """ isNumType=""" & colInfo.IsSQLTypeNumeric & """><![CDATA[" & colInfo.ColumnDescriptiveName & "]]></measure>")
                    Next
                End If
                psb.AppendLine("</measures>")

                Return psb.ToString

            End If
        Else
            ' This branch shows the authorization message regardless of distribution mode.
            MessageBox.Show(Dratalia.SharedResources.SharedResourceManager.GetString("MSG_NO_AUTHORIZATION"), My.Application.Info.ProductName)
            Return String.Empty
        End If
    End Function
    Friend Function GetDimensionsList(ByVal catalogProcessID As String, ByVal environmentKey As String) As ColumnInfo()
        Try
            ' A Nothing or invalid catalog id returns Nothing rather than an empty array, and
            ' callers test for Nothing.
            If catalogProcessID Is Nothing OrElse Not IsValidCatalogProcessID(catalogProcessID) Then
                Return Nothing
            End If

            Dim catalogInfo = GetCatalog(catalogProcessID, environmentKey)
            If catalogInfo Is Nothing Then
                Return Nothing
            End If

            ' The published dimension columns are copied into a fresh array, so callers can
            ' iterate the result without touching the catalog's own collection.
            Dim dimensionList As New List(Of ColumnInfo)
            For Each dimension In catalogInfo.CatalogPublishedDimensionColumns
                dimensionList.Add(dimension)
            Next
            Return dimensionList.ToArray

        Catch ex As Exception
            ' The exception is rethrown unchanged with its stack trace kept, so callers see the
            ' original failure.
            Throw
        End Try
    End Function

    Public Function GetDimensionsListAsXML(ByVal catalogProcessID As String, ByVal environmentKey As String) As String
        If Init(False, False, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = False Then
            Return String.Empty
        ElseIf IsAuthenticated() = True Then

            If Not IsValidCatalogProcessID(catalogProcessID) Then
                MessageBox.Show(Dratalia.SharedResources.SharedResourceManager.GetString("MSG_INVALID_CATALOG_NAME"), My.Application.Info.ProductName)
                Return String.Empty

            Else
                Dim psb As New StringBuilder
                Dim dimensionsList = GetDimensionsList(catalogProcessID, environmentKey)

                psb.AppendLine(Cyrino.Basics.Constants.XmlIso8859)
                psb.AppendLine("<dimensions>")

                If dimensionsList IsNot Nothing Then
                    For Each colInfo In dimensionsList
                        ' Each dimension becomes a details element holding the id attribute and a
                        ' CDATA description, plus a promptable flag written as "True" or "False".
                        psb.AppendLine("<dimension><details id=""" & colInfo.ColumnFullName_SourceAndField & """><![CDATA[" & colInfo.ColumnDescriptiveName & "]]></details><promptable>" & colInfo.IsPromptable.ToString & "</promptable></dimension>")
                    Next
                End If
                psb.AppendLine("</dimensions>")

                Return psb.ToString

            End If
        Else
            MessageBox.Show(Dratalia.SharedResources.SharedResourceManager.GetString("MSG_NO_AUTHORIZATION"), My.Application.Info.ProductName)
            Return String.Empty
        End If
    End Function
    ''' <summary>
    ''' Unlike the other XML getters, this method writes the declaration and the opening root
    ''' element before the authentication check. An unauthenticated caller therefore receives an
    ''' empty dimensions document without any message, while an invalid catalog id still returns an
    ''' empty string.
    ''' </summary>
    Public Function GetDimensionsListBySliceAsXML(ByVal SLICEID As String, ByVal catalogProcessId As String, environmentId As String) As String

        If Init(False, False, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = False Then
            Return String.Empty
        End If
        Dim l_catalog As New ProcessInfo
        Dim l_selectedDimensions As Cyrino.Info.DimensionInfo() = Nothing
        Dim currentSliceViewModel As ORMModels.ViewModels.SliceViewModel = Nothing

        Dim psb As New StringBuilder
        psb.AppendLine(Cyrino.Basics.Constants.XmlIso8859)

        psb.AppendLine("<dimensions>")
        If IsAuthenticated() = True Then

            If Not IsValidCatalogProcessID(catalogProcessId) Then
                MessageBox.Show(Dratalia.SharedResources.SharedResourceManager.GetString("MSG_INVALID_CATALOG_NAME"), My.Application.Info.ProductName)
                Return String.Empty

            End If

            Dim dataSource As New BICoreModels.BusinessEntities.DataSourceEntity()
            dataSource.DataSourceType = BICoreModels.DataSourceType.SQLSERVER
            dataSource.FieldDelimiter = BICoreModels.FieldDelimiter.Brackets
            ' The catalog's ProcessCube.Version picks how slice dimensions are resolved: 0 asks
            ' the slice business layer for the selected dimensions, and -1 uses the cached slice
            ' view models and cube dimensions.
            l_catalog = CatalogBL.Instance.GetSingleObject(catalogProcessId, environmentId).CatalogProcess
            Dim l_processVersion As Integer = l_catalog.ProcessCube.Version

            ' An empty SLICEID skips slice resolution, so every available descriptive column is
            ' written.
            If SLICEID <> String.Empty Then
                If l_processVersion = 0 Then
                    l_selectedDimensions = _slcBL.GetSelectedDimensions(CLng(SLICEID), l_catalog.ProcessCube.CubeID, GartaZosConfiguration.LoginToken)

                ElseIf l_processVersion = -1 Then
                    ' For version -1 the result goes into the shared _dimensionForCube field and
                    ' is not used by the output loop below. For that version every available
                    ' descriptive column is written, with no slice filter.
                    currentSliceViewModel = _slicesForCube.FirstOrDefault(Function(x) x.ID = SLICEID)
                    If currentSliceViewModel IsNot Nothing Then
                        Dim dimensionBL As New DimensionBL(SessionVariables.ServiceManager)
                        Dim allDimensionsFromTheCube = dimensionBL.GetAllDimensionsByCubeId(l_catalog.ProcessCube.CubeID)
                        If allDimensionsFromTheCube IsNot Nothing Then
                            Dim dimensionsForCurrentSliceId = (From x In currentSliceViewModel.DimensionsSelected Select x.DimensionID).ToList()
                            _dimensionForCube = allDimensionsFromTheCube.Where(Function(x) dimensionsForCurrentSliceId.Contains(x.ID)).ToList
                        End If
                    End If
                End If
            End If
            ' GetDimensionsList is called with an empty environment key and only serves as a gate;
            ' if it returns Nothing, no dimension elements are written and the document holds just
            ' the root element.
            If GetDimensionsList(catalogProcessId, String.Empty) IsNot Nothing Then
                For Each DescriptiveColumn In l_catalog.ProcessColumns

                    Dim lSourceName As String = String.Empty
                    ' Only Descriptive or untyped columns qualify. IsFieldAvailableToUser signals
                    ' availability by returning an empty string, so any non-empty result hides the
                    ' column.
                    If (DescriptiveColumn.ColumnFieldType = ColumnFieldType.Descriptive Or DescriptiveColumn.ColumnFieldType = ColumnFieldType.None) AndAlso IsFieldAvailableToUser(catalogProcessId, DescriptiveColumn.ColumnVisibleLevel, lSourceName) = String.Empty Then
                        If SLICEID <> String.Empty And l_processVersion = 0 Then
                            For Each dimension In l_selectedDimensions
                                ' Matching is case-insensitive on "table.field"; for example
                                ' TableName "Sales" and FieldName "Region" match the column
                                ' "sales.REGION". Exit For stops after the first match, so each
                                ' column is written at most once.
                                If dimension.TableName.ToLower & "." & dimension.FieldName.ToLower = DescriptiveColumn.ColumnFullName_SourceAndField.ToLower Then
                                    psb.AppendLine("<dimension><details id=""" & DescriptiveColumn.ColumnFullName_SourceAndField & """><![CDATA[" & DescriptiveColumn.ColumnDescriptiveName & "]]></details><promptable>" & DescriptiveColumn.IsPromptable.ToString & "</promptable></dimension>")
                                    Exit For
                                End If
                            Next
                        Else
                            psb.AppendLine("<dimension><details id=""" & DescriptiveColumn.ColumnFullName_SourceAndField & """><![CDATA[" & DescriptiveColumn.ColumnDescriptiveName & "]]></details><promptable>" & DescriptiveColumn.IsPromptable.ToString & "</promptable></dimension>")
                        End If
                    End If
                Next
            End If
        End If

        psb.AppendLine("</dimensions>")

        Return psb.ToString
    End Function

    Public Sub Dispose()
        ' The status form is created lazily in ShowPreferences, so it may not exist yet.
        If _statusForm IsNot Nothing Then _statusForm.Dispose()

        CBrowser.DisposeResources()

    End Sub

    Public Function SelectSubFormulaToEdit(ByVal functionName As String, ByVal complexFormula As String) As String
        If Init(False, False, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = False Then
            Return String.Empty
        End If
        ' The Using block disposes the dialog on both return paths.
        Using SelectFromComplexFormula As New SelectFromComplexFormula(functionName, complexFormula)
            SelectFromComplexFormula.ShowDialog()
            If SelectFromComplexFormula.DialogResult = DialogResult.OK Then
                ' The result is a single element such as <formula index="2">SUM(A1)</formula>. The
                ' formula text is inserted without escaping.
                Return "<formula index=""" & SelectFromComplexFormula.SelectedFormulaIndex & """>" & SelectFromComplexFormula.SelectedFormula & "</formula>"
            Else
                Return String.Empty
            End If
        End Using
    End Function
    Public Function ShowReferenceListing(ByVal referencesXML As String) As String
        If Init(False, False, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = False Then
            Return String.Empty
        End If

        Dim referenceListing As New ReferenceListing(Me, referencesXML)

        ' The edited reference set is returned only on OK. Any other result returns an empty
        ' string, which the caller cannot tell apart from an Init failure.
        If referenceListing.ShowDialog() = DialogResult.OK Then
            Return referenceListing.ReferencesXML
        Else
            Return String.Empty
        End If
    End Function

    Public Function ShowAddReference(ByVal referencesXML As String) As String
        Try
            If Init(False, False, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = False Then
                Return String.Empty
            End If

            ' The existing names are passed to the editor, presumably so a new reference can be
            ' checked against them. Parsing runs inside the Try, so malformed referencesXML ends
            ' in the catch below.
            Dim referenceEditor As New ReferenceEditor(Me, GetExistingReferenceNamesList(referencesXML))

            If referenceEditor.ShowDialog() = DialogResult.OK Then
                Return referenceEditor.BuildReferenceAsXML
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            _logger.LogError(ex, "Error in ShowAddReference")
            ' Errors go back to the caller as text that starts with "#Error!" followed by the
            ' exception message, instead of being thrown.
            Return "#Error!" & ex.Message
        End Try
    End Function
    Private Function GetExistingReferenceNamesList(ByVal referencesXML As String) As List(Of String)
        Dim namesList As New List(Of String)
        Dim referencesDOC As New Xml.XmlDocument
        referencesDOC.LoadXml(referencesXML)

        ' "//ref" selects ref elements at any depth. Every one of them must carry a name
        ' attribute, because GetNamedItem returns Nothing when it is absent and reading Value then
        ' throws.
        Dim refNodes As Xml.XmlNodeList = referencesDOC.SelectNodes("//ref")
        If refNodes IsNot Nothing Then
            For Each node As Xml.XmlNode In refNodes
                namesList.Add(node.Attributes.GetNamedItem("name").Value)
            Next
        End If
        Return namesList
    End Function


    Public Function ShowPreferences(ByRef languageUpdated As Boolean) As Boolean
        If Init(False, False, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = False Then

            languageUpdated = False
            Return False
        End If

        Dim preferences As New Preferences(Me, _isSecurityOfficer)
        preferences.ShowDialog()

        ' The form is created here if needed so that the taskbar-notification preference is stored
        ' even before any status display has been shown.
        If _statusForm Is Nothing Then _statusForm = New fStatusDisplay
        _statusForm.TaskbarNotificationMessagesDisabled = preferences.TaskbarNotificationMessagesDisabled

        ' languageUpdated is set through ByRef only after the dialog closes. The Init failure path
        ' sets it to False.
        languageUpdated = preferences.LanguageUpdated
        preferences.Dispose()

        Return True
    End Function

    Public Function GetBlankIndicator() As String
        Return Cyrino.Basics.Constants.BlankIndicator
    End Function
    Public Function GetNullIndicator() As String
        Return Cyrino.Basics.Constants.NullIndicator
    End Function
    Public Function GetNotLogicalOperatorSymbol() As String
        Return Cyrino.Basics.Constants.NotLogicalOperatorSymbol
    End Function

    Public Function GetString(ByVal psCode As String) As String
        Return Dratalia.SharedResources.SharedResourceManager.GetString(psCode)
    End Function

    Public Function GetStringWithoutParams(ByVal psCode As String, ByVal psPrefix As String, ByVal psSuffix As String, ByVal pbUseHotKey As Boolean) As String
        Return Dratalia.SharedResources.SharedResourceManager.GetString(psCode, psPrefix, psSuffix, pbUseHotKey, String.Empty, String.Empty)
    End Function

    Public Function GetIconToFile(ByVal psCode As String) As String
        ' GetTempFileName creates a uniquely named file. ChangeExtension only builds a new path
        ' with ".ico", and CreateIcon writes the icon to that path.
        Dim lsFilename As String = My.Computer.FileSystem.GetTempFileName         'Get a unique tempfile with a unique name...
        lsFilename = System.IO.Path.ChangeExtension(lsFilename, ".ico")
        Resources.CreateIcon(psCode, lsFilename)
        Return lsFilename
    End Function
    Public Sub SetClipboardToIconForCommandBarButton(ByVal psIconID As String)

        Try
            ' The existing clipboard bitmap is used as the canvas, and the 16x16 icon is drawn
            ' over its top-left corner.
            Dim bmp As Bitmap = Clipboard.GetData(DataFormats.Bitmap)

            Dim icon = Cyrino.Basics.Resources.GetIcon(psIconID)
            Using g As Graphics = Graphics.FromImage(bmp), iconBmp As Bitmap = icon.ToBitmap()
                g.DrawImage(iconBmp, 0, 0, 16, 16)
            End Using
            ' Any exception, such as no bitmap on the clipboard, is caught and ignored, so the
            ' caller gets no signal about whether the clipboard was replaced.
            Clipboard.Clear()
            Clipboard.SetData(DataFormats.Bitmap, bmp)
        Catch ex As Exception
        End Try
    End Sub
    Public Sub Logout(Optional ByVal preserveRememberMe As Boolean = True)
        ' With no login token nothing happens. Otherwise the concurrent-user session is ended on
        ' the server, the web-service client is disposed and the instance is marked as not
        ' initialized.
        If GartaZosConfiguration.LoginToken <> String.Empty Then
            Dim centralPointBL As New CentralPointBL(SessionVariables.ServiceManager)
            centralPointBL.LogoutConcurrentUser(GartaZosConfiguration.LoginToken, preserveRememberMe, New BICoreModels.BusinessEntities.EventEntity())

            If SessionVariables.WSClient IsNot Nothing Then SessionVariables.WSClient.Dispose()
            _initialized = False
        End If
    End Sub
    Public Function ReloadMenusAndToolbarsDueToLanguageChange() As Boolean
        ' This is a read-and-reset flag: the first call after it is set returns True, and later
        ' calls return False until it is set again.
        Dim lbResult As Boolean = _reloadMenusAndToolbarsDueToLanguageChange
        _reloadMenusAndToolbarsDueToLanguageChange = False
        Return lbResult
    End Function

    Public Sub ChangePassword()
        Dim changePasswordWindow As New ChangePasswordWindow
        changePasswordWindow._username = GartaZosConfiguration.Username
        changePasswordWindow._loginToken = GartaZosConfiguration.LoginToken
        changePasswordWindow.ShowDialog()

    End Sub
    Public Function CanPermit(ByVal key As String) As Boolean
        Dim result As Boolean = False
        ' The ADMIN and ADMCA login ids and distribution mode get every permission. `Or` evaluates
        ' all three operands, which is harmless here.
        If _loginUserId = "ADMIN" Or _loginUserId = "ADMCA" Or DataHelper.IsDistribution Then
            result = True
        Else
            If _permissions Is Nothing Then Return False

            ' A key that is missing from _permissions leaves result at False, because TryGetValue
            ' assigns the default value on a miss.
            _permissions.TryGetValue(key, result)
        End If


        Return result
    End Function


    Public Function IsNonActiveDirectoryUser() As Boolean

        Return Not _isUserDomain
    End Function
    Public Function ConvertToRecordset(inTable As DataTable) As ADODB.Recordset
        '....Initialize and fill recordset.
        Dim result As New ADODB.Recordset()
        ' A client-side cursor lets the recordset be built and filled in memory without any
        ' connection.
        result.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Dim resultFields As ADODB.Fields = result.Fields
        Dim inColumns As DataColumnCollection = inTable.Columns

        Dim inCol As DataColumn
        For Each inCol In inColumns
            ' Fields must be appended before Open. Each DataColumn maps to one field with the type
            ' from TranslateType, its MaxLength and a nullable attribute when the column allows
            ' DBNull.
            resultFields.Append(inCol.ColumnName, TranslateType(inCol.DataType), inCol.MaxLength, If(inCol.AllowDBNull, ADODB.FieldAttributeEnum.adFldIsNullable, ADODB.FieldAttributeEnum.adFldUnspecified), Nothing)
        Next


        '.......Open recordset.
        result.Open(System.Reflection.Missing.Value, System.Reflection.Missing.Value, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic, 0)

        '...For each data row in the table.
        For Each row As DataRow In inTable.Rows
            ' ...Add new record and fill all columns.
            result.AddNew()
            ' Values are copied by ordinal, which relies on the fields having been appended in the
            ' same order as the table's columns.
            For i As Integer = 0 To inColumns.Count - 1
                resultFields(i).Value = row(i)
            Next
        Next
        Return result
    End Function
End Class
