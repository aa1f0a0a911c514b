Imports System.Globalization

Public Class OlderUnitTests
    Sub New()
        ' The program runs on Japanese systems; the PMD47A conversion reads dates as yy/M/d.
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("ja-JP")
    End Sub

    ''' <summary>
    ''' The maintenance tool's "data get" of an older unit at the connect point, the given
    ''' dialogs answered.
    ''' </summary>
    Private Shared Sub ReadOlderUnit(ByVal point As String, ByVal ParamArray answers As String())
        UiThread.Run(
            Sub()
                Using frm As New VeltalorMainForm(True)
                    frm.Show()
                    UiThread.Pump()
                    For Each answer As String In answers
                        UiThread.Answer(answer)
                    Next
                    With frm.MaintenacePanel
                        .cboConnectPoint.SelectedItem = point
                        .cboWork.SelectedItem = Briveto.Core.My.Resources.ID_COMBO_WORK_DATA_GET_PMD47AB
                        .btnExecute.PerformClick()
                    End With
                    UiThread.Pump()
                    Assert.Equal(0, UiThread.Pending)
                End Using
            End Sub)
    End Sub

    Private Shared Function TodaysCsv() As String
        Return File.ReadAllText(Newest(Date.Today.ToString("yyyy-MM-dd") & "_history*.csv"), Text.Encoding.GetEncoding(932))
    End Function

    ''' <summary>A PMD47B's dump has the same layout as the sample image, with byte 0 = 2.</summary>
    <Fact>
    Sub ReadAPMD47B()
        Dim t As basMainTable.NewMiddleFile1_tbl = Sample.Table()
        t.LatestSetting.ManagementData.EEPROMVersion(0) = 2
        Dim dump As Byte() = Sample.Image(t)
        Using unit As New Sample.Unit(dump)
            ReadOlderUnit(Briveto.Core.My.Resources.ID_COMBO_CP_PMD47B, "OK", "OK")
            Dim csv As String = TodaysCsv()
            Assert.Equal(dump, File.ReadAllBytes(Newest("pmd47b_r*.bin")))
            Assert.Contains("2024/10/03,103,23,303", csv)
            Assert.Contains("2024年05月,5000,500,2500", csv)
        End Using
    End Sub

    <Fact>
    Sub ReadAPMD47A()
        Dim dump As Byte() = Sample.Pmd47aDump()
        Using unit As New Sample.Unit(dump)
            ReadOlderUnit(Briveto.Core.My.Resources.ID_COMBO_CP_PMD47A, "OK", "OK")
            Dim csv As String = TodaysCsv()
            Assert.Equal(dump, File.ReadAllBytes(Newest("pmd47a_r*.bin")))
            Assert.Contains("2024/10/01,101,21,0,0,80,", csv)
            Assert.Contains("2024/10/02,102,0,202,0,304,", csv)
            Assert.Contains("2024年02月,2000,0,1000,", csv)
        End Using
    End Sub

    <Fact>
    Sub APMD47ABlockWithAWrongChecksumIsAnsweredWithNak()
        Using unit As New Sample.Unit(Sample.Pmd47aDump(), "--corrupt-block 3")
            Dim before As Integer = Directory.GetFiles(basUtil.WorkingDirectory, "pmd47a_r*.bin").Length
            ReadOlderUnit(Briveto.Core.My.Resources.ID_COMBO_CP_PMD47A, "OK")
            Assert.Equal(before, Directory.GetFiles(basUtil.WorkingDirectory, "pmd47a_r*.bin").Length)
            Assert.Contains("text read NAK", unit.Log())
        End Using
    End Sub

    ''' <summary>
    ''' Day and month records get the packed date word (year − 1995, month, day in 7, 4 and 5 bits,
    ''' first byte high), in reverse order of the dump's newest-first tables; the newest day and the
    ''' current month stay undated, their values going to the running differences.
    ''' </summary>
    <Fact>
    Sub PMD47ARecordsGetPackedDates()
        Dim eco2(32191) As Byte
        Assert.Equal(0, basConvert1to2.EcoDataConvert1to2(Sample.Pmd47aDump(), eco2))
        Assert.Equal(New Byte() {&H3B, &H41, 101, 0}, eco2.Skip(20824).Take(4).ToArray())
        Assert.Equal(New Byte() {0, 0}, eco2.Skip(20824 + 24 * 9).Take(2).ToArray())
        Assert.Equal(110, eco2(32144))
        Assert.Equal(New Byte() {&H3A, &H20, &HE8, &H3}, eco2.Skip(30448).Take(4).ToArray())
        Assert.Equal(New Byte() {0, 0}, eco2.Skip(30448 + 28 * 9).Take(2).ToArray())
        Dim t As New basMainTable.Veltalor2_NewMiddleFile1_tbl
        basConvert1to2.RecvDataMove(eco2, t)
        With t.AddtionAmount_13Mon(0)
            Assert.Equal(New Date(2024, 10, 9), New Date(.Date.Year + 1995, .Date.Month, .Date.Day))
            Assert.Equal(109, .AdditionGenerate)
        End With
        Assert.Equal(9, t.AddtionAmount_5Year(0).Years.Month)
    End Sub

    ''' <summary>
    ''' The half-hour ring is filled oldest day first and its pointer left at the start of the last
    ''' day, so record 0 is the day before's 23:30 and the last day lies where the ring wraps; a
    ''' negative net value is sold, a positive one bought.
    ''' </summary>
    <Fact>
    Sub PMD47AHalfHourRingRunsBackFromTheDayBefore()
        Dim eco2(32191) As Byte
        basConvert1to2.EcoDataConvert1to2(Sample.Pmd47aDump(), eco2)
        Dim t As New basMainTable.Veltalor2_NewMiddleFile1_tbl
        basConvert1to2.RecvDataMove(eco2, t)
        Assert.Equal(1632, t.EEPROMAddress)
        Assert.Equal(New Integer() {29, 10, 10, 0}, New Integer() {t.Latest30minDate.Year, t.Latest30minDate.Month, t.Latest30minDate.Day, t.Latest30minDate.Hour})
        Dim ring = Function(i As Integer) New Integer() {t.DayData_35Day(i).GenerateEle_HalfHour, t.DayData_35Day(i).SellEle_HalfHour, t.DayData_35Day(i).BuyEle_HalfHour}
        Assert.Equal(New Integer() {64 + 47, 21, 0}, ring(0))
        Assert.Equal(New Integer() {64 + 46, 0, 11}, ring(1))
        Assert.Equal(New Integer() {128 + 47, 22, 0}, ring(48))
        Assert.Equal(New Integer() {47, 20, 0}, ring(1632))
        Assert.Equal(New Integer() {0, 0, 10}, ring(1679))
    End Sub

    ''' <summary>
    ''' The month tables are searched by date, in whatever order they stand: the newest month's
    ''' value goes to the month's running difference, and the newest month's and year's peaks
    ''' (the tables at 74/80 and 86/92, years in BCD) to the latest values when they are current.
    ''' </summary>
    <Fact>
    Sub PMD47ANewestMonthAndPeaksAreFoundByDate()
        Dim dump As New List(Of Byte)(Sample.Pmd47aDump())
        Dim word = Sub(at As Integer, value As Integer)
                       dump(at) = CByte(value >> 8) : dump(at + 1) = CByte(value And &HFF)
                   End Sub
        ' the oldest month record becomes 2023-09, earlier than 2024-10 in year and in month
        Dim months As Integer = dump(56) * 256 + dump(57)
        dump(months + 18) = &H23 : dump(months + 19) = &H9
        ' month peaks of 2024-09 and 2024-10, year peaks of 2023 and 2024
        word(74, dump.Count) : word(78, 2) : word(80, dump.Count + 4) : word(84, 2)
        word(86, dump.Count + 6) : word(90, 2) : word(92, dump.Count + 8)
        dump.AddRange(New Byte() {&H24, &H9, &H24, &H10, 39, 40, &H23, &H24, 55, 66})
        Dim eco2(32191) As Byte
        Assert.Equal(0, basConvert1to2.EcoDataConvert1to2(dump.ToArray(), eco2))
        Assert.Equal(New Byte() {&H10, &H27}, eco2.Skip(32168).Take(2).ToArray())
        Assert.Equal(New Byte() {&H39, &H20}, eco2.Skip(30448).Take(2).ToArray())
        Assert.Equal(40, eco2(612))
        Assert.Equal(66, eco2(620))
    End Sub

    ''' <summary>
    ''' An older unit's settings and totals come through the move and the update: the proxy
    ''' address's four bytes, a month-before total of FF FF FF FF (-1), the error history, the
    ''' volume and the attached devices.
    ''' </summary>
    <Fact>
    Sub OlderSettingsKeepTheirAddressTotalsAndHistory()
        Dim eco2(32191) As Byte
        basConvert1to2.EcoDataConvert1to2(Sample.Pmd47aDump(), eco2)
        eco2(549) = 192 : eco2(550) = 168 : eco2(551) = 0 : eco2(552) = 7
        For i As Integer = 30424 To 30427
            eco2(i) = &HFF
        Next
        Dim t As New basMainTable.Veltalor2_NewMiddleFile1_tbl
        basConvert1to2.RecvDataMove(eco2, t)
        Assert.Equal(New Byte() {192, 168, 0, 7}, t.LatestSetting.InternetSetting.ProxyServer)
        Assert.Equal(-1, t.AddtionAmount_MonthBefore.AdditionGenerate_Day)
        t.LatestSetting.PastError.ErrorDate(3).ErrorCoadDivide = 5
        t.LatestSetting.SystemSetting.Volume = 2
        t.LatestSetting.Trancemit(0).AttachDevice = 4
        Dim updated As basMainTable.NewMiddleFile1_tbl = t.Update()
        Assert.Equal(5, updated.LatestSetting.PastError.ErrorDate(3).ErrorCoadDivide)
        Assert.Equal(2, updated.LatestSetting.SystemSetting.Volume)
        Assert.Equal(4, updated.LatestSetting.Trancemit(0).AttachDevice)
    End Sub
End Class
