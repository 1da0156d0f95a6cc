' Excel add-in entry points that clear cached data and open value pickers tied to a catalog
' process. DrataliaCacheReset shows a dialog and, depending on the chosen scope, clears the
' reporting tree, the local cache (_cacheLocal), the server cache through _proxy, or the security
' cache, followed by logout and re-initialisation when the scope requires it.
' DrataliaPromptConfiguration writes a small XML description of a prompt, and DrataliaPrompt reads
' it back, resolves the reference to a catalog and environment, and hands over to
' DrataliaPromptQuick or DrataliaPromptMulti. The quick, multi and single pickers all gate the
' dialog on IsProcessAvailableToUser and IsFieldAvailableToUser. Those checks read
' _isSecurityOfficer and _availableProcessesForUser, which IsAuthenticated2 fills after a
' successful login. Most public entry points call Init first and return False or an empty string
' when it fails.
#Region "Requierements"
Imports System.Collections.Concurrent
Imports System.Windows.Threading
Imports System.Xml
Imports BICoreModels.BusinessEntities
Imports Cyrino.BusinessLogic
Imports Cyrino.Info
Imports Cyrino.Info.Helper
Imports Cyrino.Excel.Service
Imports Cyrino.Basics.Resources
Imports Cyrino.Prompt
Imports Excel.GartaZo
Imports Microsoft.Extensions.Logging
Imports Dratalia.SharedResources
Imports Session
#End Region

''' <summary>
''' Declares a class containing the AddIn functions
''' </summary>
''' <remarks></remarks>
Partial Public Class Functions


#Region "Specific Dratalia Functions"

#Region "DrataliaCacheReset"

    ''' <summary>
    ''' Returns True only when the chosen reset succeeded and the form's RefreshExcelFormulas is
    ''' also True. Cancel, any error text from the proxy, or any exception yields False.
    ''' </summary>
    Public Function DrataliaCacheReset(referencesAsXml As String) As Boolean

        ' The three-argument Init overload is used here, and its failure ends the call before any
        ' dialog is shown.
        If (Init(False, False, False) = False) Then
            Return False
        End If

        Try
            ' The Using block disposes the form on every Return inside it, including the early
            ' ones taken on error messages.
            Using resetForm As ManualCacheReset = New ManualCacheReset(referencesAsXml, _environmentList)

                ' Any dialog result other than OK falls through to the Return False in the Else
                ' branch.
                If resetForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' errorMessage is passed to the proxy calls below, and any non-empty text it
                    ' receives aborts the reset with False after it is shown.
                    Dim errorMessage As String = String.Empty

                    ' The reporting-tree reset runs before the scope branch, whatever scope was
                    ' picked, and its outcome does not affect the return value.
                    If resetForm.chkReportingTree.Checked Then
                        _proxy.ResetCacheReportingTree()
                    End If

                    ' AndAlso reads RefreshExcelFormulas only when DrataliaCacheResetAll returned
                    ' True.
                    If resetForm.CacheTypeToClear = ManualCacheReset.ClearCacheTypes.EveryThing Then
                        Return DrataliaCacheResetAll() AndAlso resetForm.RefreshExcelFormulas

                    ElseIf resetForm.CacheTypeToClear = ManualCacheReset.ClearCacheTypes.ProcessData Then

                        ' ok accumulates with AndAlso, so after the first failed reset every later
                        ' local and global reset call is skipped while the loop still runs to its
                        ' end.
                        Dim ok As Boolean = True
                        ' Both selections being "-1" means every listed pair is reset.
                        ' GetCatalogProcessIDList and GetEnvironmentKeyList are read as parallel
                        ' lists, so item i of one pairs with item i of the other.
                        If (resetForm.CatalogProcessIDSelected = "-1") And (resetForm.EnvironmentKeySelected = "-1") Then
                            For i As Integer = 0 To resetForm.GetCatalogProcessIDList.Count - 1

                                ' List entries whose catalog ID is "-1" are skipped, so only
                                ' concrete IDs reach the reset calls.
                                If Not resetForm.GetCatalogProcessIDList.Item(i) = "-1" Then
                                    'local Cache
                                    If _cacheLocal IsNot Nothing Then
                                        ' The local cache is cleared only when it exists, and it
                                        ' is cleared before the server call for the same pair.
                                        ok = ok AndAlso ResetLocalCache(resetForm.GetCatalogProcessIDList.Item(i), resetForm.GetEnvironmentKeyList.Item(i))
                                    End If

                                    'global Cache
                                    ok = ok AndAlso _proxy.ResetCache(resetForm.GetCatalogProcessIDList.Item(i), resetForm.GetEnvironmentKeyList.Item(i), errorMessage)

                                    ' The first pair that reports an error stops the loop, and
                                    ' pairs already reset stay reset.
                                    If errorMessage.Length > 0 Then
                                        Cyrino.Basics.Resources.MessageBox.Show(errorMessage, My.Application.Info.ProductName)
                                        Return False
                                    End If
                                End If

                            Next
                        Else
                            'local Cache
                            If _cacheLocal IsNot Nothing Then
                                ' Resets a single selected pair. If only one of the two selections
                                ' is "-1", that "-1" is passed through as the value.
                                ok = ok AndAlso ResetLocalCache(resetForm.CatalogProcessIDSelected, resetForm.EnvironmentKeySelected)
                            End If

                            'global Cache
                            ok = ok AndAlso _proxy.ResetCache(resetForm.CatalogProcessIDSelected, resetForm.EnvironmentKeySelected, errorMessage)

                            If errorMessage.Length > 0 Then
                                Cyrino.Basics.Resources.MessageBox.Show(errorMessage, My.Application.Info.ProductName)
                                Return False
                            End If
                        End If

                        ' A successful process-data reset still returns False when the form's
                        ' RefreshExcelFormulas is False.
                        If ok Then
                            Return resetForm.RefreshExcelFormulas
                        Else
                            Return False
                        End If

                    Else

                        ' Security scope covers any value other than EveryThing or ProcessData.
                        ' AndAlso reads RefreshExcelFormulas only when the server reset succeeded.
                        Dim res2 As Boolean = _proxy.ResetSecurityCache(_loginUserId, errorMessage) AndAlso resetForm.RefreshExcelFormulas

                        ' An error returns before Logout, so the current session is left in place.
                        If errorMessage.Length > 0 Then
                            Cyrino.Basics.Resources.MessageBox.Show(errorMessage, My.Application.Info.ProductName)
                            Return False
                        End If

                        'c'est un clear total dans ce cas on log out
                        Logout()
                        ' Locals are reset after Logout and before Init(True, False)
                        ' re-initialises the session. Init's result is ignored, so the return
                        ' value is res2 alone.
                        ResetLocals()
                        Init(True, False)

                        Return res2

                    End If

                Else
                    Return False
                End If


            End Using
        Catch ex As Exception
            ' Exceptions from the form or the proxy are shown to the user and turned into False.
            Cyrino.Basics.Resources.MessageBox.Show(ex.Message, My.Application.Info.ProductName)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Works without calling Init. The EnvironmentBL cache is cleared first, even when _proxy is
    ''' Nothing, and in that case the method returns False without logging out.
    ''' </summary>
    Public Function ResetSecurityCache() As Boolean
        Dim errorMessage As String = String.Empty
        Dim result As Boolean

        Dim environmentLogic As EnvironmentBL = New EnvironmentBL(SessionVariables.ServiceManager)
        environmentLogic.ClearCache()

        If errorMessage.Length > 0 Then
            Cyrino.Basics.Resources.MessageBox.Show(errorMessage, My.Application.Info.ProductName)
            Return False
        End If

        If _proxy Is Nothing Then
            Return False
        End If

        ' The server result is captured first. The logout and the clearing of locals, session
        ' globals and CatalogBL.Instance then run whether it was True or False.
        result = _proxy.ResetSecurityCache(_loginUserId, errorMessage)

        Logout()

        ResetLocals()
        SessionVariables.ResetGlobals()

        ' Clears the shared CatalogBL instance together with the session globals.
        CatalogBL.Instance = Nothing

        Return result

    End Function

    ''' <summary>
    ''' Runs every step even when an earlier one fails. Each error text is shown and then cleared,
    ''' so a message from the global reset is not shown a second time after the security reset.
    ''' </summary>
    Private Function DrataliaCacheResetAll() As Boolean

        '1 Clear local
        '2 clear Server
        '3 Logout
        '4 Cleanup Local stuff
        '5 ReInit Local
        'Return False if 1 of the step fail

        Dim ok As Boolean = True
        Dim errorMessage As String = String.Empty
        ' result2 is built with And, which does not short-circuit, so ResetSecurityCacheAll runs
        ' even when ResetCacheAll failed. The method returns True only when both server resets
        ' succeeded.
        Dim result As Boolean

        'Global Cache
        result = ok And _proxy.ResetCacheAll(errorMessage)

        If errorMessage.Length > 0 Then
            Cyrino.Basics.Resources.MessageBox.Show(errorMessage, My.Application.Info.ProductName)
            errorMessage = String.Empty
        End If

        ' clear Security Cache

        Dim result2 As Boolean = result And _proxy.ResetSecurityCacheAll(errorMessage)

        If errorMessage.Length > 0 Then
            Cyrino.Basics.Resources.MessageBox.Show(errorMessage, My.Application.Info.ProductName)
            errorMessage = String.Empty
        End If

        ' The remembered drill-down profiles are cleared together with the whole local cache,
        ' before Logout.
        _lastProfileUsedInDrillDown.Clear()

        'Clear Local Cache On logout
        _cacheLocal.Clear()

        ' Logout, ResetLocals and then the one-argument Init(True), in that order. Init's result
        ' does not change the return value.
        Logout()
        ResetLocals()
        Init(True)

        Return result2
    End Function

    ''' <summary>
    ''' Removes every key that holds, ignoring case, both the catalog process ID and the
    ''' environment key (InStr looks for its second argument within its first). It always
    ''' returns True, so callers cannot tell whether anything was removed.
    ''' </summary>
    Private Function ResetLocalCache(catalogProcessID As String, environmentKey As String) As Boolean
        ' The match is by substring. For example, catalog ID "CAT1" with environment "ENV1" also
        ' removes a key containing "cat12_env1", because "CAT1" occurs within "cat12".
        For Each key In _cacheLocal.Keys
            If InStr(key, catalogProcessID, CompareMethod.Text) <> 0 AndAlso InStr(key, environmentKey, CompareMethod.Text) <> 0 Then
                ' Passing Nothing discards the removed value. A key that is already gone is simply
                ' not removed again.
                _cacheLocal.TryRemove(key, Nothing)
            End If
        Next

        Return True
    End Function

#End Region


#Region "DrataliaPrompt"

    ''' <summary>
    ''' Reads the prompt configuration written by DrataliaPromptConfiguration (reference,
    ''' column, columnlabel, lookIn) and opens the quick or multi picker. On Init failure it
    ''' returns "#Connection!" when the connection failed and "#Central Point!" otherwise. XML
    ''' errors and a non-numeric lookIn are not caught here and reach the caller.
    ''' </summary>
    Public Function DrataliaPrompt(currentSelections As String, ByRef promptConfig As String, referencesAsXml As String, quickPrompt As Boolean) As String
        ' Init(False, True) is used here, so the error text returned depends on _connectionFailed,
        ' which Init is expected to leave set.
        If Init(False, True) = False Then
            If _connectionFailed Then
                Return "#Connection!"
            Else
                Return "#Central Point!"
            End If
        End If

        Dim referenceName As String = String.Empty
        Dim catalogProcessId As String = String.Empty
        Dim environmentKey As String = String.Empty
        Dim columnLabel As String = String.Empty
        Dim columnName As String = String.Empty
        ' 1 is the same start value that DrataliaPromptConfiguration writes into lookIn.
        Dim lookIn As Integer = 1 'just initialization

        ' An empty promptConfig skips all parsing, leaves the catalog ID empty and ends in the
        ' silent String.Empty at the bottom.
        If promptConfig.Length > 0 Then

            Dim promptConfigXml As XmlDocument = New XmlDocument

            promptConfigXml.LoadXml(promptConfig)

            ' "//reference" matches the first reference element anywhere in the document, not only
            ' a direct child of the root.
            Dim promptReferenceNode As XmlNode = promptConfigXml.SelectSingleNode("//reference")
            If promptReferenceNode IsNot Nothing Then
                referenceName = promptReferenceNode.InnerText

                ' When referencesAsXml is empty, the reference cannot be resolved and the IDs stay
                ' empty. The call then also ends at the invalid-config message further down.
                If (referenceName.Length > 0 And referencesAsXml.Length > 0) Then
                    Dim referencesAsXmlAsXml As XmlDocument = New XmlDocument

                    referencesAsXmlAsXml.LoadXml(referencesAsXml)

                    ' ToXPathLiteral quotes the name so that quotes inside it cannot break the
                    ' XPath. When no ref matches, both catalog ID and environment key end up
                    ' empty.
                    Dim referencesAsXmlAsXmlNode As XmlNode = referencesAsXmlAsXml.SelectSingleNode("//ref[@name=" & ToXPathLiteral(referenceName) & "]")
                    If referencesAsXmlAsXmlNode Is Nothing Then
                        catalogProcessId = String.Empty
                    Else
                        catalogProcessId = referencesAsXmlAsXmlNode.Attributes.GetNamedItem("cat").Value
                    End If

                    ' An invalid catalog ID is shown and then cleared, so the final check falls
                    ' through to the invalid-config branch.
                    If Not IsValidCatalogProcessID(catalogProcessId) Then
                        MessageBox.Show(SharedResourceManager.GetString("MSG_INVALID_CATALOG_NAME"), My.Application.Info.ProductName)
                        catalogProcessId = String.Empty
                    End If

                    If referencesAsXmlAsXmlNode Is Nothing Then
                        environmentKey = String.Empty
                    Else
                        environmentKey = referencesAsXmlAsXmlNode.Attributes.GetNamedItem("env").Value
                    End If

                    If Not IsValidEnvironmentKey(environmentKey) Then
                        MessageBox.Show("MSG_INVALID_ENVIRONMENT_KEY", My.Application.Info.ProductName)
                        environmentKey = String.Empty
                    End If
                Else
                    MessageBox.Show("MSG_INVALID_REFERENCE_NAME", My.Application.Info.ProductName)
                End If

            End If

            Dim promptColumnNode As XmlNode = promptConfigXml.SelectSingleNode("//column")
            If promptColumnNode IsNot Nothing Then
                columnName = promptColumnNode.InnerText
            End If

            ' A missing columnlabel falls back to the column name, which then serves as the
            ' picker's title.
            Dim promptColumnLabelNode As XmlNode = promptConfigXml.SelectSingleNode("//columnlabel")
            If promptColumnLabelNode IsNot Nothing Then
                columnLabel = promptColumnLabelNode.InnerText
            Else
                columnLabel = columnName
            End If

            Dim promptLookInNode As XmlNode = promptConfigXml.SelectSingleNode("//lookIn")
            If promptLookInNode IsNot Nothing Then
                ' CInt rounds half to even, so "2" gives 2 and "2.5" also gives 2.
                lookIn = CInt(promptLookInNode.InnerText)
            End If

        End If

        ' All three values are required. Any one of them being empty skips both pickers.
        If catalogProcessId.Length > 0 AndAlso environmentKey.Length > 0 AndAlso columnName.Length > 0 Then
            If quickPrompt Then
                ' lookIn is passed ByRef as DrataliaPromptQuick's search-in index, so the index
                ' the user chose comes back in lookIn. The empty promptList makes the picker load
                ' its values through GetPromptQAM.
                Dim selection As String = DrataliaPromptQuick(environmentKey, catalogProcessId, columnLabel, "", columnName, currentSelections, True, lookIn)

                ' The config is rewritten only when the user picked something. A cancel returns an
                ' empty string and leaves promptConfig untouched.
                If promptConfig.Length > 0 AndAlso Len(selection) > 0 Then
                    Dim promptLookInNode As XmlNode
                    Dim promptDoc As XmlDocument = New XmlDocument
                    ' The config string is parsed again here because promptConfigXml exists only
                    ' inside the earlier If block.
                    promptDoc.LoadXml(promptConfig)

                    promptLookInNode = promptDoc.SelectSingleNode("//lookIn")
                    If promptLookInNode IsNot Nothing Then
                        promptLookInNode.InnerText = CStr(lookIn)
                    Else
                        ' A config without lookIn gets one appended as the last child of the root,
                        ' for example "<prompt>...<lookIn>3</lookIn></prompt>".
                        Dim promptRootNode As XmlElement = promptDoc.DocumentElement
                        Dim promptNode As XmlElement = promptDoc.CreateElement("lookIn")
                        Dim promptContentNode As XmlText = promptDoc.CreateTextNode(CStr(lookIn))
                        promptRootNode.AppendChild(promptNode)
                        promptNode.AppendChild(promptContentNode)
                    End If

                    ' promptConfig is ByRef, so the caller receives the updated XML along with the
                    ' selection.
                    promptConfig = promptDoc.OuterXml
                End If

                Return selection
            Else
                ' The multi picker gets no search-in index, and promptConfig is returned
                ' unchanged.
                Return DrataliaPromptMulti(environmentKey, catalogProcessId, columnLabel, "", columnName, currentSelections, True)
            End If

        ElseIf promptConfig.Length > 0 Then
            MessageBox.Show("MSG_INVALID_PROMPT_CONFIG", My.Application.Info.ProductName)
            Return String.Empty
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Returns the configuration XML that DrataliaPrompt reads, with lookIn starting at 1. It
    ''' returns an empty string on Init failure or cancel.
    ''' </summary>
    Public Function DrataliaPromptConfiguration(referencesAsXml As String) As String
        ' SecurityElement.Escape turns characters such as & and < into entities. DrataliaPrompt
        ' reads the values back through InnerText, so "R&D" is written as "R&amp;D" and read back
        ' as "R&D".
        If (Init(False, False)) Then
            Using oDimensionPrompt As DimensionPrompt = New DimensionPrompt(Me, referencesAsXml)
                If oDimensionPrompt.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Return "<prompt><reference>" & System.Security.SecurityElement.Escape(oDimensionPrompt.ReferenceSelected) & "</reference><column>" & System.Security.SecurityElement.Escape(oDimensionPrompt.DimensionSelected.ColumnName) & "</column><columnlabel>" & System.Security.SecurityElement.Escape(oDimensionPrompt.DimensionSelected.ColumnDescriptiveName) & "</columnlabel><lookIn>1</lookIn></prompt>"
                End If
            End Using
        End If

        Return String.Empty
    End Function
    ''' <summary>
    ''' Returns the chosen InsertShiftOption as its enum name. Init failure or cancel returns an
    ''' empty string.
    ''' </summary>
    Public Function DrataliaListInsertShift() As String
        If (Init(False, False)) Then
            Using insertForm As InsertShift = New InsertShift()
                If insertForm.ShowDialog() = DialogResult.OK Then
                    Return insertForm.InsertShiftOption.ToString()
                End If
            End Using
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' When Init fails, the ByRef settings are reset to NotSet, NoOrder and True, but the dialog is
    ''' still shown. The method returns True and writes the form's values back only on OK.
    ''' </summary>
    Public Function DrataliaListSettings(ByRef orientationAndInsertMethod As ListAdvancedSettings.ListSettingOrientationAndInsertMethodEnum,
                                         ByRef ordering As ListAdvancedSettings.ListSettingOrderingEnum,
                                         ByRef distinct As Boolean) As Boolean
        If Not (Init(False, False)) Then
            orientationAndInsertMethod = ListAdvancedSettings.ListSettingOrientationAndInsertMethodEnum.NotSet
            ordering = ListAdvancedSettings.ListSettingOrderingEnum.NoOrder
            distinct = True
        End If

        Dim advancedSettingsForm As ListAdvancedSettings = New ListAdvancedSettings(orientationAndInsertMethod, ordering, distinct)

        If advancedSettingsForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            orientationAndInsertMethod = advancedSettingsForm.ListSettingOrientationAndInsertMethod
            ordering = advancedSettingsForm.ListSettingOrdering
            distinct = advancedSettingsForm.ListSettingDistinct
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Checks run in a fixed order: Init, authentication, catalog ID validation, catalog lookup,
    ''' process rights, then field rights. Only then is the dialog built. Any exception thrown
    ''' before the dialog reaches the outer Catch and ends in String.Empty.
    ''' </summary>
    Public Function DrataliaPromptMulti(environmentKey As String, catalogProcessID As String _
                                     , title As String, promptList As String _
                                     , dimension As String, currentSelections As String _
                                     , displayIdColumn As Boolean) As String

        If Init(False, False) = False Then
            Return String.Empty
        End If

        Try
            If IsAuthenticated() Then
                Dim selectedEnvironment As EnvironmentInfo = _environmentList(environmentKey)

                If Not IsValidCatalogProcessID(catalogProcessID) Then
                    MessageBox.Show(SharedResourceManager.GetString("MSG_INVALID_CATALOG_NAME"), My.Application.Info.ProductName)
                    Return String.Empty
                End If

                Dim catalog As CatalogInfo = GetCatalog(catalogProcessID, environmentKey)

                Dim errorMessage As String = String.Empty
                Dim errorMessage2 As String = String.Empty
                ' An error from the process check is shown before the denial check, so a failed
                ' check reports its own error rather than the generic no-authorization message.
                Dim rValProcess As String = IsProcessAvailableToUser(catalog.CatalogProcess.ProcessID, errorMessage)
                If errorMessage.Length > 0 Then
                    MessageBox.Show(errorMessage, My.Application.Info.ProductName)
                    Return String.Empty
                End If
                Dim rValField As String
                ' The dimension is lowercased for the column lookup, and that column's
                ' ColumnVisibleLevel is compared with the user's level. An empty dimension skips
                ' the field check entirely.
                If dimension.Length > 0 Then
                    rValField = IsFieldAvailableToUser(catalog.CatalogProcess.ProcessID,
                                                       FindHelpers.FindColumnByName(catalog.CatalogProcess.ProcessColumns, dimension.ToLower()).ColumnVisibleLevel, errorMessage2)
                Else
                    rValField = ""
                End If
                If errorMessage2.Length > 0 Then
                    MessageBox.Show(errorMessage2, My.Application.Info.ProductName)
                    Return String.Empty
                End If
                ' Each check returns an empty string when access is allowed, so any non-empty
                ' result means access is denied.
                If rValProcess.Length > 0 Or rValField.Length > 0 Then
                    MessageBox.Show(SharedResourceManager.GetString("MSG_NO_AUTHORIZATION"), My.Application.Info.ProductName)
                    Return String.Empty
                End If

                Dim multiPromptDialog As MultiSelectPromptDialog = Nothing

                Try
                    multiPromptDialog = New MultiSelectPromptDialog

                    multiPromptDialog.Title = title

                    Dim processId As String = catalog.CatalogProcess.ProcessID
                    Dim datasourceId As String = catalog.CatalogProcess.DataSourceID

                    ' A non-empty promptList supplies the values directly. Otherwise the values
                    ' come from GetPromptQAM for the catalog's process and data source.
                    If promptList.Length > 0 Then
                        multiPromptDialog.PromptList = promptList
                    Else
                        multiPromptDialog.PromptQAM = GetPromptQAM(environmentKey, catalogProcessID, dimension, processId, datasourceId)
                    End If

                    multiPromptDialog.EnvInfo = selectedEnvironment
                    multiPromptDialog.DisplayIdColumn = displayIdColumn
                    ' The current selections go in as a comma-delimited string and are read back
                    ' with the same delimiter on OK.
                    multiPromptDialog.SelectionsDelimited(",") = currentSelections

                    multiPromptDialog.ProcessID = processId
                    multiPromptDialog.DataSourceID = datasourceId
                    ' The dialog uses the login token that SetLoginContext stored in
                    ' GartaZosConfiguration.
                    multiPromptDialog.LoginToken = GartaZosConfiguration.LoginToken

                    If multiPromptDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        Return multiPromptDialog.SelectionsDelimited(",")
                    Else
                        Return String.Empty
                    End If
                Catch ex As Exception
                    ' Failures inside the dialog are logged and shown, and return an empty
                    ' string.
                    _logger.LogError(ex, "Error in DrataliaPromptMulti")
                    MessageBox.Show(ex.Message, My.Application.Info.ProductName)
                    Return String.Empty
                Finally
                    ' The null-conditional call disposes the dialog only when its constructor
                    ' succeeded, and it runs on every exit path of the inner Try.
                    multiPromptDialog?.Dispose()
                End Try
            Else
                MessageBox.Show(SharedResourceManager.GetString("MSG_NO_AUTHORIZATION"), My.Application.Info.ProductName)
                Return String.Empty
            End If
        Catch ex As Exception
            ' Exceptions caught here are shown but not logged, unlike failures inside the dialog
            ' block.
            MessageBox.Show(ex.Message, My.Application.Info.ProductName)
        End Try

        Return String.Empty
    End Function

    ''' <summary>
    ''' Uses the same rights checks and failure handling as DrataliaPromptMulti, for a single
    ''' value with a choice of where to search. quickPromptSearchInIndex goes in as the dialog's
    ''' start index.
    ''' </summary>
    Public Function DrataliaPromptQuick(environmentKey As String, catalogProcessID As String _
                                     , title As String, promptList As String _
                                     , dimension As String, currentSelection As String _
                                     , displayIdColumn As Boolean _
                                     , ByRef quickPromptSearchInIndex As Integer) As String

        If Init(False, False) = False Then
            Return String.Empty
        End If

        Try
            If IsAuthenticated() Then
                Dim selectedEnvironment As EnvironmentInfo = _environmentList(environmentKey)

                If Not IsValidCatalogProcessID(catalogProcessID) Then
                    MessageBox.Show(SharedResourceManager.GetString("MSG_INVALID_CATALOG_NAME"), My.Application.Info.ProductName)
                    Return String.Empty
                End If

                Dim catalog As CatalogInfo = GetCatalog(catalogProcessID, environmentKey)

                Dim errorMessage As String = String.Empty
                Dim errorMessage2 As String = String.Empty
                Dim rValProcess As String = IsProcessAvailableToUser(catalog.CatalogProcess.ProcessID, errorMessage)
                If errorMessage.Length > 0 Then
                    MessageBox.Show(errorMessage, My.Application.Info.ProductName)
                    Return String.Empty
                End If
                Dim rValField As String
                If dimension.Length > 0 Then
                    rValField = IsFieldAvailableToUser(catalog.CatalogProcess.ProcessID,
                                                       FindHelpers.FindColumnByName(catalog.CatalogProcess.ProcessColumns, dimension.ToLower()).ColumnVisibleLevel, errorMessage2)
                Else
                    rValField = ""
                End If
                If errorMessage2.Length > 0 Then
                    MessageBox.Show(errorMessage2, My.Application.Info.ProductName)
                    Return String.Empty
                End If
                If rValProcess.Length > 0 Or rValField.Length > 0 Then
                    MessageBox.Show(SharedResourceManager.GetString("MSG_NO_AUTHORIZATION"), My.Application.Info.ProductName)
                    Return String.Empty
                End If

                Dim quickPromptDialog As QuickSelectPromptDialog = Nothing

                Try
                    quickPromptDialog = New QuickSelectPromptDialog

                    quickPromptDialog.Title = title

                    Dim processId As String = catalog.CatalogProcess.ProcessID
                    Dim datasourceId As String = catalog.CatalogProcess.DataSourceID

                    If promptList.Length > 0 Then
                        quickPromptDialog.PromptList = promptList
                    Else
                        quickPromptDialog.PromptQAM = GetPromptQAM(environmentKey, catalogProcessID, dimension, processId, datasourceId)
                    End If

                    quickPromptDialog.EnvInfo = selectedEnvironment
                    quickPromptDialog.DisplayIdColumn = displayIdColumn
                    quickPromptDialog.Selection = currentSelection

                    quickPromptDialog.ProcessID = processId
                    quickPromptDialog.DataSourceID = datasourceId
                    quickPromptDialog.LoginToken = GartaZosConfiguration.LoginToken
                    quickPromptDialog.SelectedSearchInIndex = quickPromptSearchInIndex

                    If quickPromptDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        quickPromptSearchInIndex = quickPromptDialog.SelectedSearchInIndex
                        Return quickPromptDialog.Selection
                    Else
                        Return String.Empty
                    End If
                Catch ex As Exception
                    _logger.LogError(ex, "Error in DrataliaPromptQuick")
                    MessageBox.Show(ex.Message, My.Application.Info.ProductName)
                    Return String.Empty
                Finally
                    quickPromptDialog?.Dispose()
                End Try
            Else
                MessageBox.Show(SharedResourceManager.GetString("MSG_NO_AUTHORIZATION"), My.Application.Info.ProductName)
                Return String.Empty
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.ProductName)
        End Try

        Return String.Empty
    End Function

    ''' <summary>
    ''' Security officers pass without a lookup. Anyone else passes only when the process ID is in
    ''' _availableProcessesForUser, which IsAuthenticated2 loads. An exception sets errorMessage and
    ''' still returns the denial marker.
    ''' </summary>
    Private Function IsProcessAvailableToUser(processID As String, ByRef errorMessage As String) As String
        Try
            If _isSecurityOfficer Then
                Return String.Empty
            End If

            If _availableProcessesForUser.Contains(processID) Then
                Return String.Empty
            End If
        Catch ex As Exception
            errorMessage = SharedResourceManager.GetString("MSG_ERR_DESCRIPTION", "", "", CStr(False), "IsProcessAvailableToUser; " & ex.Message)
            _logger.LogError(ex, "Error in IsProcessAvailableToUser")
        End Try
        ' Any path that did not return early, including the exception path, ends with
        ' "#Authorization!Process".
        Return "#Authorization!Process"
    End Function

    ''' <summary>
    ''' OrElse skips the service call for security officers. For example, a process display level of
    ''' 3 allows fields with visible level 3 or lower, and a field at level 4 returns
    ''' "#Authorization!Field".
    ''' </summary>
    Private Function IsFieldAvailableToUser(processID As String, fieldVisibleLevel As Integer, ByRef errorMessage As String) As String
        Try
            If _isSecurityOfficer OrElse New Security2BL(SessionVariables.ServiceManager).GetProcessDisplayLevel(processID) >= fieldVisibleLevel Then
                Return String.Empty
            End If
        Catch ex As Exception
            errorMessage = SharedResourceManager.GetString("MSG_ERR_DESCRIPTION", "", "", CStr(False), "IsFieldAvailableToUser; " & ex.Message)
            _logger.LogError(ex, "Error in IsFieldAvailableToUser: ")
        End Try
        Return "#Authorization!Field"
    End Function

    ''' <summary>
    ''' An XPath 1.0 string literal cannot escape its own quote character. A value is therefore
    ''' wrapped in whichever quote it lacks, and a value containing both kinds is split with concat:
    ''' a'b"c becomes concat('a',"'",'b"c').
    ''' </summary>
    Private Shared Function ToXPathLiteral(value As String) As String
        If Not value.Contains("'") Then Return "'" & value & "'"
        If Not value.Contains("""") Then Return """" & value & """"
        Return "concat('" & value.Replace("'", "',""'"",'") & "')"
    End Function

    ''' <summary>
    ''' Uses the same rights checks and failure handling as DrataliaPromptMulti. It returns the
    ''' single picked value, or an empty string on failure, denial or cancel.
    ''' </summary>
    Public Function DrataliaPromptSingle(environmentKey As String, catalogProcessID As String _
                                            , title As String, promptList As String _
                                            , dimension As String, currentSelection As String _
                                            , displayIdColumn As Boolean) As String

        ' Mirrors DrataliaPromptMulti, passing a single Selection value instead of a delimited
        ' list.
        If Init(False, False) = False Then
            Return String.Empty
        End If

        Try
            If IsAuthenticated() Then
                Dim selectedEnvironment As EnvironmentInfo = _environmentList(environmentKey)

                If Not IsValidCatalogProcessID(catalogProcessID) Then
                    MessageBox.Show(SharedResourceManager.GetString("MSG_INVALID_CATALOG_NAME"), My.Application.Info.ProductName)
                    Return String.Empty
                End If

                Dim catalog As CatalogInfo = GetCatalog(catalogProcessID, environmentKey)

                Dim errorMessage As String = String.Empty
                Dim errorMessage2 As String = String.Empty
                Dim rValProcess As String = IsProcessAvailableToUser(catalog.CatalogProcess.ProcessID, errorMessage)
                If errorMessage.Length > 0 Then
                    MessageBox.Show(errorMessage, My.Application.Info.ProductName)
                    Return String.Empty
                End If
                Dim rValField As String
                If dimension.Length > 0 Then
                    rValField = IsFieldAvailableToUser(catalog.CatalogProcess.ProcessID,
                                                       FindHelpers.FindColumnByName(catalog.CatalogProcess.ProcessColumns, dimension.ToLower()).ColumnVisibleLevel, errorMessage2)
                Else
                    rValField = ""
                End If
                If errorMessage2.Length > 0 Then
                    MessageBox.Show(errorMessage2, My.Application.Info.ProductName)
                    Return String.Empty
                End If
                If rValProcess.Length > 0 Or rValField.Length > 0 Then
                    MessageBox.Show(SharedResourceManager.GetString("MSG_NO_AUTHORIZATION"), My.Application.Info.ProductName)
                    Return String.Empty
                End If

                Dim singlePromptDialog As SingleSelectPromptDialog = Nothing

                Try
                    singlePromptDialog = New SingleSelectPromptDialog

                    singlePromptDialog.Title = title

                    Dim processId As String = catalog.CatalogProcess.ProcessID
                    Dim datasourceId As String = catalog.CatalogProcess.DataSourceID

                    If promptList.Length > 0 Then
                        singlePromptDialog.PromptList = promptList
                    Else
                        singlePromptDialog.PromptQAM = GetPromptQAM(environmentKey, catalogProcessID, dimension, processId, datasourceId)
                    End If

                    singlePromptDialog.EnvInfo = selectedEnvironment
                    singlePromptDialog.DisplayIdColumn = displayIdColumn
                    singlePromptDialog.Selection = currentSelection

                    singlePromptDialog.ProcessID = processId
                    singlePromptDialog.DataSourceID = datasourceId
                    singlePromptDialog.LoginToken = GartaZosConfiguration.LoginToken

                    If singlePromptDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        Return singlePromptDialog.Selection
                    Else
                        Return String.Empty
                    End If
                Catch ex As Exception
                    _logger.LogError(ex, "Error in DrataliaPromptSingle")
                    MessageBox.Show(ex.Message, My.Application.Info.ProductName)
                    Return String.Empty
                Finally
                    ' An explicit Nothing check does the same job as the null-conditional Dispose
                    ' used in the other pickers.
                    If singlePromptDialog IsNot Nothing Then
                        singlePromptDialog.Dispose()
                    End If
                End Try
            Else
                MessageBox.Show(SharedResourceManager.GetString("MSG_NO_AUTHORIZATION"), My.Application.Info.ProductName)
                Return String.Empty
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.ProductName)
        End Try

        Return String.Empty
    End Function

#End Region

    ''' <summary>
    ''' Returns True at once when a login token already exists, without showing the login window and
    ''' without reloading the rights.
    ''' </summary>
    Private Function IsAuthenticated2(domain As String, userName As String, password As String, code As String, doCancelIfRequired As Boolean,
    Optional centralPointPath As String = "", Optional webServerUrl As String = "") As Boolean

        Dim token As String = String.Empty

        If GartaZosConfiguration.LoginToken.Length > 0 Then
            Return True
        End If

        Dim centralPointLogic As CentralPointBL = Nothing
        Dim oUser As String = String.Empty
        Dim oPassword As String = String.Empty
        Dim cpPath As String = String.Empty
        Dim oDomain As String = String.Empty
        Dim oUserId As String = String.Empty
        Dim isProduction = True

        centralPointLogic = New CentralPointBL(SessionVariables.ServiceManager)

        ' When code equals this fixed value, the passed credentials and _preInitCentralPointUrl
        ' are used, a fixed product ID is set and distribution mode is switched on. Otherwise the
        ' stored token, path and user ID are loaded through GetCredentialKeepMe.
        If code = "12345" Then
            oUser = userName
            oPassword = password
            oDomain = domain
            cpPath = _preInitCentralPointUrl
            _productID = "0812"

            DataHelper.IsDistribution = True
        Else
            centralPointLogic.GetCredentialKeepMe(token, cpPath, oUserId)
        End If

        ' Either a stored token or that fixed product ID marks the login as non-production, and
        ' the window condition below depends on this.
        If Not String.IsNullOrEmpty(token) Or _productID = "0812" Then
            isProduction = False
        End If

        Dim loginDialog As LoginWPF.LoginWindow = New LoginWPF.LoginWindow(oDomain, oUser, oPassword, cpPath, _productID, token, oUserId, centralPointPath, "")
        Dim loginDispatcher As Dispatcher = loginDialog.Dispatcher

        Dim dialogR As Boolean

        'This logic allows to skip the first step of the normal login when you use a shared link from the iframe and allows the user to switch user too
        If isProduction OrElse (Not isProduction And loginDialog.LoginToken = String.Empty AndAlso Not DataHelper.IsDistribution) Then
            ' _loginCanceled is cleared only when the window is about to be shown. LoginSuccessful
            ' is read on the next line whether or not the window was shown.
            _loginCanceled = False
            loginDialog.ShowDialog()
        End If
        dialogR = loginDialog.LoginSuccessful

        If dialogR Then
            _reloadMenusAndToolbarsDueToLanguageChange = True
            ' The login context is stored before the eviction step, because LogoutConcurrentUser
            ' below reads GartaZosConfiguration.LoginToken.
            SetLoginContext(loginDialog.LoginToken, loginDialog.CurrentCentralPoint, loginDialog.LoginUserName, loginDialog.LoginDomain,
            loginDialog.UserId, loginDialog.ProductID, loginDialog.LoginWebURL)
        ElseIf doCancelIfRequired Then
            ' A failed login marks the attempt as canceled only when the caller asked for it
            ' through doCancelIfRequired.
            _loginCanceled = True
        End If

        'Eviction
        If dialogR AndAlso Not ExecuteEvictionFlow(loginDialog.IsEvictionNeeded) Then
            ' When the eviction flow fails, the session is logged out with the new token, the
            ' token is cleared and the login counts as failed. The SignalR and rights steps below
            ' are then skipped.
            Dim errorMsg As BICoreModels.Interfaces.IDrataliaTraceEvent = Nothing

            If Not centralPointLogic.LogoutConcurrentUser(GartaZosConfiguration.LoginToken, False, errorMsg) AndAlso errorMsg IsNot Nothing Then
                LogError(NameOf(IsAuthenticated2), errorMsg.GetAdvancedMessage())
            End If

            GartaZosConfiguration.LoginToken = String.Empty
            dialogR = False
        End If

        If dialogR AndAlso Not DataHelper.IsDistribution Then
            ' The SignalR client is started with the login window's dispatcher, and only outside
            ' distribution mode.
            InitializeSignalRClient(loginDispatcher, SessionVariables.BrowserTabId, loginDialog.LoginToken, loginDialog.ProductID)
        End If

        If dialogR Then
            Dim sec As Security2BL = New Security2BL(SessionVariables.ServiceManager)

            ' Loads the rights that IsProcessAvailableToUser and IsFieldAvailableToUser read, plus
            ' the add-in permissions.
            _availableProcessesForUser = sec.GetProcessesAvailableToUser()
            _isSecurityOfficer = sec.IsSecurityOfficer(_isUserDomain)
            _permissions = centralPointLogic.GetAddinPermissions()
        End If

        Return dialogR
    End Function

    ''' <summary>
    ''' The token is stored both in GartaZosConfiguration and in _serverLoginToken. _productID is
    ''' overwritten even when productId is omitted and is therefore Nothing.
    ''' </summary>
    Private Sub SetLoginContext(loginToken As String, centralPoint As CentralPointEntityForExcelAddIn,
                                userName As String, domain As String, userId As String,
                                Optional productId As String = Nothing, Optional webUrl As String = Nothing)
        GartaZosConfiguration.LoginToken = loginToken
        GartaZosConfiguration.Username = userName
        GartaZosConfiguration.CentralPointPath = centralPoint.Path
        _loginCentralPoint = centralPoint
        _loginDomain = domain
        _serverLoginToken = loginToken

        ' A null or empty user ID is stored as an empty string.
        If Not String.IsNullOrEmpty(userId) Then
            _loginUserId = userId
        Else
            _loginUserId = String.Empty
        End If

        _productID = productId

        'Get WebUrl in order to populate DataHelper.WebURL
        If String.IsNullOrEmpty(DataHelper.WebURL) AndAlso webUrl IsNot Nothing Then
            DataHelper.WebURL = webUrl
        End If
    End Sub

#End Region

End Class
