''' <summary>
''' These tests merge sample middle-file tables into a history table with basConvert3.MergeEcoData
''' and check where each record lands. Merged starts from a freshly initialized history unless an
''' earlier one is passed in, and it asserts that the merge succeeds. The tests cover placement by
''' date, a second merge over an earlier one, and records with no valid date.
''' </summary>
Public Class MergeTests
    ''' <summary>
    ''' Passing an earlier result as history merges into it, as a second download would.
    ''' </summary>
    Private Shared Function Merged(ByVal t As basMainTable.NewMiddleFile1_tbl, Optional ByVal history As basMainTable.NewMiddleFile2_tbl? = Nothing) As basMainTable.NewMiddleFile2_tbl
        Dim mf2 As basMainTable.NewMiddleFile2_tbl
        If history.HasValue Then
            mf2 = history.Value
        Else
            mf2 = New basMainTable.NewMiddleFile2_tbl
            mf2.Initialize()
        End If
        Assert.True(basConvert3.MergeEcoData(t, mf2))
        Return mf2
    End Function

    <Fact>
    Sub RecordsGoToTheSlotsOfTheirOwnDates()
        Dim mf2 As basMainTable.NewMiddleFile2_tbl = Merged(Sample.Table())
        ' half hour k lies 30·k minutes before 2024-10-15 13:30; k = 1679 is 2024-09-10 14:00
        Dim day As Integer = New Date(2024, 10, 15).DayOfYear - 1
        Assert.Equal(0, mf2.Data30min(24).YearData30min(day).DayData30min(27).GenerateEle_HalfHour)
        Assert.Equal(1, mf2.Data30min(24).YearData30min(day).DayData30min(26).GenerateEle_HalfHour)
        ' 1679 Mod 500 = 179 is expected in half hour 28, which is 14:00, of 2024-09-10.
        Assert.Equal(1679 Mod 500, mf2.Data30min(24).YearData30min(New Date(2024, 9, 10).DayOfYear - 1).DayData30min(28).GenerateEle_HalfHour)
        ' a day record stored in any physical place lands on its date, a month record on its month
        Assert.Equal(101, mf2.YearData1day(24).YearData1Day(New Date(2024, 10, 1).DayOfYear - 1).AdditionGenerate)
        Assert.Equal(5000, mf2.YearData1year(24).YearData1year(4).AddtionGenerate)
        ' The merge also leaves its history file in the working directory.
        Assert.True(File.Exists(basUtil.Combine(basUtil.WorkingDirectory, "briveto_data2.bin")))
    End Sub

    <Fact>
    Sub ASecondDownloadOverwritesAndKeepsOlderSlots()
        Dim first As basMainTable.NewMiddleFile1_tbl = Sample.Table()
        ' Only the first table carries a 2023-12-31 record, in physical place 300.
        Sample.SetDay(first.AddtionAmount_13Mon(300), 2023, 12, 31, 77, 0, 0)
        Dim mf2 As basMainTable.NewMiddleFile2_tbl = Merged(first)
        Dim second As basMainTable.NewMiddleFile1_tbl = Sample.Table()
        Sample.SetDay(second.AddtionAmount_13Mon(0), 2024, 10, 10, 999, 0, 0)
        mf2 = Merged(second, mf2)
        Assert.Equal(999, mf2.YearData1day(24).YearData1Day(New Date(2024, 10, 10).DayOfYear - 1).AdditionGenerate)
        Assert.Equal(103, mf2.YearData1day(24).YearData1Day(New Date(2024, 10, 3).DayOfYear - 1).AdditionGenerate)
        ' Index 364 of year 23 is 2023-12-31, since 2023 has 365 days. The second table has no
        ' such record, and the older slot keeps its 77.
        Assert.Equal(77, mf2.YearData1day(23).YearData1Day(364).AdditionGenerate)
    End Sub

    <Fact>
    Sub RecordsWithoutAValidDateAreSkippedAndOneDateIsSummed()
        Dim t As basMainTable.NewMiddleFile1_tbl = Sample.Table()
        ' erased (FF FF), month 13, and 2024-02-30 are no dates; a second 2024-10-03 adds up
        t.AddtionAmount_13Mon(100).Days = New Byte() {&HFF, &HFF}
        t.AddtionAmount_13Mon(100).AdditionGenerate = 5
        Sample.SetDay(t.AddtionAmount_13Mon(101), 2024, 13, 1, 5, 0, 0)
        Sample.SetDay(t.AddtionAmount_13Mon(102), 2024, 2, 30, 5, 0, 0)
        Sample.SetDay(t.AddtionAmount_13Mon(103), 2024, 10, 3, 10, 0, 0)
        t.AddtionAmount_5Year(20).Years = New Byte() {&HFF, &HFF}
        Dim mf2 As basMainTable.NewMiddleFile2_tbl = Merged(t)
        ' The second 2024-10-03 record adds to the sample's: 103 + 10 = 113.
        Assert.Equal(113, mf2.YearData1day(24).YearData1Day(New Date(2024, 10, 3).DayOfYear - 1).AdditionGenerate)
        Dim filled As Integer = 0
        For y As Integer = 0 To 50
            filled += mf2.YearData1day(y).YearData1Day.Count(Function(d) d.AdditionGenerate <> 0)
        Next
        ' The bad records add no days: the erased one, month 13 and 2024-02-30 are skipped, and
        ' the added 2024-10-03 is summed into an existing day.
        Assert.Equal(10, filled)

        ' no valid last half hour: the ring is left alone
        t.Latest30minDate.Month = 0
        Dim mf2b As basMainTable.NewMiddleFile2_tbl = Merged(t)
        ' With month 0 in the latest half-hour date, every half-hour value in the new history
        ' stays 0.
        Assert.True(mf2b.Data30min.All(Function(y) y.YearData30min.All(Function(d) d.DayData30min.All(Function(h) h.GenerateEle_HalfHour = 0))))
    End Sub
End Class
