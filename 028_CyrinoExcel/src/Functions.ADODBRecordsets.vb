' Builds an in-memory, client-side ADODB recordset from a catalog process query so a workbook can
' consume the result. getProcessADODBRecordSet initializes and authenticates, resolves the process
' and catalog, splits a trailing reporting-tree-node filter off the dimension list, caps the row
' count and builds a query model. It then hands the query executor two callbacks: one builds the
' recordset's columns from the returned metadata, the other appends each batch of string rows,
' converting every value to its field's ADODB type and optionally turning link-like values into
' HYPERLINK formulas. Both callbacks share one local recordset, so the metadata callback must run
' before any row callback. Failures come back as text in errorMsg, usually prefixed with
' "#Error!", instead of as exceptions.
#Region "Imports"

Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports BICoreModels
Imports BICoreModels.BusinessEntities
Imports Cyrino.BusinessLogic
Imports Cyrino.Excel.Service
Imports Cyrino.Info
Imports Cyrino.Prompt
Imports Excel
Imports Excel.DataLoading
Imports Microsoft.Extensions.Logging
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports Dratalia.DBProviders.Abstractions
Imports Dratalia.Globals
Imports Dratalia.Globals.Enums
Imports Dratalia.SharedResources
Imports Newtonsoft.Json
Imports ORMModels
Imports Session
Imports [Shared].Objects

#End Region

Partial Public Class Functions

#Region "OBSOLETE Process related"

#Region "ADODB related"

    ''' <summary>
    ''' Creates one field per metadata column, in metadata order, by finding the catalog process
    ''' column it came from and using that column's descriptive name. A metadata column with no
    ''' matching process column aborts the whole build. The recordset is opened static and
    ''' optimistic with a client cursor, so rows can later be added with AddNew without any data
    ''' source behind it.
    ''' </summary>
    Private Function PrepareADODBRecordSet(ByRef metadata As List(Of BISqlColumnMetaData), catInfo As CatalogInfo, tooManyRowsExceptionThreshold As Integer,
                                           Optional isPivotTable As Boolean = False) As ADODB.Recordset
        Dim rsTarget As New ADODB.Recordset
        Dim arrayColumnNames As New List(Of String)
        Try
            rsTarget.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Dim fields As ADODB.Fields = rsTarget.Fields
            Dim columnCounter As Integer
            '---------------------------------------------------------------------
            'Creating the recordset
            For Each currCol As BISqlColumnMetaData In metadata
                ' The metadata name is expected in the form source__fieldkey. For example, a
                ' process column with source Sales and field key Amount matches the metadata
                ' column Sales__Amount.
                Dim currentColumn As ColumnInfo =
                    catInfo.CatalogProcess.ProcessColumns.Find(Function(x) x.ColumnSource & "__" & x.FieldKeyInScript = currCol.ColumnName)
                If currentColumn Is Nothing Then
                    Throw New Exception("Column " & currCol.ColumnName & " not found in catalog process")
                End If
                columnCounter = 0
                Dim currColumnName As String = currentColumn.ColumnDescriptiveName
                ' Removes one pair of surrounding brackets, so [Net Sales] becomes Net Sales. The
                ' length check stops a lone "[" from being treated as wrapped.
                If currColumnName.Length > 1 _
                    AndAlso Left(currColumnName, 1).Equals("[") _
                    AndAlso Right(currColumnName, 1).Equals("]") Then
                    currColumnName = Right(currColumnName, currColumnName.Length - 1)
                    currColumnName = Left(currColumnName, currColumnName.Length - 1)
                End If

                ' For pivot tables on an Azure SQL Data Warehouse source, spaces become
                ' underscores, so Net Sales becomes Net_Sales before the duplicate check runs.
                If isPivotTable AndAlso catInfo.DataSourceType = DataSourceType.AZURE_SQL_DATA_WAREHOUSE Then currColumnName = currColumnName.Replace(" ", "_")

                Dim currColumnNameRef As String = currColumnName
                ' Field names must be unique regardless of case. The list stores lowercased names,
                ' and each retry builds on the unsuffixed name. For example, Amount, amount and
                ' AMOUNT become Amount, amount (1) and AMOUNT (2).
                While arrayColumnNames.Contains(currColumnName.ToLower)
                    columnCounter = columnCounter + 1
                    currColumnName = currColumnNameRef & " (" & columnCounter & ")"
                End While

                arrayColumnNames.Add(currColumnName.ToLower)

                ' The field is appended with a defined size of 0 and the type chosen by
                ' ConvertDataTypeToADODBDataType. That type later decides how AddToADODBRecordSet
                ' parses each incoming string.
                fields.Append(currColumnName, ConvertDataTypeToADODBDataType(currCol.JSType, currCol.Precision, currCol.DataType),
                              0, ADODB.FieldAttributeEnum.adFldUnspecified, Reflection.Missing.Value)
                If currCol.IsNullable Then
                    ' This assignment replaces the unspecified attribute with the nullable flag.
                    ' Non-nullable columns keep adFldUnspecified.
                    fields(fields.Count - 1).Attributes = ADODB.FieldAttributeEnum.adFldIsNullable
                End If

                ' Precision and scale are set only on non-string fields. CByte raises an overflow
                ' for values above 255, which the Catch below passes on.
                If currCol.JSType <> JavaScriptType.String Then
                    fields(fields.Count - 1).Precision = CByte(currCol.Precision)
                    fields(fields.Count - 1).NumericScale = CByte(currCol.Scale)
                End If

            Next
            '---------------------------------------------------------------------
            rsTarget.Open(CursorType:=ADODB.CursorTypeEnum.adOpenStatic, LockType:=ADODB.LockTypeEnum.adLockOptimistic, Options:=0)

        Catch ex As Exception
            ' The local reference is dropped before rethrowing, so the caller gets the exception
            ' and no recordset.
            rsTarget = Nothing
            Throw
        End Try

        Return rsTarget
    End Function

    ''' <summary>
    ''' Maps a column's JavaScript-style type, its precision and its .NET type name to an ADODB
    ''' field type. Any type without a specific mapping becomes adVariant.
    ''' </summary>
    Private Shared Function ConvertDataTypeToADODBDataType(ByVal colType As JavaScriptType, precision As Integer, dataType As String) As ADODB.DataTypeEnum
        Dim adodbType As ADODB.DataTypeEnum

        Select Case colType
            Case JavaScriptType.Number

                ' A Number column is stored as double when its .NET type is Double, Single or
                ' System.Numeric, or when it has a nonzero precision, and as integer otherwise.
                ' For example, System.Decimal with precision 2 gives adDouble, and with precision
                ' 0 gives adInteger.
                If dataType = "System.Double" Or
                    dataType = "System.Single" Or
                    dataType = "System.Numeric" Or precision > 0 Then

                    adodbType = ADODB.DataTypeEnum.adDouble
                Else
                    adodbType = ADODB.DataTypeEnum.adInteger
                End If

            Case JavaScriptType.String
                ' Strings map to adVariant, so ConvertADODBRecordSetValueToSystemTypeValue stores
                ' them through its default branch as trimmed text.
                adodbType = ADODB.DataTypeEnum.adVariant
            Case JavaScriptType.Integer
                ' Only System.Int64 widens to adBigInt. Every other Integer column becomes a
                ' 32-bit adInteger.
                If dataType = "System.Int64" Then
                    adodbType = ADODB.DataTypeEnum.adBigInt
                Else
                    adodbType = ADODB.DataTypeEnum.adInteger
                End If
            Case JavaScriptType.Date
                adodbType = ADODB.DataTypeEnum.adDate
            Case JavaScriptType.DateTime
                adodbType = ADODB.DataTypeEnum.adDate
            Case JavaScriptType.Time
                adodbType = ADODB.DataTypeEnum.adDBTime
            Case JavaScriptType.Boolean
                ' Boolean columns are adVariant too, so their values are stored as trimmed text
                ' and are not parsed by the adBoolean branch.
                adodbType = ADODB.DataTypeEnum.adVariant
            Case Else
                adodbType = ADODB.DataTypeEnum.adVariant
        End Select

        Return adodbType
    End Function

    ''' <summary>
    ''' Same mapping idea keyed on DrataliaDataTypes. YEAR and YearMonth map to adDate, TIMEOFFSET
    ''' maps to adDBTime, and NUMERIC splits on precision just as Number does above.
    ''' </summary>
    Private Shared Function ConvertDrataliaDataTypeToADODBDataType(ByVal colType As DrataliaDataTypes, precision As Integer) As ADODB.DataTypeEnum
        Dim adodbType As ADODB.DataTypeEnum

        Select Case colType

            Case DrataliaDataTypes.NUMERIC
                If precision > 0 Then
                    adodbType = ADODB.DataTypeEnum.adDouble
                Else
                    adodbType = ADODB.DataTypeEnum.adInteger
                End If
            Case DrataliaDataTypes.CHAR
                adodbType = ADODB.DataTypeEnum.adVariant
            Case DrataliaDataTypes.Integer
                adodbType = ADODB.DataTypeEnum.adInteger
            Case DrataliaDataTypes.Date
                adodbType = ADODB.DataTypeEnum.adDate
            Case DrataliaDataTypes.YEAR
                adodbType = ADODB.DataTypeEnum.adDate
            Case DrataliaDataTypes.YearMonth
                adodbType = ADODB.DataTypeEnum.adDate
            Case DrataliaDataTypes.Time
                adodbType = ADODB.DataTypeEnum.adDBTime
            Case DrataliaDataTypes.TIMEOFFSET
                adodbType = ADODB.DataTypeEnum.adDBTime
            Case Else
                adodbType = ADODB.DataTypeEnum.adVariant
        End Select

        Return adodbType
    End Function

    ''' <summary>
    ''' Appends one record per inner list and assigns its values by position, so a row must not hold
    ''' more values than the recordset has fields. The hyperlink flags are used only when there is
    ''' exactly one flag per field. Because rs is passed ByRef, a failure also sets the caller's
    ''' variable to Nothing before the exception is rethrown.
    ''' </summary>
    Private Function AddToADODBRecordSet(ByRef rs As ADODB.Recordset, ByRef data As List(Of List(Of String)), tooManyRowsExceptionThreshold As Integer,
                                         Optional hyperlinkFieldsIndexes() As Boolean = Nothing) As Boolean
        Try

            Dim currItem As String
            Dim i As Integer
            Dim currRow As List(Of String)
            Dim fields As ADODB.Fields
            fields = rs.Fields
            ' A flag array of the wrong length switches hyperlink conversion off for the whole
            ' batch instead of failing.
            If hyperlinkFieldsIndexes IsNot Nothing AndAlso hyperlinkFieldsIndexes.Length <> fields.Count Then
                hyperlinkFieldsIndexes = Nothing
            End If

            For Each currRow In data
                rs.AddNew()

                i = 0
                For Each currItem In currRow
                    ' The raw string is converted according to the field's ADODB type, so a string
                    ' column receives trimmed text and a numeric column receives a parsed number.
                    fields(i).Value = ConvertADODBRecordSetValueToSystemTypeValue(currItem, fields(i).Type)
                    ' Link conversion has its own Try, so any failure while building the formula
                    ' leaves the plain converted value in the cell.
                    Try
                        If hyperlinkFieldsIndexes IsNot Nothing AndAlso hyperlinkFieldsIndexes(i) = True Then
                            Dim hyperLink = ExtractHyperlinkInfo(fields(i).Value)
                            If hyperLink IsNot Nothing Then
                                Dim hyperlinkText As String = hyperLink.Value.Item1
                                Dim hyperlinkUrl As String = hyperLink.Value.Item2
                                ' A link with empty text gets the localized details label as its
                                ' visible text.
                                If String.IsNullOrEmpty(hyperlinkText) Then hyperlinkText = SharedResourceManager.GetString("STR_DETAILS")

                                'Escape double quotes in text and url to avoid Excel formula errors
                                hyperlinkText = hyperlinkText.Replace("""", """""")
                                hyperlinkUrl = hyperlinkUrl.Replace("""", """""")

                                ' For example, the url docs/page with the text Say "hi" becomes
                                ' =HYPERLINK("docs/page","Say ""hi""").
                                fields(i).Value = "=HYPERLINK(""" & hyperlinkUrl & """,""" & hyperlinkText & """)"
                            End If
                        End If
                    Catch
                        'nothing to do
                    End Try

                    i = i + 1
                Next

                ' The row limit is checked after each added record. A threshold of 0 or less
                ' disables it, and getProcessADODBRecordSet always passes 0.
                If tooManyRowsExceptionThreshold > 0 AndAlso rs.RecordCount > tooManyRowsExceptionThreshold Then
                    Throw New Exception("Too many rows for the DataTable to handle(" & rs.RecordCount.ToString & ")")
                End If
            Next
        Catch ex As Exception
            rs = Nothing
            Throw
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Parses one string into the .NET type matching an ADODB field type, using
    ''' CultureSettings.CaltetixDefaultCulture for numbers and dates. Because returnValue is an
    ''' Object passed ByRef to the TryParse calls, a failed parse leaves that type's default value,
    ''' such as 0, False or DateTime.MinValue, rather than Nothing.
    ''' </summary>
    Private Shared Function ConvertADODBRecordSetValueToSystemTypeValue(ByVal value As String, ByVal dataType As ADODB.DataTypeEnum) As Object
        Dim returnValue As Object

        Select Case dataType

            Case ADODB.DataTypeEnum.adVarChar
                ' A Nothing value becomes an empty string here and in the default branch, so text
                ' fields never receive Nothing.
                If IsNothing(value) = False Then
                    returnValue = value.Trim()
                Else
                    returnValue = String.Empty
                End If
            Case ADODB.DataTypeEnum.adInteger
                Integer.TryParse(value, NumberStyles.Any, CultureSettings.CaltetixDefaultCulture, returnValue)
            Case ADODB.DataTypeEnum.adDouble
                Double.TryParse(value, NumberStyles.Any, CultureSettings.CaltetixDefaultCulture, returnValue)
            Case ADODB.DataTypeEnum.adCurrency
                Decimal.TryParse(value, NumberStyles.Any, CultureSettings.CaltetixDefaultCulture, returnValue)
            Case ADODB.DataTypeEnum.adDate
                ' An eight-character value is read exactly as yyyyMMdd, and any other length goes
                ' through a culture-aware general parse. For a Nothing value, the length test is
                ' not true, so the general parse runs, fails, and DateTime.MinValue results.
                If value?.Trim().Length = 8 Then
                    DateTime.TryParseExact(value?.Trim(), "yyyyMMdd", CultureSettings.CaltetixDefaultCulture, DateTimeStyles.None, returnValue)
                Else
                    DateTime.TryParse(value?.Trim(), CultureSettings.CaltetixDefaultCulture, DateTimeStyles.None, returnValue)
                End If
            Case ADODB.DataTypeEnum.adDBTime
                ' Times must match HH:mm:ss exactly. A value without seconds or with fractional
                ' seconds fails to parse and yields DateTime.MinValue.
                DateTime.TryParseExact(value?.Trim(), "HH:mm:ss", CultureSettings.CaltetixDefaultCulture, DateTimeStyles.None, returnValue)
            Case ADODB.DataTypeEnum.adBoolean
                Boolean.TryParse(value, returnValue)
            Case ADODB.DataTypeEnum.adUnsignedTinyInt
                Byte.TryParse(value, NumberStyles.Any, CultureSettings.CaltetixDefaultCulture, returnValue)
            Case ADODB.DataTypeEnum.adChar
                Char.TryParse(value, returnValue)
            Case ADODB.DataTypeEnum.adSmallInt
                Short.TryParse(value, NumberStyles.Any, CultureSettings.CaltetixDefaultCulture, returnValue)
            Case ADODB.DataTypeEnum.adBigInt
                Long.TryParse(value, NumberStyles.Any, CultureSettings.CaltetixDefaultCulture, returnValue)
            Case ADODB.DataTypeEnum.adTinyInt
                SByte.TryParse(value, NumberStyles.Any, CultureSettings.CaltetixDefaultCulture, returnValue)
            Case ADODB.DataTypeEnum.adSingle
                Single.TryParse(value, NumberStyles.Any, CultureSettings.CaltetixDefaultCulture, returnValue)
            Case ADODB.DataTypeEnum.adUnsignedSmallInt
                UInt16.TryParse(value, NumberStyles.Any, CultureSettings.CaltetixDefaultCulture, returnValue)
            Case ADODB.DataTypeEnum.adUnsignedInt
                UInteger.TryParse(value, NumberStyles.Any, CultureSettings.CaltetixDefaultCulture, returnValue)
            Case ADODB.DataTypeEnum.adUnsignedBigInt
                ULong.TryParse(value, NumberStyles.Any, CultureSettings.CaltetixDefaultCulture, returnValue)
            Case Else
                If IsNothing(value) = False Then
                    returnValue = value.Trim
                Else
                    returnValue = String.Empty
                End If
        End Select

        Return returnValue
    End Function

    ''' <summary>
    ''' Reads the first HTML anchor whose href is in double quotes and returns its inner text and
    ''' href, both trimmed. Singleline mode lets the inner text span lines, and any tags inside it
    ''' are kept. For example, &lt;a class="x" href="p.html"&gt;Report&lt;/a&gt; gives (Report,
    ''' p.html). An anchor with a single-quoted href does not match, so Nothing is returned.
    ''' </summary>
    Private Shared Function GetHyperlinkFromHTML(input As String) As (text As String, url As String)?
        Try
            Dim pattern As String = "<a\s+[^>]*href=""([^""]+)""[^>]*>(.*?)</a>"
            Dim regex As New Regex(pattern, RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Dim hyperMatch As Match = regex.Match(input)

            If hyperMatch.Success Then
                Dim url As String = If(hyperMatch.Groups.Count > 1, hyperMatch.Groups(1).Value.Trim(), Nothing)
                Dim text As String = If(hyperMatch.Groups.Count > 2, hyperMatch.Groups(2).Value.Trim(), Nothing)

                If url Is Nothing AndAlso text Is Nothing Then
                    Return Nothing
                End If

                Return (text, url)
            End If
        Catch
            'nothing to do
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Reads the first markdown link, matching lazily. For example, [Sales](q?id=1) gives (Sales,
    ''' q?id=1). Any regex failure is swallowed, and Nothing is returned.
    ''' </summary>
    Private Function GetHyperlinkFromMarkdown(input As String) As (text As String, url As String)?
        Try

            Dim regex As New Regex("\[(.*?)\]\((.*?)\)")
            Dim hyperMatch As Match = regex.Match(input)

            If hyperMatch.Success Then
                Dim url As String = If(hyperMatch.Groups.Count > 2, hyperMatch.Groups(2).Value.Trim(), Nothing)
                Dim text As String = If(hyperMatch.Groups.Count > 1, hyperMatch.Groups(1).Value.Trim(), Nothing)

                If url Is Nothing AndAlso text Is Nothing Then
                    Return Nothing
                End If

                Return (text, url)
            End If
        Catch
            'nothing to do
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Decides how a cell value becomes link text and url. An empty or Nothing input returns two
    ''' empty strings rather than Nothing, so the caller still writes a formula, with an empty url
    ''' and the details label as its text.
    ''' </summary>
    Public Function ExtractHyperlinkInfo(input As String) As (text As String, url As String)?
        If input Is Nothing OrElse input.Length = 0 Then
            Return (String.Empty, String.Empty)
        End If

        ' Values starting with "[" or "<" are read as a markdown link [text](url) or an HTML
        ' anchor; one that is neither yields no link, so the cell keeps its original text.
        If input(0) = "[" Then
            Return GetHyperlinkFromMarkdown(input)
        End If

        If input(0) = "<" Then
            Return GetHyperlinkFromHTML(input)
        End If

        ' Any other value is used whole as the url under the details label. For example,
        ' reports/42 gives (details label, reports/42).
        Return (SharedResourceManager.GetString("STR_DETAILS"), input)

    End Function

    ''' <summary>
    ''' Pivot-table entry point. It accepts a comma-separated column list, converts it to the !@!
    ''' separator, and delegates with hyperlink conversion off and pivot naming on. A Nothing column
    ''' list throws at Replace, which is logged and reported through errorMsg.
    ''' </summary>
    Public Function getProcessADODBRecordSetForPivotTable(ByRef errorMsg As String, environmentKey As String, catalogProcessId As String, SLICEID As String, dimensionList As String, dimensionsValue As String,
        columnSelected As String, orderByField As String, orderByAD As String, topX As String, Optional fromControl As String = "", Optional isDistinctSelect As Boolean = False, Optional reportingTreeNodeId As String = "") As ADODB.Recordset
        Try
            ' For example, A,B,C becomes A!@!B!@!C.
            columnSelected = columnSelected.Replace(",", "!@!")
            Return getProcessADODBRecordSet(errorMsg, environmentKey, catalogProcessId, SLICEID, dimensionList, dimensionsValue, columnSelected, orderByField, orderByAD, topX, fromControl, isDistinctSelect, reportingTreeNodeId, False, True)
        Catch ex As Exception
            _logger.LogError("Error in GetProcessSQL " & ex.ToString & If(ex.InnerException IsNot Nothing, Environment.NewLine & ex.InnerException.ToString, ""))
            errorMsg = "#Error!" & ex.Message
            Return Nothing
        End Try

    End Function

    Public Function getProcessADODBRecordSet(ByRef errorMsg As String, environmentKey As String, catalogProcessId As String, SLICEID As String, dimensionList As String, dimensionsValue As String,
        columnSelected As String, orderByField As String, orderByAD As String, topX As String, Optional fromControl As String = "", Optional isDistinctSelect As Boolean = False, Optional reportingTreeNodeId As String = "", Optional ConvertHyperlinksToFormulas As Boolean = False, Optional isPivotTable As Boolean = False) As ADODB.Recordset

        ' Main entry point. It returns a filled recordset, or Nothing with errorMsg set.
        Dim processBL As New ProcessBL(SessionVariables.ServiceManager)
        Dim envBL As New EnvironmentBL(SessionVariables.ServiceManager)
        Dim processInfo As New ProcessInfo()
        Dim listEnvironments As New List(Of BICoreModels.BusinessEntities.EnvironmentEntity)

        Try
            ' Initialization has to succeed before any catalog or query call is made.
            If Not Init(False, False, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) Then
                errorMsg = "Initialization failed"
                Return Nothing
            End If

            ' Unauthenticated calls return Nothing with errorMsg set to #Authentication!.
            If IsAuthenticated() Then
                Dim fieldTableMapping As New ProcessFieldTableMapping()
                Dim lstfieldTableMapping As New List(Of ProcessFieldTableMapping)()
                processInfo = CatalogBL.Instance.GetSingleObject(catalogProcessId, environmentKey).CatalogProcess
                Dim catalogInfoDTO As CatalogInfo
                catalogInfoDTO = Nothing
                Cyrino.Excel.Service.CentralPointAppBlock.Instance.TryGetCatalog(catalogProcessId, catalogInfoDTO, environmentKey)

                ' A trailing %ReportingTreeNode% dimension holds a node id instead of a normal
                ' filter, and is split off here. For example, the list Region,%ReportingTreeNode%
                ' with the values West!@!17 gives node 17, the list Region and the value West.
                ' When there is no separator, the whole value is the node id and both strings are
                ' cleared.
                If dimensionList.EndsWith("%ReportingTreeNode%") AndAlso dimensionList.Contains("%ReportingTreeNode%") Then
                    reportingTreeNodeId = If(dimensionsValue.Contains("!@!"), dimensionsValue.Substring(dimensionsValue.LastIndexOf("!@!") + 3), dimensionsValue)
                    If Not dimensionsValue.Contains("!@!") Then
                        dimensionList = String.Empty
                        dimensionsValue = String.Empty
                    Else
                        dimensionList = dimensionList.Substring(0, dimensionList.LastIndexOf(","c))
                        dimensionsValue = dimensionsValue.Substring(0, dimensionsValue.LastIndexOf("!@!"))
                    End If
                End If
                Dim useReportingTreeNodeFilters As Boolean = True
                ' Gets the reporting conditions for the resolved node id, and passes them into the
                ' query model built below.
                Dim listReportingCriterias As List(Of Dictionary(Of String, ExcelFormulaParamInfo)) = _proxy.GetReportingConditions(catalogInfoDTO, reportingTreeNodeId, useReportingTreeNodeFilters)
                PromptProcessStoredProcedure(environmentKey, processInfo)
                Dim numberOfRowsToFetch As Integer = 0
                ' A missing or non-numeric topX becomes -1, which means every row.
                If topX Is Nothing Then
                    numberOfRowsToFetch = -1
                Else
                    If Integer.TryParse(topX, numberOfRowsToFetch) = False Then
                        numberOfRowsToFetch = -1
                    End If
                End If

                ' The cap applies when MaximumRecords is nonzero and below the requested count,
                ' or when topX is missing or not a number, which requests every row (-1).
                If processInfo.Performance IsNot Nothing AndAlso (numberOfRowsToFetch < 0 OrElse processInfo.Performance.MaximumRecords < numberOfRowsToFetch) AndAlso processInfo.Performance.MaximumRecords <> 0 Then
                    numberOfRowsToFetch = processInfo.Performance.MaximumRecords
                End If
                Dim currentDimensionsValue As Dictionary(Of String, ExcelFormulaParamInfo) = New Dictionary(Of String, ExcelFormulaParamInfo)

                ' Swaps the three-character !@! separator for the first character code from 0 to
                ' 126 that does not occur in the values, so a single-character Split can be used.
                ' For example, West!@!East becomes West, then Chr(0), then East, which splits into
                ' West and East. If every one of those codes occurs, no swap happens and the
                ' values stay as one entry.
                Dim currChr As Integer = 0
                For index As Integer = 0 To 126
                    If Not dimensionsValue.Contains(Chr(index)) Then
                        dimensionsValue = dimensionsValue.Replace("!@!", Chr(index))
                        currChr = index
                        Exit For
                    End If
                Next
                ' Dimension names split on commas with empty entries dropped. Values split on the
                ' chosen character with empty entries kept, so an empty filter value still holds
                ' its place.
                currentDimensionsValue = BuildDimensionsAndValuesDictionary(catalogInfoDTO, dimensionList.Split(",".ToCharArray(), StringSplitOptions.RemoveEmptyEntries), dimensionsValue.Split(Chr(currChr)))
                Try
                    Dim dataLoadingService As New Global.Excel.DataLoading.DataLoadingService()
                    Dim lstColumnSelected As String()
                    lstColumnSelected = columnSelected.Split(New String() {"!@!"}, StringSplitOptions.RemoveEmptyEntries)
                    ' With no column selection, every published dimension and measure column is
                    ' used. Restricted measures are removed when the catalog uses the real-time
                    ' stored procedure.
                    If columnSelected = String.Empty Then
                        Dim measures As New List(Of ColumnInfo)(catalogInfoDTO.CatalogPublishedDimensionColumns.Concat(catalogInfoDTO.CatalogPublishedMeasureColumns))
                        If catalogInfoDTO?.IsUsingSageIntacctRealTimeStoredProcedure Then measures.RemoveAll(Function(measure) RestrictedMeasures.Contains(measure.FieldKeyInScript))
                        lstColumnSelected = measures.Select(Function(c) c.ColumnFullName_SourceAndField).ToArray()
                    End If
                    Dim isHyperlinkFields() As Boolean = Nothing
                    If ConvertHyperlinksToFormulas Then
                        ' One flag per selected column. AddToADODBRecordSet ignores the flags if
                        ' their count differs from the recordset's field count.
                        isHyperlinkFields = GetArrayOfHyperlinkFieldsIndexes(lstColumnSelected, processInfo)
                    End If

                    ' When a sort field is given without a direction, ascending order is used.
                    If orderByField IsNot Nothing AndAlso orderByAD Is Nothing Then orderByAD = "ASC"


                    Dim query As QueryAggregateModel = dataLoadingService.GetQueryAggregateModel(environmentKey,
                        catalogInfoDTO, currentDimensionsValue, lstColumnSelected, New String(lstColumnSelected.Length - 1) {},
                        numberOfRowsToFetch, isDistinctSelect, orderByField, orderByAD, Nothing, listReportingCriterias)

                    QryService.LogQAM(query, True, _logger)

                    Dim localRecordset As ADODB.Recordset
                    localRecordset = Nothing

                    ' Both callbacks capture localRecordset. The metadata callback creates it, and
                    ' each row batch is appended to it. Threshold 0 disables the row limit.
                    Dim prepareMDSRSFunc As Action(Of List(Of BISqlColumnMetaData)) =
                        Sub(metadata) localRecordset = PrepareADODBRecordSet(metadata, catalogInfoDTO, 0, isPivotTable)
                    Dim addRowsFunc As Action(Of List(Of List(Of String))) =
                        Sub(rows) AddToADODBRecordSet(localRecordset, rows, 0, isHyperlinkFields)
                    ' The executor returns Nothing on success and error text otherwise.
                    Dim r As String = New DataAccessBL(SessionVariables.ServiceManager).ExecuteQueryAggregateModelQuery(True, query, prepareMDSRSFunc, addRowsFunc)

                    If (r = Nothing) Then
                        ' The result always holds at least two rows: an empty result gets two
                        ' blank rows and a single-row result gets one. If no metadata arrived,
                        ' localRecordset is Nothing, and the resulting exception is reported
                        ' through errorMsg.
                        If localRecordset.RecordCount < 2 Then
                            AddEmptyLinesToADODBRecordset(localRecordset, 2 - localRecordset.RecordCount)
                        End If

                        Return localRecordset
                    Else
                        ' A query error is reported with the executor's text and no recordset,
                        ' since control falls through to the final Return Nothing.
                        errorMsg = $"Error during query {r}"
                    End If
                Catch ex As DataLoadingException
                    ' Data-loading failures report their ExcelMessage text rather than the
                    ' exception message.
                    _logger.LogError(ex, "Error in DataLoading")
                    errorMsg = $"#Error!{ex.ExcelMessage}"
                Catch ex As Exception
                    _logger.LogError(ex, "Error in getProcessADODBRecordSet")
                    errorMsg = $"#Error!{ex.Message}"
                End Try
            Else

                errorMsg = "#Authentication!"
            End If
        Catch ex As DataLoadingException
            _logger.LogError(ex, "Error in DataLoading")
            errorMsg = $"#Error!{ex.ExcelMessage}"
        Catch ex As System.Exception
            _logger.LogError(ex, "Error in getProcessADODBRecordSet")
            errorMsg = $"#Error!{ex.Message}"
        End Try

        ' Every path that did not return a recordset ends here, with errorMsg already set.
        Return Nothing

    End Function

#End Region

#End Region


End Class
