' Maps .NET column types to ADODB data types and exposes helpers that spreadsheet formulas call: a
' per-id memory of the last drilldown profile, a dialog for picking a reporting tree node, and
' lookups for login, cache and catalog data. The drilldown helpers share the
' _lastProfileUsedInDrillDown dictionary and act as a simple keyed store. The node picker needs a
' successful Init and an authenticated session before it opens a dialog. Separately, an async
' update check compares the online version with the add-in and may download a JSON manifest to
' decide whether a newer build exists.
Imports System.Threading
Imports System.Web
Imports ADODB
Imports BICoreModels
Imports BICoreModels.BusinessEntities
Imports BICoreModels.Reset
Imports BICoreModels.ServiceModels
Imports BICoreModels.ViewModels
Imports CRC32Hashing
Imports ChromiumBrowser.Browser
Imports Cyrino.Basics.Resources
Imports Cyrino.BusinessLogic
Imports Cyrino.Excel.Service
Imports Cyrino.Info
Imports Cyrino.Info.Helper
Imports Excel.DataLoading
Imports Excel.DataLoading.DTO
Imports Excel.DataLoading.ToolboxModels.DataExplorerModels
Imports Excel.DataLoading.ToolboxModels.DimensionHierarchyModels
Imports Excel.DataLoading.ToolboxModels.DimensionHierarchyModels.ExtendedColumns
Imports Excel.DataLoading.ToolboxModels.TransactionModels
Imports Excel.GartaZo
Imports Interfaces
Imports LoginWPF
Imports Microsoft.Extensions.Configuration
Imports Microsoft.Extensions.Logging
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports CalsaDex.Dratalia.SignalRClient
Imports Dratalia
Imports Dratalia.DBProviders.Abstractions
Imports Dratalia.Globals
Imports Dratalia.ServiceManager
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports ORMModels
Imports ORMModels.ViewModels
Imports Session
Imports [Shared].Objects
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Net.Http

Partial Public Class Functions

    ''' <summary>
    ''' Values are not contiguous: no member has 4 or 9, so any code that casts integers to this
    ''' enum must use exactly these numbers.
    ''' </summary>
    Public Enum ExcelFunctionParamType
        ListOfItems = 0
        RangeOfItems = 1
        AllItems = 2
        SingleItem = 3
        NullValue = 5
        NotInListOfItems = 6
        NotInRangeOfItems = 7
        NotSingleItem = 8
        NotNullValue = 10
    End Enum

    ''' <summary>
    ''' Matches on the full type name as a string. Any type not listed falls through to adVarChar,
    ''' including Nullable types such as Integer?, whose name is the generic Nullable type rather
    ''' than System.Int32. Decimal maps to adCurrency.
    ''' </summary>
    Private Shared Function TranslateType(columnType As Type) As DataTypeEnum
        Select Case columnType.UnderlyingSystemType.ToString()
            Case "System.Boolean"
                Return DataTypeEnum.adBoolean

            Case "System.Byte"
                Return DataTypeEnum.adUnsignedTinyInt

            Case "System.Char"
                Return DataTypeEnum.adChar

            Case "System.DateTime"
                Return DataTypeEnum.adDate

            Case "System.Decimal"
                Return DataTypeEnum.adCurrency

            Case "System.Double"
                Return DataTypeEnum.adDouble

            Case "System.Int16"
                Return DataTypeEnum.adSmallInt

            Case "System.Int32"
                Return DataTypeEnum.adInteger

            Case "System.Int64"
                Return DataTypeEnum.adBigInt

            Case "System.SByte"
                Return DataTypeEnum.adTinyInt

            Case "System.Single"
                Return DataTypeEnum.adSingle

            Case "System.UInt16"
                Return DataTypeEnum.adUnsignedSmallInt

            Case "System.UInt32"
                Return DataTypeEnum.adUnsignedInt

            Case "System.UInt64"
                Return DataTypeEnum.adUnsignedBigInt

            Case "System.String"
                Return DataTypeEnum.adVarChar
            Case Else
                Return DataTypeEnum.adVarChar
        End Select
    End Function

    Public Function getIsViewer() As Boolean
        Return DataHelper.IsViewerOnly
    End Function

#Region "Used in formula"

    ''' <summary>
    ''' Returns an empty string for an unknown id, so a stored empty value looks the same as a
    ''' missing one; use LastProfileUsedForDrilldownContains to tell them apart.
    ''' </summary>
    Public Function GetLastProfileUsedForDrilldown(id As String) As String
        If _lastProfileUsedInDrillDown.ContainsKey(id) Then
            Return _lastProfileUsedInDrillDown(id)
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' Inserts or overwrites, so each id keeps only its most recent profile.
    ''' </summary>
    Public Sub SetLastProfileUsedForDrilldown(id As String, value As String)
        If _lastProfileUsedInDrillDown.ContainsKey(id) Then
            _lastProfileUsedInDrillDown(id) = value
        Else
            _lastProfileUsedInDrillDown.Add(id, value)
        End If
    End Sub

    ''' <summary>
    ''' No return type is declared, so the Boolean reaches callers as Object.
    ''' </summary>
    Public Function LastProfileUsedForDrilldownContains(id As String)
        Return _lastProfileUsedInDrillDown.ContainsKey(id)
    End Function


    Public Function TrackingReportHierarchical() As String
        Return PerformanceTracker.ReportHierachical()
    End Function

    Public Function GetLoginToken() As String
        Return GartaZosConfiguration.LoginToken
    End Function

    ''' <summary>
    ''' Returns "id,text". If Init fails, the user is not authenticated, or an exception occurs, it
    ''' returns an empty string. If the dialog is cancelled, it echoes the values passed in, for
    ''' example "12,Europe" for id 12 and text Europe.
    ''' </summary>
    Public Function SetReportingTreeNode(reportingTreeId As String, selectedReportingTreeNodeId As String, selectedReportingTreeNodeText As String) As String
        Dim result As String = ""
        If Not Init() Then Return result
        Try
            If IsAuthenticated() Then
                Dim reportingTreeNodeInfos = New List(Of ReportingTreeNodeInfo)
                ' Nodes are sorted by their Order field so the dialog lists them in that order.
                reportingTreeNodeInfos = _proxy.GetCurrentReportingTreeNode(reportingTreeId).OrderBy(Function(reportingTreeNodeInfo) reportingTreeNodeInfo.Order).ToList()

                If reportingTreeNodeInfos IsNot Nothing Then
                    Using f = New ReportingTreeNodeSelectorDialog(reportingTreeNodeInfos, selectedReportingTreeNodeId)
                        If f.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                            result += f.ReportingTreeNodeId
                            result += "," & f.ReportingTreeNodeText
                        Else
                            result += selectedReportingTreeNodeId
                            result += "," & selectedReportingTreeNodeText

                        End If
                    End Using
                End If
            Else
                MessageBox.Show(SharedResources.SharedResourceManager.GetString("MSG_NO_AUTHORIZATION"), My.Application.Info.ProductName)
            End If
        Catch ex As Exception

            ' Errors are shown to the user rather than rethrown; the result stays whatever was
            ' built so far, normally an empty string.
            MessageBox.Show(ex.Message, My.Application.Info.ProductName)

        End Try

        Return result
    End Function

    Public Function IsProcessUsingSageIntacctRealTimeStoredProcedure(processId As String, environmentKey As String) As Boolean
        Return CatalogBL.Instance?.GetSingleObject(processId, environmentKey)?.IsUsingSageIntacctRealTimeStoredProcedure
    End Function

    ''' <summary>
    ''' Converts the query service's cache information into an ADODB recordset through
    ''' ConvertToRecordset.
    ''' </summary>
    Public Function GetCacheInfo() As ADODB.Recordset
        Return ConvertToRecordset(QryService.GetCacheInfo())
    End Function
#End Region


#Region "UpdateCheck"

    ''' <summary>
    ''' Resolves to True at once if CompareDrataliaToAddinVersion reports a difference, without any
    ''' download. Otherwise it fetches the online manifest and lets IsNewVersionAvailable decide.
    ''' Any failure resolves to False.
    ''' </summary>
    Private Async Function IsNewVersionAvailableAsync() As Task(Of Boolean)
        Try
            Dim downloadLinkBase As String = String.Empty
            Dim versionOnline As DrataliaVersionInfoResponse = GetDrataliaVersionForExcelAddin()

            ' The IsSage session flag selects both the base builds link and the manifest file
            ' name.
            Dim linkToFind As String = If(SessionVariables.IsSage, _seiBaseBuildsLink, _drataliaBaseBuildsLink)
            Dim addinKey As String = If(SessionVariables.IsSage, "SEI Excel Add-in.exe.json", "Dratalia Excel Add-in.exe.json")

            If CompareDrataliaToAddinVersion(versionOnline) Then
                Return True
            End If

            Dim thirdDigit As String = If(versionOnline.BuildDigits.Length = 4, versionOnline.BuildDigits(2), versionOnline.Release)
            ' EscapeDataString turns the spaces in the file name into %20, so the final path
            ' segment becomes "Dratalia%20Excel%20Add-in.exe.json".
            downloadLinkBase = $"{linkToFind}/{versionOnline.Version}/{thirdDigit}/{Uri.EscapeDataString(addinKey)}"

            Dim objVersionOnline As JObject = Nothing

            ' The token is passed to GetAsync, so a request slower than three seconds is
            ' cancelled; the resulting exception is caught and the method returns False.
            Using source As CancellationTokenSource = New CancellationTokenSource(TimeSpan.FromSeconds(3))
                Using client As HttpClient = New HttpClient()

                    ' EnsureSuccessStatusCode throws on any non-success status, which also ends in
                    ' False. Because of ConfigureAwait(False), the rest of the method may run off
                    ' the calling thread.
                    Dim jsonString = Await (Await client.GetAsync(downloadLinkBase, source.Token).ConfigureAwait(False)).EnsureSuccessStatusCode().Content.ReadAsStringAsync().ConfigureAwait(False)
                    objVersionOnline = JObject.Parse(jsonString)
                End Using
            End Using

            Return IsNewVersionAvailable(objVersionOnline)
        Catch ex As Exception
            ' Network errors, timeouts, bad JSON or a null version response are all logged here
            ' and reported as "no new version".
            _logger.LogError(ex, "An error occured while getting the excel version online.")
            Return False
        End Try
    End Function


#End Region
End Class
