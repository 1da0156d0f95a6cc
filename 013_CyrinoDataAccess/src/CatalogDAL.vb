' Loads the Excel-published processes a user may see into an in-memory XML catalog document when
' the object is built, then turns catalog nodes into CatalogInfo objects on request. The
' constructor turns the service's process list into XML through ConverToXML, and GetAllObjects and
' GetSingleObject select nodes from that document. Each node goes through FillObjectInfo, which
' resolves the main process and its data source through ProcessDAL and EnvironmentDAL and then
' splits the process columns with FillColumns. The XML document and the ProcessDAL instance are
' shared by every lookup for the object's lifetime.
Imports System.Text
Imports Cyrino.Info
Imports System.Xml
Imports Cyrino.Info.Helper
Imports Cyrino.Basics
Imports Cyrino.Basics.Resources.MessageBox
Imports BusinessEntities = BICoreModels.BusinessEntities
Imports BICoreModels
Imports BICoreModels.Interfaces
Imports BICoreModels.Models
Imports BICoreModels.ServiceModels
Imports BICoreModels.Views

Public Class CatalogDAL : Inherits BaseDAL

    Private ReadOnly _pDal As ProcessDAL
    ''' <summary>
    ''' Stays an empty document when the service reports failure, so later lookups find no catalog
    ''' nodes: GetAllObjects returns an empty list and GetSingleObject returns Nothing.
    ''' </summary>
    Private _xmlDoc As XmlDocument

    Public Sub New(ByVal userId As String, ByVal serviceManager As Dratalia.Interfaces.IServiceManager)
        MyBase.New(serviceManager)

        Try
            _pDal = New ProcessDAL(_serviceManager)

            _xmlDoc = New XmlDocument
            ' EventEntity is copied from the response before the result flag is checked, so
            ' callers can read the service event even when no catalogs are loaded.
            Dim getProcessesAvailableToUserAndPublishedForExcelResponse = securityClient.GetProcessesAvailableToUserAndPublishedForExcel(userId)
            Me.EventEntity = getProcessesAvailableToUserAndPublishedForExcelResponse.EventEntity
            If getProcessesAvailableToUserAndPublishedForExcelResponse.GetProcessesAvailableToUserAndPublishedForExcelResult Then
                Dim xmlCatalogs As String = ConverToXML(getProcessesAvailableToUserAndPublishedForExcelResponse.Processes.ToList())
                _xmlDoc.LoadXml(xmlCatalogs)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing when a development environment is given but the process has no data source
    ''' ID, or when ProcessDAL yields no process; any exception propagates to the caller.
    ''' </summary>
    Private Function FillObjectInfo(ByVal catalogNode As XmlNode, ByVal environmentId As String) As CatalogInfo
        Try
            Dim dalEnv As New EnvironmentDAL(_serviceManager)
            Dim newDataSourceEntity As BICoreModels.BusinessEntities.DataSourceEntity
            Dim catalogNickname As String = GetSubNodeText(catalogNode, "catNickname")
            Dim catalogMainProcessId As String = GetSubNodeText(catalogNode, "catProcess")
            Dim newCatalogInfo As New CatalogInfo With {
                .CatalogNickname = catalogNickname
            }

            ' A non-empty environment ID selects the development path, which needs the process's
            ' data source; an empty ID uses the webserver overload, which takes the process ID
            ' alone.
            If environmentId <> String.Empty Then
                ' For development environment, select main datasource's environment
                Dim dsId As String = _pDal.GetProcessDataSourceID(catalogMainProcessId)
                If dsId IsNot Nothing AndAlso dsId <> String.Empty Then
                    'Vérifier si la source de données est dans l'environnement choisi
                    Dim environments = dalEnv.GetAllEnvAndDataSource()
                    ' Only the environment whose ID matches is inspected, and the loop stops at
                    ' the first one holding the data source. If none holds it, newDataSourceEntity
                    ' is still Nothing when it is passed to ProcessDAL and DataSourceType keeps
                    ' its default.
                    For Each environment In environments
                        If environment.ID = environmentId Then
                            ' environment Key is selected
                            If environment.DataSources.ContainsKey(dsId) Then
                                newDataSourceEntity = environment.DataSources(dsId)
                                newCatalogInfo.DataSourceType = newDataSourceEntity.DataSourceType
                                Exit For
                            End If
                        End If
                    Next
                    newCatalogInfo.CatalogProcess = _pDal.FillObjectInfo(catalogMainProcessId, newDataSourceEntity, environmentId)
                    ' Must run after CatalogProcess is set, because the check reads the process's
                    ' SQL FROM text.
                    newCatalogInfo.IsUsingSageIntacctRealTimeStoredProcedure = IsSageIntacctRealTimeStoredProcedureModel(newCatalogInfo)
                Else
                    Return Nothing
                End If
            Else
                ' for webserver
                newCatalogInfo.CatalogProcess = _pDal.FillObjectInfo(catalogMainProcessId)
            End If

            If newCatalogInfo.CatalogProcess IsNot Nothing Then
                ' The column collections are passed ByRef as CatalogInfo properties, so the new
                ' instances created inside FillColumns are written back to those properties when
                ' it returns.
                FillColumns(catalogNode, newCatalogInfo.CatalogProcess.ProcessColumns, newCatalogInfo.CatalogPublishedDimensionColumns, newCatalogInfo.CatalogPublishedDimensionColumnsDic, newCatalogInfo.CatalogPublishedMeasureColumns, newCatalogInfo.CatalogParameters)
                newCatalogInfo.CatalogEnvironmentPublishList = GetEnvironmentsPublished(catalogNode)
                Return If(newCatalogInfo.CatalogProcess IsNot Nothing, newCatalogInfo, Nothing)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Only published processes become catalog elements, each with its nickname in catNickname and
    ''' its ID in catProcess. The name is escaped so it can sit in element text; for example
    ''' "A&amp;B&lt;C" is written as "A&amp;amp;B&amp;lt;C".
    ''' </summary>
    Private Function ConverToXML(ByVal processesList As List(Of ExcelPublishView)) As String

        Dim catalogs As New StringBuilder

        catalogs.AppendLine(Constants.XmlIso8859)
        catalogs.AppendLine("<catalogs>")
            For Each process In processesList
                If process.Published Then
                    Dim processNickName As String = process.ProcessName

                    ' "&" must be replaced first. Otherwise the entities added by the later
                    ' replacements would be escaped again, turning "<" into "&amp;lt;".
                    processNickName = processNickName.Replace("&", "&amp;")
                    processNickName = processNickName.Replace("<", "&lt;")
                    processNickName = processNickName.Replace(">", "&gt;")
                    processNickName = processNickName.Replace("'", "&apos;")
                    processNickName = processNickName.Replace("""", "&quot;")

                    catalogs.AppendLine("<catalog><catNickname>" & processNickName & "</catNickname><catProcess>" & process.ProcessID & "</catProcess></catalog>")
                End If
            Next
        catalogs.AppendLine("</catalogs>")
        Return catalogs.ToString
    End Function

    ''' <summary>
    ''' A missing child element yields an empty string rather than Nothing, so callers can compare
    ''' the result without a null check.
    ''' </summary>
    Private Function GetSubNodeText(ByVal node As XmlNode, ByVal subNodeName As String) As String
        Dim subNode As XmlNode = node.SelectSingleNode(subNodeName)
        If subNode Is Nothing Then
            Return String.Empty
        Else
            Return subNode.InnerText
        End If
    End Function
    ''' <summary>
    ''' Same contract as GetSubNodeText, applied to an attribute: an absent attribute yields an
    ''' empty string.
    ''' </summary>
    Private Function GetAttributeText(ByVal node As XmlNode, ByVal attributeName As String) As String
        Dim subNode As XmlNode = node.Attributes.GetNamedItem(attributeName)
        If subNode Is Nothing Then
            Return String.Empty
        Else
            Return subNode.Value
        End If
    End Function
    ''' <summary>
    ''' Rebuilds all four output collections from scratch, so values the caller held before are
    ''' discarded. Dimension and DimensionAttribute columns go to the dimension list and dictionary;
    ''' every other field type goes to the measures.
    ''' </summary>
    Private Sub FillColumns(ByVal node As XmlNode,
                            ByVal allColumnsFromProcess As List(Of ColumnInfo),
                            ByRef publishedDimensions As List(Of ColumnInfo),
                            ByRef publishedDimensionsDic As Dictionary(Of String, ColumnInfo),
                            ByRef publishedMeasures As List(Of ColumnInfo),
                            ByRef catalogParameters As Dictionary(Of String, ColumnInfo))

        'TEMP Solution
        publishedDimensions = New List(Of ColumnInfo)
        publishedMeasures = New List(Of ColumnInfo)
        publishedDimensionsDic = New Dictionary(Of String, ColumnInfo)
        catalogParameters = New Dictionary(Of String, ColumnInfo)
        ' When the node lists published columns, only those are used; when it lists none, every
        ' column of the process is published.
        Dim columnNodes As XmlNodeList = node.SelectNodes("catPublishedColumns/catColumn")
        If columnNodes IsNot Nothing AndAlso columnNodes.Count > 0 Then
            For Each columnNode As XmlNode In columnNodes
                Dim processColumn As ColumnInfo = Nothing
                ' Each catColumn must carry source and field attributes. The lookup key is
                ' "source.field" in lower case; for example source "Sales" and field "Amount" give
                ' "sales.amount". A column that is not found is skipped.
                FindHelpers.TryGetColumnFromList(allColumnsFromProcess, columnNode.Attributes.GetNamedItem("source").Value.ToLower & "." & columnNode.Attributes.GetNamedItem("field").Value.ToLower, processColumn)
                If processColumn IsNot Nothing Then
                    ' Only the first column that uses a given parameter name is kept, and columns
                    ' with no parameter are ignored here.
                    If Not String.IsNullOrEmpty(processColumn.ColumnParameter) AndAlso Not catalogParameters.ContainsKey(processColumn.ColumnParameter) Then
                        catalogParameters.Add(processColumn.ColumnParameter, processColumn)
                    End If
                    If processColumn.ColumnFieldType = ColumnFieldType.Dimension Or processColumn.ColumnFieldType = ColumnFieldType.DimensionAttribute Then
                        publishedDimensions.Add(processColumn)

                        ' Dictionary.Add throws if two published dimensions share the same
                        ' lower-cased full name.
                        publishedDimensionsDic.Add(processColumn.ColumnFullName_SourceAndField.ToLower, processColumn)
                    Else
                        publishedMeasures.Add(processColumn)
                    End If

                End If
            Next
        Else
            ' Same split as the branch above, written as two cases; the parameter and dictionary
            ' rules are the same.
            For Each processColumn As ColumnInfo In allColumnsFromProcess
                If Not String.IsNullOrEmpty(processColumn.ColumnParameter) AndAlso Not catalogParameters.ContainsKey(processColumn.ColumnParameter) Then
                    catalogParameters.Add(processColumn.ColumnParameter, processColumn)
                End If
                'on doit avoir la colonne
                If processColumn.ColumnFieldType = ColumnFieldType.Dimension Then
                    publishedDimensions.Add(processColumn)
                    publishedDimensionsDic.Add(processColumn.ColumnFullName_SourceAndField.ToLower, processColumn)
                ElseIf processColumn.ColumnFieldType = ColumnFieldType.DimensionAttribute Then
                    publishedDimensions.Add(processColumn)
                    publishedDimensionsDic.Add(processColumn.ColumnFullName_SourceAndField.ToLower, processColumn)
                Else
                    publishedMeasures.Add(processColumn)
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Returns an empty list, never Nothing, when the node has no environments/env children.
    ''' </summary>
    Private Function GetEnvironmentsPublished(node As XmlNode) As List(Of String)
        Dim envsPublished As List(Of String) = New List(Of String)
        Dim envNodes As XmlNodeList = node.SelectNodes("environments/env")
        If envNodes IsNot Nothing Then
            For Each envNode As XmlNode In envNodes
                envsPublished.Add(envNode.InnerText)
            Next
        End If
        Return envsPublished
    End Function
    Public Function GetSingleObject(ByVal catalogProcessID As String, ByVal environmentKey As String) As CatalogInfo
        Try
            ' Selects the first catalog whose catProcess text equals the given ID exactly; an
            ' unknown ID returns Nothing.
            Dim catalogNode As XmlNode = _xmlDoc.SelectSingleNode("//catalog[catProcess='" & catalogProcessID & "']")
            If catalogNode IsNot Nothing Then
                Return FillObjectInfo(catalogNode, environmentKey)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function GetPrompt(ByVal promptNickName As String, ByVal environmentKey As String) As PromptInfo
        Return _pDal.GetPrompt(promptNickName, environmentKey)
    End Function
    ''' <summary>
    ''' A failure on one catalog is shown in a message box and the loop moves on, so one bad catalog
    ''' does not stop the others. Catalogs for which FillObjectInfo returns Nothing are left out.
    ''' </summary>
    Public Function GetAllObjects(ByVal environmentId As String) As List(Of CatalogInfo)

        Try
            Dim returnValue As New List(Of CatalogInfo)
            Dim newCatalogInfo As CatalogInfo
            Dim catalogNodes As XmlNodeList = _xmlDoc.SelectNodes("//catalog")
            If catalogNodes IsNot Nothing Then

                For Each catalogNode As XmlNode In catalogNodes
                    Dim catalogProcessID As String
                    Try
                        catalogProcessID = GetSubNodeText(catalogNode, "catProcess")
                        newCatalogInfo = FillObjectInfo(catalogNode, environmentId)
                        If Not newCatalogInfo Is Nothing Then
                            returnValue.Add(newCatalogInfo)
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try

                Next

            End If
            GetAllObjects = returnValue
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Both operands are nullable because of the ?. operators. If(..., False) turns a Nothing
    ''' result into False, so a missing CatalogInfo, process or SQL text gives False. The result is
    ''' True only for a Sage Intacct data source whose SQL FROM text contains
    ''' "AccountBalanceByDimensions".
    ''' </summary>
    Private Function IsSageIntacctRealTimeStoredProcedureModel(catInfo As CatalogInfo) As Boolean
        Dim isSageIntacctModel = catInfo?.DataSourceType = DataSourceType.SAGE_INTACCT
        Dim hasStoredProcedure = catInfo?.CatalogProcess?.ProcessSQLFrom?.Contains("AccountBalanceByDimensions")
        Return If(isSageIntacctModel AndAlso hasStoredProcedure, False)
    End Function
End Class
