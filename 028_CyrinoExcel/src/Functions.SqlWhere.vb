' Turns filter arguments from Excel formulas into SQL WHERE text, finds which selected columns are
' hyperlinks, pads ADODB recordsets with blank rows, normalizes header text, and renders app links
' and reporting trees as XML. The filter path starts in BuildDimensionsAndValuesDictionary, which
' pairs dimension names with values by position and keys them by lowercased full column name.
' GetSqlWhereClause then sends each entry through GetExcelFunctionParamType and writes every
' literal through FormatSqlValueLiteral. The XML builders call Init first and read the shared
' _appLinksList and _proxy members. GetListOfHyperlinkFieldsIndexes reports errors through _logger
' and its errorMessage argument instead of throwing.
Imports System.Security.Authentication
Imports ADODB
Imports Cyrino.Basics
Imports Cyrino.Excel.Service
Imports Cyrino.Info
Imports Cyrino.Info.Helper
Imports Microsoft.Extensions.Logging
Imports Dratalia.Globals
Imports Dratalia.Globals.Exceptions
Imports Dratalia.ServiceManager
Imports Dratalia.ServiceManager.Factory
Imports [Shared].Objects

Partial Public Class Functions

#Region "Attributes"

#End Region

#Region "Methods"

#Region "Public"
    ''' <summary>
    ''' Builds an array parallel to columnsSelected, with zero-based positions, where an entry is
    ''' True only when the lowercased name is found in processInfo.ProcessColumnsDic and that
    ''' column's global format category is HyperLink. Names that are not found give False. For
    ''' example, {"Region","Link"} where only Link is a hyperlink column gives {False, True}.
    ''' </summary>
    Private Function GetArrayOfHyperlinkFieldsIndexes(columnsSelected As String(), processInfo As ProcessInfo) As Boolean()
        processInfo.ThrowIfNull(NameOf(processInfo))
        columnsSelected.ThrowIfNull(NameOf(columnsSelected))
        ' Sizing the array from columnsSelected keeps it aligned one-to-one with the input. An
        ' empty input gives an empty array.
        Dim r As Boolean() = New Boolean(0 To columnsSelected.Length - 1) {}
        For i As Integer = 0 To columnsSelected.Length - 1
            Dim pName As String = columnsSelected(i)?.ToLower()
            Dim pColInfo As ColumnInfo = Nothing
            processInfo.ProcessColumnsDic.TryGetValue(pName, pColInfo)
            r(i) = pColInfo IsNot Nothing AndAlso pColInfo.ColumnGlobalFormatCategoryType = BICoreModels.GlobalFormatCategoryType.HyperLink
        Next
        Return r
    End Function

    ''' <summary>
    ''' Returns the one-based positions of hyperlink columns in the caller's selection, packed in an
    ''' Object that holds an Integer array. Any failure is logged and errorMessage is set, and the
    ''' positions found so far are still returned. If the session is not authenticated, the thrown
    ''' AuthenticationException is caught the same way, so the caller gets an empty array and a
    ''' message.
    ''' </summary>
    Public Function GetListOfHyperlinkFieldsIndexes(ByRef errorMessage As String, ByVal environmentKey As String,
                                                  ByVal catalogProcessId As String, ByVal columnSelected As String) As Object

        Dim _prc As New ProcessInfo
        Dim catInfo As CatalogInfo = Nothing
        Dim hyperLinkFieldIndex As New List(Of Integer)()
        Try
            If IsAuthenticated() Then
                ' The catalog business object and the cached CatalogInfo are both required. A
                ' missing process or catalog throws MethodResultNullException, which the Catch
                ' below turns into errorMessage.
                Dim mCatalog = BusinessLogic.CatalogBL.Instance.GetSingleObject(catalogProcessId, environmentKey)
                MethodResultNullException.ThrowIfNull(mCatalog.CatalogProcess, "prc", "getListOfHyperlinkFieldsIndexes")
                CentralPointAppBlock.Instance.TryGetCatalog(catalogProcessId, catInfo, environmentKey)
                MethodResultNullException.ThrowIfNull(catInfo, "catInfo", "getListOfHyperlinkFieldsIndexes")
                ' Column names arrive joined by the "!@!" separator, and empty pieces are dropped.
                ' For example, "Region!@!Url!@!Sales" gives three names.
                Dim dataColumnSelected = columnSelected.Split(New String() {"!@!"}, StringSplitOptions.RemoveEmptyEntries)
                ' An empty selection means every published column. Dimensions come first, then
                ' measures, in the same order the caller's sheet is expected to use, so the
                ' returned positions line up with it.
                If columnSelected = String.Empty Then
                    dataColumnSelected = catInfo.CatalogPublishedDimensionColumns.Concat(catInfo.CatalogPublishedMeasureColumns) _
                                   .Select(Function(c As ColumnInfo) c.ColumnFullName_SourceAndField).ToArray
                End If
                For indxColumnSelected As Integer = 0 To dataColumnSelected.Length - 1
                    ' The lookup in ProcessColumnsDic uses lowercased names, so matching does not
                    ' depend on letter case.
                    Dim pName As String = dataColumnSelected(indxColumnSelected)?.ToLower()

                    Dim pColInfo As ColumnInfo
                    If pName IsNot Nothing Then
                        catInfo.CatalogProcess.ProcessColumnsDic.TryGetValue(pName, pColInfo)
                    End If
                    If pColInfo IsNot Nothing AndAlso pColInfo.ColumnGlobalFormatCategoryType = BICoreModels.GlobalFormatCategoryType.HyperLink Then
                        ' The position is stored one-based. For example, Url as the second
                        ' selected column adds 2.
                        hyperLinkFieldIndex.Add(indxColumnSelected + 1)
                    End If
                Next
            Else
                Throw New AuthenticationException
            End If
        Catch ex As Exception
            _logger.LogError(ex, "Error in getListOfHyperlinkFieldsIndexes")
            errorMessage = "Something went wrong when trying to get the hyperlinks " + ex.Message
        End Try
        Return hyperLinkFieldIndex.ToArray()
    End Function

    ''' <summary>
    ''' Appends count new records to rs. Each field is filled with the value
    ''' ConvertADODBRecordSetValueToSystemTypeValue produces from an empty string for that field's
    ''' ADO type. A count of zero or less adds nothing.
    ''' </summary>
    Private Sub AddEmptyLinesToADODBRecordset(ByRef rs As Recordset, ByVal count As Integer)
        ' Any exception stops the padding without being reported. Records already added stay in
        ' the recordset.
        Try
            Dim rsFields As Fields = rs.Fields
            For i As Integer = 1 To count
                rs.AddNew()
                For j = 0 To rsFields.Count - 1
                    rsFields(j).Value = ConvertADODBRecordSetValueToSystemTypeValue(String.Empty, rsFields(j).Type)
                Next
            Next

        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Private"
    ''' <summary>
    ''' For non-spreadsheet sources, spaces become underscores and accents are removed. FormD splits
    ''' each letter from its marks, the NonSpacingMark characters are dropped, and FormC recomposes
    ''' the rest. Example: "Année fiscale" gives "Annee_fiscale". SpreadSheet sources keep the
    ''' value as it is.
    ''' </summary>
    Private Function FormatHeader(value As String, dataSourceType As BICoreModels.DataSourceType) As String
        Dim sb As New System.Text.StringBuilder()
        If dataSourceType <> BICoreModels.DataSourceType.ODBC_EXCEL Then
            ' The space replacement runs before FormD decomposition, so the accent-stripping loop
            ' below sees the underscored text.
            Dim normalizedString As String = value.Replace(" ", "_").Normalize(System.Text.NormalizationForm.FormD)
            For i As Integer = 0 To normalizedString.Length - 1
                Dim c = normalizedString(i)
                Dim uc As Globalization.UnicodeCategory = Globalization.CharUnicodeInfo.GetUnicodeCategory(c)
                If (uc <> Globalization.UnicodeCategory.NonSpacingMark) Then
                    sb.Append(c)
                End If
            Next i
        Else
            sb.Append(value)
        End If

        ' The FormC pass runs on both branches, so a spreadsheet header is also recomposed to
        ' Unicode composed form.
        Return sb.ToString().Normalize(System.Text.NormalizationForm.FormC)
    End Function

    ''' <summary>
    ''' Wraps a value as a SQL literal and doubles embedded single quotes. An empty strQuotes marks
    ''' a numeric column: the value is left bare only if it parses as a decimal with invariant
    ''' culture and float style. For example, "12.5" gives 12.5, but "abc" gives 'abc'. With
    ''' strQuotes "'", "O'Brien" gives 'O''Brien'.
    ''' </summary>
    Private Shared Function FormatSqlValueLiteral(ByVal value As String, ByVal strQuotes As String) As String
        Dim numericValue As Decimal
        If strQuotes = "" AndAlso Not Decimal.TryParse(value, Globalization.NumberStyles.Float,
                                                       Globalization.CultureInfo.InvariantCulture, numericValue) Then
            Return "'" & value.Replace("'", "''") & "'"
        End If
        Return strQuotes & value.Replace("'", "''") & strQuotes
    End Function

    ''' <summary>
    ''' Builds a WHERE expression with one parenthesized condition per filtered dimension, joined
    ''' with " and ". Values of "*" or "[*:*]" add no condition, and an empty dictionary gives an
    ''' empty string. If any filtered key is not a published dimension column, the method returns at
    ''' once with the text of CStr(True). wrapWithBrackets chooses between
    ''' DataHelper.FormatFieldWithBrackets for the data source and the column's
    ''' ColumnFullName_ServerCalcAlone text.
    ''' </summary>
    Private Function GetSqlWhereClause(ByVal catInfo As CatalogInfo, ByVal dimensionsAndValues As Dictionary(Of String, ExcelFormulaParamInfo),
                                       ds As BICoreModels.BusinessEntities.DataSourceEntity, Optional wrapWithBrackets As Boolean = True) As String

        Dim whereClause As String = String.Empty
        Dim oParameterValuesList As New List(Of Object)
        Dim oWhereClause As String = String.Empty
        Dim whereClauses As New List(Of String)
        Dim index As Integer = 0
        Dim functionDimensions As String = String.Empty
        Dim pColInfo As ColumnInfo
        Dim strQuotes As String = String.Empty
        ' Entries are visited in dictionary order, which sets the order of the joined conditions.
        For Each dimensionKeyValuePair As KeyValuePair(Of String, ExcelFormulaParamInfo) In dimensionsAndValues
            Dim functionParamType As ExcelFunctionParamType = GetExcelFunctionParamType(dimensionKeyValuePair.Value)
            If (dimensionKeyValuePair.Value.ParamValue <> "*" And dimensionKeyValuePair.Value.ParamValue <> "[*:*]") Then
                Select Case functionParamType
                    Case ExcelFunctionParamType.ListOfItems, ExcelFunctionParamType.NotInListOfItems
                        pColInfo = FindHelpers.FindColumnByName(catInfo.CatalogPublishedDimensionColumns,
                                                                    dimensionKeyValuePair.Key.ToLower())
                        If pColInfo Is Nothing Then
                            Return CStr(True)
                        End If
                        ' strQuotes is recomputed for each dimension from its column's SQL type,
                        ' so a numeric column uses bare literals when they parse as numbers.
                        If Not pColInfo.IsSQLTypeNumeric Then
                            strQuotes = "'"
                        Else
                            strQuotes = ""
                        End If
                        functionDimensions &= "," & pColInfo.ColumnName
                        ' List values are split on every comma with no trimming or escaping, so a
                        ' value cannot itself contain a comma. For example, "North,South" on a
                        ' text column gives (col in ('North','South')).
                        Dim pArrDimValue As String() = dimensionKeyValuePair.Value.ParamValue.Split(",".ToCharArray())
                        Dim sbField As New System.Text.StringBuilder()
                        Dim containsEmptyString As Boolean = False
                        For Each pItem As String In pArrDimValue
                            ' The blank indicator is matched case-insensitively and is treated
                            ' like an empty item.
                            If String.Compare(pItem, Constants.BlankIndicator, True) = 0 Then
                                pItem = ""
                            End If
                            If pItem = String.Empty Then
                                If pColInfo.IsSQLTypeNumeric Then
                                    ' On a numeric column an empty item becomes the string "0", so
                                    ' the IN list gets 0 instead of an empty literal.
                                    ' containsEmptyString is still set below, so the null test is
                                    ' still added.
                                    pItem = 0
                                Else
                                    pItem = ""
                                End If

                                containsEmptyString = True
                            End If

                            sbField.Append("," & FormatSqlValueLiteral(pItem, strQuotes))
                            oParameterValuesList.Add(pItem)
                            index += 1
                        Next

                        Dim addedClause As String = ""
                        ' How nulls are handled depends on the type. An IN list with a blank adds
                        ' "or col is null". A NOT IN list with a blank adds "and col is not null".
                        ' A NOT IN list without a blank adds "or col is null", so rows with null
                        ' values pass a NOT IN filter.
                        If containsEmptyString And functionParamType = ExcelFunctionParamType.NotInListOfItems Then
                            addedClause = " and " & If(wrapWithBrackets,
                                                       DataHelper.FormatFieldWithBrackets(pColInfo, ds, False),
                                                       pColInfo.ColumnFullName_ServerCalcAlone) & " is not null"
                        ElseIf containsEmptyString And functionParamType = ExcelFunctionParamType.ListOfItems Then
                            addedClause = " or " & If(wrapWithBrackets,
                                                      DataHelper.FormatFieldWithBrackets(pColInfo, ds, False),
                                                      pColInfo.ColumnFullName_ServerCalcAlone) & " is null"
                        ElseIf functionParamType = ExcelFunctionParamType.NotInListOfItems Then
                            addedClause = " or " & If(wrapWithBrackets,
                                                      DataHelper.FormatFieldWithBrackets(pColInfo, ds, False),
                                                      pColInfo.ColumnFullName_ServerCalcAlone) & " is null"
                        End If
                        If functionParamType = ExcelFunctionParamType.ListOfItems Then
                            ' Substring(1) removes the leading comma that each appended item
                            ' brings. For example, ",'A','B'" becomes "'A','B'".
                            whereClauses.Add("(" &
                                             If(wrapWithBrackets,
                                                DataHelper.FormatFieldWithBrackets(pColInfo, ds, False),
                                                pColInfo.ColumnFullName_ServerCalcAlone) & " in (" &
                                                                 sbField.ToString().Substring(1) & ")" & addedClause & ")")
                        Else
                            whereClauses.Add("(" &
                                             If(wrapWithBrackets,
                                                DataHelper.FormatFieldWithBrackets(pColInfo, ds, False),
                                                pColInfo.ColumnFullName_ServerCalcAlone) & " not in (" &
                                                                 sbField.ToString().Substring(1) & ")" & addedClause & ")")
                        End If
                    Case ExcelFunctionParamType.RangeOfItems, ExcelFunctionParamType.NotInRangeOfItems
                        pColInfo = FindHelpers.FindColumnByName(catInfo.CatalogPublishedDimensionColumns,
                                                                    dimensionKeyValuePair.Key.ToLower())
                        If pColInfo Is Nothing Then
                            Return CStr(True)
                        End If
                        If Not pColInfo.IsSQLTypeNumeric Then
                            strQuotes = "'"
                        Else
                            strQuotes = ""
                        End If
                        functionDimensions &= "," & pColInfo.ColumnName
                        ' Substring strips the surrounding brackets and the rest is split on ":".
                        ' For example, "[10:20]" gives {"10","20"}. GetExcelFunctionParamType has
                        ' already required the brackets and a colon, so index 1 exists.
                        Dim pArrDimValue As String() = dimensionKeyValuePair.Value.ParamValue.Substring(1,
                                                            dimensionKeyValuePair.Value.ParamValue.Length - 2).Split(":".ToCharArray())
                        Dim containsEmptyString As Boolean = False
                        If String.Compare(pArrDimValue(0), Constants.BlankIndicator, True) = 0 Then
                            pArrDimValue(0) = ""
                        End If
                        If String.Compare(pArrDimValue(1), Constants.BlankIndicator, True) = 0 Then
                            pArrDimValue(1) = ""
                        End If
                        ' The empty flag is taken before numeric blanks are replaced with 0, so a
                        ' numeric blank bound still adds the null test below.
                        If pArrDimValue(0) = String.Empty Or pArrDimValue(1) = String.Empty Then
                            containsEmptyString = True
                        End If

                        If pArrDimValue(0) = String.Empty Then
                            If pColInfo.IsSQLTypeNumeric Then
                                pArrDimValue(0) = 0
                            Else
                                pArrDimValue(0) = ""
                            End If

                        End If
                        If pArrDimValue(1) = String.Empty Then
                            If pColInfo.IsSQLTypeNumeric Then
                                pArrDimValue(1) = 0
                            Else
                                pArrDimValue(1) = ""
                            End If

                        End If
                        Dim addedClause As String = ""
                        If containsEmptyString And functionParamType = ExcelFunctionParamType.NotInRangeOfItems Then
                            addedClause = " and " & If(wrapWithBrackets,
                                                        DataHelper.FormatFieldWithBrackets(pColInfo, ds, False),
                                                        pColInfo.ColumnFullName_ServerCalcAlone) & " is not null"
                        ElseIf containsEmptyString And functionParamType = ExcelFunctionParamType.RangeOfItems Then
                            addedClause = " or " & If(wrapWithBrackets,
                                                      DataHelper.FormatFieldWithBrackets(pColInfo, ds, False),
                                                      pColInfo.ColumnFullName_ServerCalcAlone) & " is null"
                        ElseIf functionParamType = ExcelFunctionParamType.NotInRangeOfItems Then
                            addedClause = " or " & If(wrapWithBrackets,
                                                      DataHelper.FormatFieldWithBrackets(pColInfo, ds, False),
                                                      pColInfo.ColumnFullName_ServerCalcAlone) & " is null"
                        End If
                        ' A "*" bound leaves that end open. For example, "[*:20]" gives col <= 20
                        ' for a range and col > 20 for a not-in-range. "[10:*]" gives >= 10 or <
                        ' 10. The bare "[*:*]" never reaches here because it is filtered at the
                        ' top of the loop.
                        If pArrDimValue(0) = "*" Then
                            oParameterValuesList.Add(pArrDimValue(1))
                            If functionParamType = ExcelFunctionParamType.RangeOfItems Then
                                whereClauses.Add("(" & If(wrapWithBrackets,
                                                          DataHelper.FormatFieldWithBrackets(pColInfo, ds, False),
                                                          pColInfo.ColumnFullName_ServerCalcAlone) & " <= " & FormatSqlValueLiteral(pArrDimValue(1), strQuotes) & addedClause & ")")
                            Else
                                whereClauses.Add("(" & If(wrapWithBrackets,
                                                          DataHelper.FormatFieldWithBrackets(pColInfo, ds, False),
                                                          pColInfo.ColumnFullName_ServerCalcAlone) & " > " & FormatSqlValueLiteral(pArrDimValue(1), strQuotes) & addedClause & ")")
                            End If
                            index += 1
                        ElseIf pArrDimValue(1) = "*" Then
                            oParameterValuesList.Add(pArrDimValue(0))
                            If functionParamType = ExcelFunctionParamType.RangeOfItems Then
                                whereClauses.Add("(" & If(wrapWithBrackets,
                                                          DataHelper.FormatFieldWithBrackets(pColInfo, ds, False),
                                                          pColInfo.ColumnFullName_ServerCalcAlone) & " >= " & FormatSqlValueLiteral(pArrDimValue(0), strQuotes) & addedClause & ")")
                            Else
                                whereClauses.Add("(" & If(wrapWithBrackets,
                                                          DataHelper.FormatFieldWithBrackets(pColInfo, ds, False),
                                                          pColInfo.ColumnFullName_ServerCalcAlone) & " < " & FormatSqlValueLiteral(pArrDimValue(0), strQuotes) & addedClause & ")")
                            End If
                            index += 1
                        Else
                            oParameterValuesList.Add(pArrDimValue(0))
                            oParameterValuesList.Add(pArrDimValue(1))
                            If functionParamType = ExcelFunctionParamType.RangeOfItems Then
                                ' When both bounds are given, the condition uses SQL BETWEEN,
                                ' which includes both ends. For example, "[10:20]" on a numeric
                                ' column gives (col between 10 and 20).
                                whereClauses.Add("(" & If(wrapWithBrackets,
                                                          DataHelper.FormatFieldWithBrackets(pColInfo, ds, False),
                                                          pColInfo.ColumnFullName_ServerCalcAlone) & " between " & FormatSqlValueLiteral(pArrDimValue(0), strQuotes) & " and " & FormatSqlValueLiteral(pArrDimValue(1), strQuotes) & addedClause & ")")
                            Else
                                whereClauses.Add("(" & If(wrapWithBrackets,
                                                          DataHelper.FormatFieldWithBrackets(pColInfo, ds, False),
                                                          pColInfo.ColumnFullName_ServerCalcAlone) & " not between " & FormatSqlValueLiteral(pArrDimValue(0), strQuotes) & " and " & FormatSqlValueLiteral(pArrDimValue(1), strQuotes) & addedClause & ")")
                            End If
                            index += 2
                        End If
                    Case ExcelFunctionParamType.SingleItem, ExcelFunctionParamType.NotSingleItem
                        pColInfo = FindHelpers.FindColumnByName(catInfo.CatalogPublishedDimensionColumns,
                                                                    dimensionKeyValuePair.Key.ToLower())
                        If pColInfo Is Nothing Then
                            Return CStr(True)
                        End If
                        If Not pColInfo.IsSQLTypeNumeric Then
                            strQuotes = "'"
                        Else
                            strQuotes = ""
                        End If
                        ' A single value may be empty, because an empty ParamValue is classified
                        ' as SingleItem.
                        Dim pItem As String = dimensionKeyValuePair.Value.ParamValue
                        If String.Compare(pItem, Constants.BlankIndicator, True) = 0 Then
                            pItem = ""
                        End If
                        ' On a numeric column a blank becomes "0". The empty checks below then
                        ' fail, so no null test is added: a numeric blank gives (col = 0), while a
                        ' text blank gives (col = '' or col is null).
                        If pItem = String.Empty Then
                            If pColInfo.IsSQLTypeNumeric Then
                                pItem = 0
                            Else
                                pItem = ""
                            End If
                        End If
                        functionDimensions &= "," & pColInfo.ColumnName
                        oParameterValuesList.Add(pItem)
                        Dim addedClause As String = ""
                        If pItem = String.Empty And functionParamType = ExcelFunctionParamType.NotSingleItem Then
                            addedClause = " and " & If(wrapWithBrackets,
                                                       DataHelper.FormatFieldWithBrackets(pColInfo, ds, False),
                                                       pColInfo.ColumnFullName_ServerCalcAlone) & " is not null"
                        ElseIf pItem = String.Empty And functionParamType = ExcelFunctionParamType.SingleItem Then
                            addedClause = " or " & If(wrapWithBrackets,
                                                      DataHelper.FormatFieldWithBrackets(pColInfo, ds, False),
                                                      pColInfo.ColumnFullName_ServerCalcAlone) & " is null"
                        ElseIf functionParamType = ExcelFunctionParamType.NotSingleItem Then
                            addedClause = " or " & If(wrapWithBrackets,
                                                      DataHelper.FormatFieldWithBrackets(pColInfo, ds, False),
                                                      pColInfo.ColumnFullName_ServerCalcAlone) & " is null"
                        End If
                        If functionParamType = ExcelFunctionParamType.SingleItem Then
                            Dim operator1 As String
                            ' Excel-style wildcards switch the comparison to LIKE. "*" is checked
                            ' first and becomes "%", so "Par*" gives col LIKE 'Par%'. "?" becomes
                            ' "_" only when no "*" is present.
                            If pItem.Contains("*") Then
                                operator1 = " LIKE "
                                pItem = pItem.Replace("*", "%")
                            ElseIf pItem.Contains("?") Then
                                operator1 = " LIKE "
                                pItem = pItem.Replace("?", "_")
                            Else
                                operator1 = " = "
                            End If

                            whereClauses.Add("(" & If(wrapWithBrackets,
                                                      DataHelper.FormatFieldWithBrackets(pColInfo, ds, False),
                                                      pColInfo.ColumnFullName_ServerCalcAlone) & operator1 & FormatSqlValueLiteral(pItem, strQuotes) & addedClause & ")")
                        Else
                            ' The negated form mirrors the branch above with NOT LIKE and <>, and
                            ' it keeps the addedClause null handling chosen earlier.
                            Dim operator1 As String
                            If pItem.Contains("*") Then
                                operator1 = " NOT LIKE "
                                pItem = pItem.Replace("*", "%")
                            ElseIf pItem.Contains("?") Then
                                operator1 = " NOT LIKE "
                                pItem = pItem.Replace("?", "_")
                            Else
                                operator1 = " <> "
                            End If
                            whereClauses.Add("(" & If(wrapWithBrackets,
                                                      DataHelper.FormatFieldWithBrackets(pColInfo, ds, False),
                                                      pColInfo.ColumnFullName_ServerCalcAlone) & operator1 & FormatSqlValueLiteral(pItem, strQuotes) & addedClause & ")")
                        End If

                        index += 1
                    ' The null tests need no literal, so no quote choice or parameter is recorded
                    ' for this case.
                    Case ExcelFunctionParamType.NullValue, ExcelFunctionParamType.NotNullValue
                        pColInfo = FindHelpers.FindColumnByName(catInfo.CatalogPublishedDimensionColumns,
                                                                    dimensionKeyValuePair.Key.ToLower())
                        If pColInfo Is Nothing Then
                            Return CStr(True)
                        End If
                        functionDimensions &= "," & pColInfo.ColumnName
                        If functionParamType = ExcelFunctionParamType.NullValue Then
                            whereClauses.Add("(" & If(wrapWithBrackets,
                                                      DataHelper.FormatFieldWithBrackets(pColInfo, ds, False),
                                                      pColInfo.ColumnFullName_ServerCalcAlone) & " is null)")
                        Else
                            whereClauses.Add("(not " & If(wrapWithBrackets,
                                                          DataHelper.FormatFieldWithBrackets(pColInfo, ds, False),
                                                          pColInfo.ColumnFullName_ServerCalcAlone) & " is null)")
                        End If
                End Select
            End If
        Next


        ' The conditions are joined with " and " in the order they were collected, so every
        ' dimension filter must hold. For example, two clauses give "(a in (1,2)) and (b = 'X')".
        whereClause = String.Empty
        For Each clause As String In whereClauses
            If whereClause = String.Empty Then
                whereClause = clause
            Else
                whereClause &= " and " & clause
            End If
        Next
        Return whereClause
    End Function

    ''' <summary>
    ''' Classifies a filter value by checking its shape in a fixed order: empty, then any comma
    ''' (list), then a bracket-wrapped value containing a colon (range), then the null indicator
    ''' compared in upper case, and otherwise a single item. ParamNotOperatorIncluded picks the
    ''' negated kind in each case. Because the comma test comes first, "[1,2:3]" is treated as a
    ''' list, not a range.
    ''' </summary>
    Private Overloads Function GetExcelFunctionParamType(ByVal param As ExcelFormulaParamInfo) As ExcelFunctionParamType
        If (param.ParamValue.Length = 0) Then
            If param.ParamNotOperatorIncluded Then
                Return ExcelFunctionParamType.NotSingleItem
            Else
                Return ExcelFunctionParamType.SingleItem
            End If
        ElseIf (param.ParamValue.IndexOf(",") > -1) Then
            If param.ParamNotOperatorIncluded Then
                Return ExcelFunctionParamType.NotInListOfItems
            Else
                Return ExcelFunctionParamType.ListOfItems
            End If
        ElseIf (param.ParamValue.Substring(0, 1).CompareTo("[") = 0 And param.ParamValue.Substring(param.ParamValue.Length - 1, 1).CompareTo("]") = 0 And param.ParamValue.IndexOf(":") > -1) Then
            If param.ParamNotOperatorIncluded Then
                Return ExcelFunctionParamType.NotInRangeOfItems
            Else
                Return ExcelFunctionParamType.RangeOfItems
            End If
        ElseIf param.ParamValue.ToUpper() = Constants.NullIndicator Then
            If param.ParamNotOperatorIncluded Then
                Return ExcelFunctionParamType.NotNullValue
            Else
                Return ExcelFunctionParamType.NullValue
            End If

        Else
            If param.ParamNotOperatorIncluded Then
                Return ExcelFunctionParamType.NotSingleItem
            Else
                Return ExcelFunctionParamType.SingleItem
            End If
        End If
    End Function

    ''' <summary>
    ''' Pairs dimensionArray with dimensionsValueArray by position. A name without a matching value
    ''' gets "". A leading NotLogicalOperatorSymbol marks the filter as negated, and the first
    ''' character is removed before the lookup. A repeated key makes Dictionary.Add throw. An empty
    ''' name array gives an empty dictionary.
    ''' </summary>
    Public Function BuildDimensionsAndValuesDictionary(ByVal catInfo As CatalogInfo, ByVal dimensionArray As String(), _
                                                        ByVal dimensionsValueArray As String()) As Dictionary(Of String, ExcelFormulaParamInfo)

        Dim result As New Dictionary(Of String, ExcelFormulaParamInfo)
        Dim pIndex As Integer = 0
        If dimensionArray.Length > 0 Then
            For Each pStr As String In dimensionArray
                Dim pColNotLog As Boolean
                If pStr.IndexOf(Constants.NotLogicalOperatorSymbol) = 0 Then
                    pStr = pStr.Substring(1)
                    pColNotLog = True
                Else
                    pColNotLog = False
                End If
                ' A name found among the published dimensions is keyed by its full
                ' source-and-field name, and otherwise by the text as given. The key is
                ' lowercased, so matching ignores letter case.
                Dim pColInfo As ColumnInfo = FindHelpers.FindColumnByName(catInfo.CatalogPublishedDimensionColumns, pStr.ToLower())
                Dim pKey As String = If(pColInfo IsNot Nothing, pColInfo.ColumnFullName_SourceAndField, pStr)
                If dimensionsValueArray.Length > pIndex Then
                    result.Add(pKey.ToLower, New ExcelFormulaParamInfo(pKey, dimensionsValueArray(pIndex), pColNotLog))
                Else
                    result.Add(pKey.ToLower, New ExcelFormulaParamInfo(pKey, "", pColNotLog))
                End If
                pIndex += 1
            Next
        End If
        Return result
    End Function

    ''' <summary>
    ''' Returns an XML document with one link element per app link, or an empty string when Init
    ''' fails. FillAppLinksList must run first because it fills _appLinksList. Only Description is
    ''' escaped as XML, and AppLinkContent is wrapped in CDATA. The other fields are inserted as
    ''' they are.
    ''' </summary>
    Public Function GetAppLinksAsXml() As String
        If Not Init() Then Return String.Empty
        Try
            FillAppLinksList()
            Dim sb As New Text.StringBuilder
            ' The XML declaration comes from Constants.XmlIso8859 and precedes the root element.
            sb.AppendLine(Constants.XmlIso8859)
            sb.AppendLine("<links>")
            If _appLinksList IsNot Nothing Then
                For Each pAppLinksInfo As AppLinksInfo In _appLinksList
                    sb.AppendLine("<link>" & _
                                            "<Id>" & pAppLinksInfo.Id & "</Id>" & _
                                            "<Description>" & System.Security.SecurityElement.Escape(pAppLinksInfo.Description) & "</Description>" & _
                                            "<AppLinkContent><![CDATA[" & pAppLinksInfo.AppLinkContent & "]]></AppLinkContent>" & _
                                            "<AppLinkFileType>" & pAppLinksInfo.AppLinkFileType & "</AppLinkFileType>" & _
                                            "<AppLinkParametersName>" & pAppLinksInfo.AppLinkParametersName & "</AppLinkParametersName>" & _
                                            "</link>")
                Next

            End If
            sb.AppendLine("</links>")
            Return sb.ToString
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns every column of the catalog's process, in their stored order, after optional
    ''' renaming. It returns Nothing when the ID is missing or invalid, or when GetCatalog finds no
    ''' catalog. Exceptions are rethrown to the caller.
    ''' </summary>
    Friend Function GetMeasuresList(ByVal catalogProcessID As String, ByVal environmentKey As String) As ColumnInfo()
        Try
            If (catalogProcessID Is Nothing OrElse (Not IsValidCatalogProcessID(catalogProcessID))) Then
                Return Nothing
            End If
            Dim catInfo As CatalogInfo = GetCatalog(catalogProcessID, environmentKey)
            If (catInfo Is Nothing) Then
                Return Nothing
            End If
            Dim pDicDescriptiveNames As Dictionary(Of String, String) = Nothing
            Dim pDicFullFieldNames As Dictionary(Of String, String) = Nothing
            Dim resultList As New List(Of ColumnInfo)
            Dim pName As String
            For Each pColumn As ColumnInfo In catInfo.CatalogProcess.ProcessColumns
                If Not (pDicDescriptiveNames Is Nothing) Then
                    pName = String.Empty
                    ' A non-empty name found under the column's lowercased name replaces
                    ' ColumnDescriptiveName on the ColumnInfo taken from the catalog.
                    If pDicDescriptiveNames.TryGetValue(pColumn.ColumnName.ToLower(), pName) Then
                        If (pName.Length > 0) Then
                            pColumn.ColumnDescriptiveName = pDicDescriptiveNames(pColumn.ColumnName.ToLower())
                        End If
                    End If
                End If
                If Not (pDicFullFieldNames Is Nothing) Then
                    pName = String.Empty
                    ' This lookup runs after the descriptive-name lookup, so its name wins when
                    ' both dictionaries match the same column.
                    If pDicFullFieldNames.TryGetValue(pColumn.ColumnName.ToLower(), pName) Then
                        If (pName.Length > 0) Then
                            pColumn.ColumnDescriptiveName = pDicFullFieldNames(pColumn.ColumnName.ToLower())
                        End If
                    End If
                End If
                resultList.Add(pColumn)
            Next
            Return resultList.ToArray
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Passes the node ID straight to the proxy and returns its answer, without calling Init or
    ''' checking authentication.
    ''' </summary>
    Public Function GetReportingTreeNodeName(reportingTreeNodeId As String) As String
        Return _proxy.GetReportingTreeNodeName(reportingTreeNodeId)
    End Function

    ''' <summary>
    ''' Returns the reporting trees as XML with one element per tree, with the id and description
    ''' held in attributes. Init failure gives an empty string. An unauthenticated session shows the
    ''' no-authorization message box and also returns an empty string.
    ''' </summary>
    Public Function GetReportingTreeAsXML() As String
        If Not Init() Then Return String.Empty
        If Not IsAuthenticated() Then
            Cyrino.Basics.Resources.MessageBox.Show(Dratalia.SharedResources.SharedResourceManager.GetString("MSG_NO_AUTHORIZATION"),
                                                     My.Application.Info.ProductName)
            Return String.Empty
        End If
        Dim resultSB As New System.Text.StringBuilder()
        Dim reportingTreeList As New List(Of ReportingTreeInfo)

        ' This result replaces the empty list created above. A Nothing result still produces the
        ' empty root element below.
        reportingTreeList = _proxy.GetReportingTrees()

        resultSB.AppendLine(Constants.XmlIso8859)
        resultSB.AppendLine("<reportingtrees>")
        If (Not reportingTreeList Is Nothing) Then
            For Each itm As ReportingTreeInfo In reportingTreeList
                ' Only the description is escaped with SecurityElement.Escape. The id is inserted
                ' into the attribute as it is.
                resultSB.AppendLine("<reportingtree id=""" & itm.Id & """ description=""" & System.Security.SecurityElement.Escape(itm.Description) & """></reportingtree>")
            Next
        End If
        resultSB.AppendLine("</reportingtrees>")

        Return resultSB.ToString
    End Function

#End Region

#End Region
End Class
