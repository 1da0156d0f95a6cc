Imports Cyrino.Info
Imports Xunit

Public Class InfoTests

    <Fact>
    Public Sub SliceControllerHexAndBinaryRoundTrip()
        ' Letters A to P stand for the nibbles 0000 to 1111; a short binary string is padded with 0.
        Dim hex = SliceControllerInfo.ConvertBinaryStringToHex("0001001111")
        Assert.Equal("BDM", hex)

        Dim bitsOn As Integer = 0
        Assert.Equal("000100111100", SliceControllerInfo.ConvertHexStringtoBinary(hex.ToLower, bitsOn))
        Assert.Equal(5, bitsOn)
    End Sub

    <Fact>
    Public Sub PromptBuildsItsSelectListFromItsColumns()
        Dim prompt As New PromptInfo
        prompt.PromptColumns.Add(New ColumnInfo With {.ColumnSource = "T", .ColumnName = "A", .ColumnDescriptiveName = "Amount"})
        prompt.PromptColumns.Add(New ColumnInfo With {.ColumnSource = "*SERVER", .ColumnName = "Total", .ColumnServerCalc = "T.A * 2", .ColumnDescriptiveName = "Total"})
        prompt.PromptColumns.Add(New ColumnInfo With {.ColumnSource = "T", .ColumnName = "B"})

        Assert.Equal("T.A as ""Amount"",(T.A * 2) as ""Total"",T.B", prompt.PromptSQLSelect)
        Assert.Equal("T.A,(T.A * 2),T.B", prompt.PromptSQLSelect(False))
    End Sub

    <Fact>
    Public Sub MonthlyAndYearlyCachesMadeAfterThisPeriodsSlotExpireAtTheNextOne()
        ' A cache made now, after the slot of the 1st at 00:00 or of 1 January at 00:00, lasts
        ' until that slot comes round again.
        Dim monthly As New ProcessInfo.CacheDetailsClass With {._interval = ProcessInfo.CacheIntervalType.Month, ._dayInMonth = 1, ._time = Date.MinValue}
        Dim nextMonth As Date = Now.AddMonths(1)
        Assert.Equal(New Date(nextMonth.Year, nextMonth.Month, 1), monthly.ExpirationDate(Now))

        Dim yearly As New ProcessInfo.CacheDetailsClass With {._interval = ProcessInfo.CacheIntervalType.Year, ._date = New Date(2000, 1, 1), ._time = Date.MinValue}
        Assert.Equal(New Date(Now.Year + 1, 1, 1), yearly.ExpirationDate(Now))
    End Sub

End Class
