' Describes one stored process: its identity, SQL select, from and where text, columns, variables,
' cube link, timeouts, cache schedule, stored procedure, parameters page, data source and
' performance settings. The nested CacheDetailsClass holds the schedule and turns a cache time
' into an expiry time through ExpirationDate. That method branches on the CacheIntervalType in
' _interval and uses the private weekday helpers for weekly and monthly slots. The three
' per-operation timeouts fall back to TimeoutThreshold while they hold -1, and ProcessColumnsDic
' is a lowercase-keyed index built once from ProcessColumns. The constructors create empty column
' and variable lists and a fresh CacheDetailsClass, but leave the cube and the SQL text Nothing.
Imports System.Collections.Generic

''' <summary>
'''     Provides stored process object.
''' </summary>
<Serializable()>
Public Class ProcessInfo

#Region "Cache details classes"
    ''' <summary>
    ''' ExpirationDate reads only the fields its interval needs. Minute uses _minutes, Day uses
    ''' _time, and Week uses _days and _time. Month uses _dayInMonth, or _weekInMonth with
    ''' _dayInWeek, plus _time, and Year uses _date and _time. Only the hour and minute of _time are
    ''' used, and seconds are always set to 0.
    ''' </summary>
    <Serializable()>
    Public Class CacheDetailsClass
        Public _interval As CacheIntervalType
        Public _minutes As Integer
        Public _time As Date
        ''' <summary>
        ''' Weekday names separated by whitespace and matched case-insensitively by the helpers
        ''' below; a name that is not recognized resolves to the anchor day itself.
        ''' </summary>
        Public _days As String
        Public _dayInMonth As Integer
        Public _weekInMonth As Integer
        Public _dayInWeek As Integer
        Public _date As Date

        ''' <summary>
        ''' Finds the named weekday in the Sunday-to-Saturday week that contains Now, using
        ''' DayOfWeek numbering from Sunday 0 to Saturday 6, and returns it at midnight. Example: if
        ''' Now is a Wednesday (3), "monday" gives 1 - 3 = -2, two days back, and "friday" gives +2.
        ''' </summary>
        Private Function GetDate(ByVal d As String) As Date
            Dim AddDays As Integer = 0
            Select Case d.ToLower
                Case "sunday"
                    AddDays = 0 - Now.DayOfWeek
                Case "monday"
                    AddDays = 1 - Now.DayOfWeek
                Case "tuesday"
                    AddDays = 2 - Now.DayOfWeek
                Case "wednesday"
                    AddDays = 3 - Now.DayOfWeek
                Case "thursday"
                    AddDays = 4 - Now.DayOfWeek
                Case "friday"
                    AddDays = 5 - Now.DayOfWeek
                Case "saturday"
                    AddDays = 6 - Now.DayOfWeek
            End Select
            Return Now.AddDays(AddDays).Date
        End Function

        ''' <summary>
        ''' Same lookup as GetDate, anchored on the moment seven days before Now, so it yields last
        ''' week's occurrence of the named day.
        ''' </summary>
        Private Function GetLastWeekDate(ByVal d As String) As Date
            Dim AddDays As Integer = 0
            Dim date_last_week As Date = Now.AddDays(-7)
            Select Case d.ToLower
                Case "sunday"
                    AddDays = 0 - date_last_week.DayOfWeek
                Case "monday"
                    AddDays = 1 - date_last_week.DayOfWeek
                Case "tuesday"
                    AddDays = 2 - date_last_week.DayOfWeek
                Case "wednesday"
                    AddDays = 3 - date_last_week.DayOfWeek
                Case "thursday"
                    AddDays = 4 - date_last_week.DayOfWeek
                Case "friday"
                    AddDays = 5 - date_last_week.DayOfWeek
                Case "saturday"
                    AddDays = 6 - date_last_week.DayOfWeek
            End Select
            Return date_last_week.AddDays(AddDays).Date
        End Function

        ''' <summary>
        ''' Same lookup anchored seven days after Now, which gives next week's occurrence.
        ''' </summary>
        Private Function GetNextWeekDate(ByVal d As String) As Date
            Dim AddDays As Integer = 0
            Dim date_next_week As Date = Now.AddDays(7)
            Select Case d.ToLower
                Case "sunday"
                    AddDays = 0 - date_next_week.DayOfWeek
                Case "monday"
                    AddDays = 1 - date_next_week.DayOfWeek
                Case "tuesday"
                    AddDays = 2 - date_next_week.DayOfWeek
                Case "wednesday"
                    AddDays = 3 - date_next_week.DayOfWeek
                Case "thursday"
                    AddDays = 4 - date_next_week.DayOfWeek
                Case "friday"
                    AddDays = 5 - date_next_week.DayOfWeek
                Case "saturday"
                    AddDays = 6 - date_next_week.DayOfWeek
            End Select
            Return date_next_week.AddDays(AddDays).Date
        End Function

        ''' <summary>
        ''' Returns the day of the month on which a weekday occurs, with dayInWeek in DayOfWeek
        ''' numbering. A weekInMonth of 0 to 3 picks the first to fourth occurrence, counting up
        ''' from -1 on each match; 4 or more scans back from the month's end and picks the last.
        ''' Example: in a month whose 1st is a Monday, weekInMonth 1 with dayInWeek 1 returns 8. A
        ''' negative weekInMonth, or a dayInWeek outside 0 to 6, returns 0, and New Date then throws
        ''' ArgumentOutOfRangeException in the caller.
        ''' </summary>
        Private Function GetDay(ByVal yr As Integer, ByVal mnth As Integer, ByVal weekInMonth As Integer, ByVal dayInWeek As Integer) As Integer
            Dim mydate As Date

            Dim DayOfTheWeekCounter As Integer = -1
            If weekInMonth < 4 Then
                For dayCalendar As Integer = 1 To Date.DaysInMonth(yr, mnth)
                    mydate = New Date(yr, mnth, dayCalendar)
                    If mydate.DayOfWeek = dayInWeek Then
                        DayOfTheWeekCounter += 1
                        If DayOfTheWeekCounter = weekInMonth Then
                            Return dayCalendar
                        End If
                    End If
                Next
            Else
                For dayCalendar As Integer = Date.DaysInMonth(yr, mnth) To 1 Step -1
                    mydate = New Date(yr, mnth, dayCalendar)
                    If mydate.DayOfWeek = dayInWeek Then
                        Return dayCalendar
                    End If
                Next
            End If
            Return 0
        End Function

        ''' <summary>
        ''' Returns when results cached at cacheDate expire. Minute is relative to cacheDate. Day
        ''' builds its slot from the date of cacheDate. Week, Month and Year build slots from Now,
        ''' and Month and Year move to the following slot when cacheDate is not before it.
        ''' </summary>
        Public Function ExpirationDate(ByVal cacheDate As Date) As Date
            Select Case _interval
                Case CacheIntervalType.Minute
                    ' Measured from the cache time, not from Now: a cacheDate of 10:15 with
                    ' _minutes 30 gives 10:45.
                    Return cacheDate.AddMinutes(_minutes)
                Case CacheIntervalType.Day
                    ' The slot at _time on the cache's day. A cache made before it expires that
                    ' day, otherwise at the same time the next day. Example: with _time 06:30, a
                    ' cache made at 05:00 expires that day at 06:30, and one made at 07:00
                    ' expires the next day at 06:30.
                    Dim todayTime As New Date(cacheDate.Year, cacheDate.Month, cacheDate.Day, _time.Hour, _time.Minute, 0)
                    If cacheDate < todayTime Then
                        Return todayTime
                    Else
                        Return todayTime.AddDays(1) 'next day
                    End If
                ' Tries last week, then this week, then next week, all anchored on Now. Within
                ' each pass the days are tried in _days order, and the first slot later than
                ' cacheDate is returned, so it is the earliest only when _days is in weekday
                ' order. Example: with Now a Wednesday, _days "monday thursday", _time 08:00 and
                ' cacheDate Wednesday 09:00, this Thursday at 08:00 is returned. If no slot is
                ' later, control falls through to Return Nothing, and a Nothing _days throws from
                ' Split.
                Case CacheIntervalType.Week
                    For Each d As String In _days.Split()
                        Dim day As Date = GetLastWeekDate(d)
                        Dim dayTime As New Date(day.Year, day.Month, day.Day, _time.Hour, _time.Minute, 0)
                        If cacheDate < dayTime Then
                            Return dayTime
                        End If
                    Next
                    For Each d As String In _days.Split()
                        Dim day As Date = GetDate(d)
                        Dim dayTime As New Date(day.Year, day.Month, day.Day, _time.Hour, _time.Minute, 0)
                        If cacheDate < dayTime Then
                            Return dayTime
                        End If
                    Next
                    For Each d As String In _days.Split()
                        Dim day As Date = GetNextWeekDate(d)
                        Dim dayTime As New Date(day.Year, day.Month, day.Day, _time.Hour, _time.Minute, 0)
                        If cacheDate < dayTime Then
                            Return dayTime
                        End If
                    Next
                Case CacheIntervalType.Month
                    Dim dayTime As Date
                    ' A _dayInMonth above 0 selects a fixed day, clamped to the month's length, so
                    ' 31 in a 30-day month gives the 30th. Otherwise the slot is the occurrence of
                    ' _dayInWeek that GetDay finds.
                    If _dayInMonth > 0 Then '...the _dayInMonth day of each month
                        Dim counter As Integer = Date.DaysInMonth(Now.Year, Now.Month)
                        If _dayInMonth <= counter Then
                            dayTime = New Date(Now.Year, Now.Month, _dayInMonth, _time.Hour, _time.Minute, 0)
                        Else
                            dayTime = New Date(Now.Year, Now.Month, counter, _time.Hour, _time.Minute, 0)
                        End If
                    Else  '...the _weekInMonth _dayInWeek of each month
                        dayTime = New Date(Now.Year, Now.Month, GetDay(Now.Year, Now.Month, _weekInMonth, _dayInWeek), _time.Hour, _time.Minute, 0)
                    End If
                    ' A cache made at or after this month's slot expires at next month's slot,
                    ' which is built the same way from the year and month of Now.AddMonths(1).
                    If cacheDate >= dayTime Then
                        Dim nextMonth As Date = Now.AddMonths(1)
                        If _dayInMonth > 0 Then
                            dayTime = New Date(nextMonth.Year, nextMonth.Month, Math.Min(_dayInMonth, Date.DaysInMonth(nextMonth.Year, nextMonth.Month)), _time.Hour, _time.Minute, 0)
                        Else
                            dayTime = New Date(nextMonth.Year, nextMonth.Month, GetDay(nextMonth.Year, nextMonth.Month, _weekInMonth, _dayInWeek), _time.Hour, _time.Minute, 0)
                        End If
                    End If

                    Return dayTime
                Case CacheIntervalType.Year
                    Dim dayTime As Date
                    ' A 29 February setting falls back to 28 February in any year that lacks that
                    ' day, both for this year's slot and for next year's.
                    If _date.Month = 2 And _date.Day = 29 Then 'leap year
                        If DateTime.IsLeapYear(Now.Year) Then
                            dayTime = New Date(Now.Year, _date.Month, _date.Day, _time.Hour, _time.Minute, 0)
                        Else
                            dayTime = New Date(Now.Year, _date.Month, 28, _time.Hour, _time.Minute, 0)
                        End If
                    Else
                        dayTime = New Date(Now.Year, _date.Month, _date.Day, _time.Hour, _time.Minute, 0)
                    End If
                    ' As with Month, a cache made at or after this year's slot expires at next
                    ' year's; for example, a 29 February setting expires on 28 February next year
                    ' when next year is not a leap year.
                    If cacheDate >= dayTime Then
                        Dim nextYear As Integer = Now.Year + 1
                        If _date.Month = 2 And _date.Day = 29 And Not DateTime.IsLeapYear(nextYear) Then
                            dayTime = New Date(nextYear, 2, 28, _time.Hour, _time.Minute, 0)
                        Else
                            dayTime = New Date(nextYear, _date.Month, _date.Day, _time.Hour, _time.Minute, 0)
                        End If
                    End If
                    Return dayTime
            End Select
            ' Reached for None, for any value without a branch, and for a Week search that found
            ' no later slot; Nothing for a Date gives its default, Date.MinValue.
            Return Nothing
        End Function
    End Class

#End Region

#Region "WH_CacheFill enum"
    ''' <summary>
    ''' None is 0, so a new CacheDetailsClass, whose _interval starts at 0, gets Nothing from
    ''' ExpirationDate until an interval is set.
    ''' </summary>
    Public Enum CacheIntervalType
        None = 0
        Minute
        Day
        Week
        Month
        Year
    End Enum
#End Region

#Region "Private vars"
    Private _id As String
    Private _name As String
    Private _owner As String
    Private _cube As ProcessOlapInfo
    Private _sqlSelect As String
    Private _sqlFrom As String
    Private _sqlWhere As String
    Private _columns As List(Of ColumnInfo)
    Private _columnsDic As Dictionary(Of String, ColumnInfo)
    Private _timeoutThreshold As Integer = 10
    Private _timeoutCacheFill As Integer = -1
    Private _timeoutSelectGroupBy As Integer = -1
    Private _timeoutSelectWhere As Integer = -1
    Private _cacheDetails As CacheDetailsClass
    Private _dynamicOLAPEnabled As Boolean = True

    ' variable info
    Private _processVariables As List(Of VariableInfo)
    Private _processStoredProcedure As StoredProcedureInfo
    Private _processParametersPage As ParametersPageInfo

    ' data source
    Private _dataSourceID As String

    Private _performance As ProcessPerformanceInfo

    Public Sub New(ByVal processID As String)
        Me.New()
        Me.ProcessID = processID
    End Sub

    ''' <summary>
    ''' _cube, the SQL strings and _columnsDic stay Nothing until set, so reading ProcessSQLFrom or
    ''' calling IsCube before that throws NullReferenceException.
    ''' </summary>
    Public Sub New()
        Me.ProcessColumns = New List(Of ColumnInfo)
        Me.ProcessVariables = New List(Of VariableInfo)
        _cacheDetails = New CacheDetailsClass
        Me.ProcessID = ProcessID
    End Sub

#End Region

    Public Overrides Function ToString() As String
        Return ProcessName
    End Function

    ''' <summary>
    '''     Equals function.
    ''' </summary>
    ''' <returns>
    '''     Boolean
    ''' </returns>
    Public Function Equals(ByVal objA As ProcessInfo, ByVal objB As ProcessInfo) As Boolean
        ' Overload that compares its two arguments and ignores this instance. It matches on
        ' ProcessID alone using VB's = string comparison, which treats Nothing and an empty string
        ' as equal.
        If (objA Is Nothing Or objB Is Nothing) Then
            Equals = False
        ElseIf (objA.ProcessID = objB.ProcessID) Then
            Equals = True
        Else
            Equals = False
        End If
    End Function 'Equals

#Region "Properties"

    ''' <summary>
    '''     Process ID property.
    ''' </summary>
    Public Property ProcessID() As String
        Get
            Return _id
        End Get
        Set(ByVal Value As String)
            _id = Value
        End Set
    End Property

    ''' <summary>
    '''     Process Name property.
    ''' </summary>
    Public Property ProcessName() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            _name = Value
        End Set
    End Property

    ''' <summary>
    '''     Process Owner property.
    ''' </summary>
    Public Property ProcessOwner() As String
        Get
            Return _owner
        End Get
        Set(ByVal Value As String)
            _owner = Value
        End Set
    End Property

    ''' <summary>
    '''     Process Cube property.
    ''' </summary>
    Public Property ProcessCube() As ProcessOlapInfo
        Get
            Return _cube
        End Get
        Set(ByVal Value As ProcessOlapInfo)
            _cube = Value
        End Set
    End Property

    ''' <summary>
    '''     SQL Select property.
    ''' </summary>
    Public Property ProcessSQLSelect() As String
        Get
            Return _sqlSelect
        End Get
        Set(ByVal Value As String)
            _sqlSelect = Value
        End Set
    End Property

    ''' <summary>
    '''     SQL From property.
    ''' </summary>
    Public Property ProcessSQLFrom() As String
        Get
            ' The getter removes every << and >> while the stored value keeps them, so "<<T>> x"
            ' reads back as "T x".
            Return _sqlFrom.Replace("<<", "").Replace(">>", "")
        End Get
        Set(ByVal Value As String)
            _sqlFrom = Value
        End Set
    End Property

    ''' <summary>
    '''     SQL Where property.
    ''' </summary>
    Public Property ProcessSQLWhere() As String
        Get
            Return _sqlWhere
        End Get
        Set(ByVal Value As String)
            _sqlWhere = Value
        End Set
    End Property

    ''' <summary>
    '''     Column list property.
    ''' </summary>
    Public Property ProcessColumns() As List(Of ColumnInfo)
        Get
            Return _columns
        End Get
        Set(ByVal Value As List(Of ColumnInfo))
            _columns = Value
        End Set
    End Property

    ''' <summary>
    '''     Column dictionary used when filter values are passed into staged push process.
    ''' </summary>
    Public ReadOnly Property ProcessColumnsDic() As Dictionary(Of String, ColumnInfo)
        Get
            ' Built on first read from the columns present at that moment and never rebuilt, so
            ' later changes to ProcessColumns are not reflected. Keys are
            ' ColumnFullName_SourceAndField lowercased, so lookups must lowercase too, and two
            ' names that are the same apart from case make Dictionary.Add throw ArgumentException.
            If _columnsDic Is Nothing Then
                _columnsDic = New Dictionary(Of String, ColumnInfo)
                For Each col As ColumnInfo In ProcessColumns
                    _columnsDic.Add(col.ColumnFullName_SourceAndField.ToLower, col)
                Next
            End If
            Return _columnsDic
        End Get
    End Property

    ''' <summary>
    '''     Process timeout threshold property.
    ''' </summary>
    Public Property TimeoutThreshold() As Integer
        Get
            Return _timeoutThreshold
        End Get
        Set(ByVal Value As Integer)
            _timeoutThreshold = Value
        End Set
    End Property

    ''' <summary>
    '''     Timeout threshold for rebuilding the cache.
    ''' </summary>
    ''' <value>
    '''     Takes an Integer value.
    ''' </value>
    ''' <returns>
    '''     Returns the value of this property.
    ''' </returns>
    Public Property TimeoutCacheFill() As Integer
        Get
            ' A value of -1 means unset and falls back to TimeoutThreshold. With the default
            ' threshold of 10, an unset value reads 10, a value set to 30 reads 30, and setting -1
            ' again restores the fallback; the two timeouts below follow the same rule.
            If _timeoutCacheFill = -1 Then
                Return _timeoutThreshold    'default to the globally stored value
            Else
                Return _timeoutCacheFill
            End If
        End Get
        Set(ByVal value As Integer)
            _timeoutCacheFill = value
        End Set
    End Property

    ''' <summary>
    '''     Reports timeout for select statement with groupby and orderby clase.
    ''' </summary>
    ''' <value>
    '''     Takes an Integer value.
    ''' </value>
    ''' <returns>
    '''     Returns the value of this property.
    ''' </returns>
    Public Property TimeoutSelectGroupBy() As Integer
        Get
            If _timeoutSelectGroupBy = -1 Then
                Return _timeoutThreshold    'default to the globally stored value
            Else
                Return _timeoutSelectGroupBy
            End If
        End Get
        Set(ByVal value As Integer)
            _timeoutSelectGroupBy = value
        End Set
    End Property

    ''' <summary>
    '''     Timeout value for select statement.
    ''' </summary>
    ''' <value>
    '''     Takes an Integer value.
    ''' </value>
    ''' <returns>
    '''     Returns the value of this property.
    ''' </returns>
    Public Property TimeoutSelectWhere() As Integer
        Get
            If _timeoutSelectWhere = -1 Then
                Return _timeoutThreshold    'default to the globally stored value
            Else
                Return _timeoutSelectWhere
            End If
        End Get
        Set(ByVal value As Integer)
            _timeoutSelectWhere = value
        End Set
    End Property

    ''' <summary>
    '''     Dynamic OLAP enabled flag property.
    ''' </summary>
    Public Property DynamicOlapEnabled() As Boolean
        Get
            Return _dynamicOLAPEnabled
        End Get
        Set(ByVal Value As Boolean)
            _dynamicOLAPEnabled = Value
        End Set
    End Property

    ''' <summary>
    '''     Cache details property.
    ''' </summary>
    Public Property CacheDetails() As CacheDetailsClass
        Get
            Return _cacheDetails
        End Get
        Set(ByVal Value As CacheDetailsClass)
            _cacheDetails = Value
        End Set
    End Property

    ''' <summary>
    '''     Process variables property.
    ''' </summary>
    Public Property ProcessVariables() As List(Of VariableInfo)
        Get
            Return _processVariables
        End Get
        Set(ByVal Value As List(Of VariableInfo))
            _processVariables = Value
        End Set
    End Property

    ''' <summary>
    '''     Stored procedure to be executed as well as rebuild cache functionality.
    ''' </summary>
    Public Property ProcessStoredProcedure() As StoredProcedureInfo
        Get
            Return _processStoredProcedure
        End Get
        Set(ByVal value As StoredProcedureInfo)
            _processStoredProcedure = value
        End Set
    End Property

    ''' <summary>
    '''     Parameters page property.
    ''' </summary>
    Public Property ProcessParametersPage() As ParametersPageInfo
        Get
            Return _processParametersPage
        End Get
        Set(ByVal Value As ParametersPageInfo)
            _processParametersPage = Value
        End Set
    End Property

    ''' <summary>
    '''     Data source ID.
    ''' </summary>
    Public Property DataSourceID() As String
        Get
            Return _dataSourceID
        End Get
        Set(ByVal Value As String)
            _dataSourceID = Value
        End Set
    End Property

    ''' <summary>
    '''     Process statistics.
    ''' </summary>
    Public Property Performance() As ProcessPerformanceInfo
        Get
            Return _performance
        End Get
        Set(ByVal Value As ProcessPerformanceInfo)
            _performance = Value
        End Set
    End Property

#End Region

    Public Function IsCube() As Boolean
        ' True only when both the slice field and the cube ID are non-empty; a fresh
        ' ProcessOlapInfo holds String.Empty in both and so gives False.
        Return _cube.SliceField.Length > 0 And _cube.CubeID.Length > 0
    End Function

End Class
