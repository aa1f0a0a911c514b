''' <summary>
''' Drives the main form against a simulated unit that serves a sample EEPROM image, and checks what
''' a download leaves behind: the raw image, the backup copies, the merged daily data, the CSV line
''' and the last-download date. The first test downloads twice, first from the power tab with no
''' download recorded for today and then from the download button, and checks that the second merge
''' leaves the day's value at 103, both in memory and in the middle files reloaded from disk. The
''' unit's log must show two completed reads. The second test round-trips the download date through
''' the registry under the sv-SE culture, whose short date format ends in the day.
''' </summary>
Public Class DownloadTests
    Private Shared Function WorkFile(ByVal name As String) As String
        Return basUtil.Combine(basUtil.WorkingDirectory, name)
    End Function

    <Fact>
    Sub DownloadFromTheUnitWritesTheHistoryTheCsvAndTheDate()
        Dim image As Byte() = Sample.Image(Sample.Table())
        For Each f As String In {"briveto_data1.bin", "briveto_data2.bin"}
            ' The old files are made writable and deleted first, so the comparison with the image
            ' below can only pass on a freshly written file.
            If File.Exists(WorkFile(f)) Then File.SetAttributes(WorkFile(f), FileAttributes.Normal) : File.Delete(WorkFile(f))
        Next
        ' No download yet today, so the power tab offers one.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\VB and VBA Program Settings\BRIVETO\LASTDOWNLOAD", False)
        Using unit As New Sample.Unit(image)
            UiThread.Run(
                Sub()
                    Using frm As New VeltalorMainForm(False)
                        frm.Show()
                        UiThread.Pump()
                        Assert.Equal("COM3", frm.ComComboBox.Text)
                        Assert.True(frm.FormLogic.USBConnected)
                        Assert.True(frm.ComState.Connected)

                        ' The power tab offers the download when there was none today.
                        UiThread.Answer("Yes")
                        ' The answers are queued before the click that raises the prompts, one for
                        ' each prompt in the order they appear.
                        UiThread.Answer("OK")
                        UiThread.Answer("OK")
                        frm.PowerManagementButton.PerformClick()
                        UiThread.Pump()
                        Assert.Equal(image, File.ReadAllBytes(WorkFile("briveto_data1.bin")))
                        Assert.True(File.Exists(WorkFile("briveto_data1_b.bin")))
                        Assert.True(File.Exists(WorkFile("briveto_data2_b.bin")))
                        ' 3 October 2024 is day 277 of that leap year, so the zero-based slot is
                        ' 276.
                        Dim slot As Integer = New Date(2024, 10, 3).DayOfYear - 1
                        Assert.Equal(103, frm.FormLogic.MF2.YearData1day(24).YearData1Day(slot).AdditionGenerate)
                        Assert.Equal(Date.Today, frm.FormLogic.LastDownloadDate)
                        Assert.True(frm.LastDownloadLabel.HasValue)
                        ' The CSV is read as code page 932, the encoding the comparison expects.
                        Dim csv As String = File.ReadAllText(Path.Combine(frm.FormLogic.ElectricDataPath, "denryoku_data.csv"), Text.Encoding.GetEncoding(932))
                        Assert.Contains("2024/10/03,103,23,303", csv)

                        ' A second download, from the button, merges without adding twice.
                        UiThread.Answer("OK")
                        UiThread.Answer("OK")
                        frm.DataDownloadButton.PerformClick()
                        UiThread.Pump()
                        ' Still 103 after the same data is read again, so the merge replaces the
                        ' day's value rather than adding to it.
                        Assert.Equal(103, frm.FormLogic.MF2.YearData1day(24).YearData1Day(slot).AdditionGenerate)
                        Dim saved As New basMainTable.NewMiddleFile2_tbl
                        ' Reloading from disk checks that the merged value was also saved, not
                        ' only held in memory.
                        basConvert3.LoadMiddleFiles(saved)
                        Assert.Equal(103, saved.YearData1day(24).YearData1Day(slot).AdditionGenerate)
                        ' The unit logs one "eeprom read end" for each read served to its last
                        ' block, so two downloads give exactly two.
                        Assert.Equal(2, unit.Log().Count(Function(l) l = "eeprom read end"))
                    End Using
                End Sub)
        End Using
    End Sub

    <Fact>
    Sub TheDownloadDateComesBackUnderADateFormatEndingInTheDay()
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("sv-SE")
        Try
            Dim stored, read As Date
            ' stored starts as the default date, yet the value read back must be today.
            Assert.True(basRegistry.SetLastDownload(stored))
            Assert.True(basRegistry.GetLastDownload(read))
            Assert.Equal(Date.Today, read)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub
End Class
