''' <summary>
''' Holds a prompt query's column list, FROM, WHERE and ORDER BY text, two ids and distinct/group-by
''' flags. The SELECT list is not kept as text but rebuilt from PromptColumns on every read of
''' PromptSQLSelect, so editing the column list changes the generated select at once. PromptSQLFrom
''' likewise returns a cleaned copy of the stored text, while the other members are plain get/set
''' wrappers.
''' </summary>
<Serializable()>
Public Class PromptInfo

    ''' <summary>
    ''' Starts as an empty list, so PromptSQLSelect yields an empty string until columns are added.
    ''' </summary>
    Private _columns As List(Of ColumnInfo) = New List(Of ColumnInfo)
    Private _promptColumnName As String
    Private _promptProcessID As String
    Private _promptDatasourceID As String
    Private _promptSQLSelect As String
    Private _promptSQLFrom As String
    Private _promptSQLWhere As String
    Private _promptSQLOrderBy As String
    ''' <summary>
    ''' Only stored; PromptSQLSelect adds no DISTINCT or GROUP BY from these flags.
    ''' </summary>
    Private _promptDistinct As Boolean
    Private _promptGroupBy As Boolean

    Overrides Function ToString() As String
        Return PromptColumnName
    End Function

    ''' <summary>
    ''' Overload taking two columns, not an override of Object.Equals; it ignores Me, matches on
    ''' ColumnName alone and returns False when either argument is Nothing, even when both are.
    ''' </summary>
    Public Function Equals(objA As ColumnInfo, objB As ColumnInfo) As Boolean
        If objA Is Nothing Or objB Is Nothing Then
            Return False
        End If

        If objA.ColumnName = objB.ColumnName Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Property PromptColumnName As String
        Get
            Return _promptColumnName
        End Get
        Set(value As String)
            _promptColumnName = value
        End Set
    End Property

    ''' <summary>
    ''' Joins each column's ColumnFullName_ServerCalcAlone with commas and, when aliases are wanted
    ''' and the column has a descriptive name, appends it as a double-quoted alias; e.g. columns
    ''' (t.a, "Amount") and (t.b, "") give t.a as "Amount",t.b, or t.a,t.b when includeAliases is
    ''' False.
    ''' </summary>
    Public Property PromptSQLSelect(Optional includeAliases As Boolean = True) As String
        Get
            Dim ret As String = ""

            For Each col As ColumnInfo In Me.PromptColumns
                ' The comma goes before every column but the first, so no trailing separator
                ' appears.
                If ret.Length > 0 Then ret = ret & ","
                ret = ret & col.ColumnFullName_ServerCalcAlone

                If col.ColumnDescriptiveName.Length > 0 And includeAliases Then
                    ret = ret & " as """ & col.ColumnDescriptiveName & """"
                End If
            Next

            Return ret
        End Get

        Set(value As String)
            _promptSQLSelect = value
        End Set
    End Property

    Public Property PromptSQLFrom As String
        Get
            ' Strips every << and >> on each read, e.g. stored "<<Sales>> s" reads back as "Sales
            ' s"; the field has no initial value, so it must be assigned before this getter runs.
            Return _promptSQLFrom.Replace("<<", "").Replace(">>", "")
        End Get
        Set(value As String)
            _promptSQLFrom = value
        End Set
    End Property

    Public Property PromptProcessID As String
        Get
            Return _promptProcessID
        End Get
        Set(value As String)
            _promptProcessID = value
        End Set
    End Property

    Public Property PromptDatasourceID As String
        Get
            Return _promptDatasourceID
        End Get
        Set(value As String)
            _promptDatasourceID = value
        End Set
    End Property

    Public Property PromptSQLWhere As String
        Get
            Return _promptSQLWhere
        End Get
        Set(value As String)
            _promptSQLWhere = value
        End Set
    End Property

    Public Property PromptSQLOrderBy As String
        Get
            Return _promptSQLOrderBy
        End Get
        Set(value As String)
            _promptSQLOrderBy = value
        End Set
    End Property

    ''' <summary>
    ''' Hands out the live list, not a copy, so callers' Add and Remove change what PromptSQLSelect
    ''' builds.
    ''' </summary>
    Public Property PromptColumns As List(Of ColumnInfo)
        Get
            Return _columns
        End Get
        Set(value As List(Of ColumnInfo))
            _columns = value
        End Set
    End Property

    Public Property PromptDistinct As Boolean
        Get
            Return _promptDistinct
        End Get
        Set(value As Boolean)
            _promptDistinct = value
        End Set
    End Property

    Public Property PromptGroupBy As Boolean
        Get
            Return _promptGroupBy
        End Get
        Set(value As Boolean)
            _promptGroupBy = value
        End Set
    End Property

End Class
