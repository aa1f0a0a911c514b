Imports Microsoft.Win32

''' <summary>
''' A unit's history to test with, and the unit's stand-in (stubs/UnitStandIn) serving it on a
''' pseudo-terminal linked as COM3 in the test's folder, the port registered as the unit's driver
''' would.
''' </summary>
Module Sample
    ''' <summary>
    ''' Started 2024-01-10, last half hour 2024-10-15 13:30. Day records for 2024-10-01..10 in
    ''' reverse physical order, generation 100 + day; month records for 2024-01..09, generation
    ''' 1000 · month; half-hour k (k minutes·30 before the last) generates k Mod 500.
    ''' </summary>
    Function Table() As basMainTable.NewMiddleFile1_tbl
        Dim t As New basMainTable.NewMiddleFile1_tbl
        t.Initialize()
        t.LatestSetting.ManagementData.EEPROMVersion(0) = 3
        With t.LatestSetting.OperateState
            .OparateStartDate.Year = 2024 - 1995 : .OparateStartDate.Month = 1 : .OparateStartDate.Day = 10
            .LastOperateDate.Year = 2024 - 1995 : .LastOperateDate.Month = 10 : .LastOperateDate.Day = 15
        End With
        t.EEPROMAddress = 5
        With t.Latest30minDate
            .Year = 2024 - 1995 : .Month = 10 : .Day = 15 : .Hour = 13 : .Minutes = 30
        End With
        For k As Integer = 0 To 1679
            t.DayData_35Day(k).GenerateEle_HalfHour = CShort(k Mod 500)
            t.DayData_35Day(k).BuyEle_HalfHour = 7
            t.DayData_35Day(k).ReceiveCount = 1
        Next
        For d As Integer = 1 To 10
            SetDay(t.AddtionAmount_13Mon(10 - d), 2024, 10, d, 100 + d, 20 + d, 300 + d)
        Next
        For m As Integer = 1 To 9
            With t.AddtionAmount_5Year(m - 1)
                .Year = 2024 - 1995 : .Month = CByte(m) : .Day = 1
                .AddtionGenerate = CShort(1000 * m) : .AddtionSellEle = CShort(100 * m) : .AddtionBuyEle = CShort(500 * m)
            End With
        Next
        Return t
    End Function

    Sub SetDay(ByRef rec As basMainTable.AddtionAmountDay_tbl, ByVal y As Integer, ByVal m As Integer, ByVal d As Integer, ByVal generate As Integer, ByVal sell As Integer, ByVal buy As Integer)
        rec.Year = CByte(y - 1995) : rec.Month = CByte(m) : rec.Day = CByte(d)
        rec.AdditionGenerate = CShort(generate) : rec.AdditionSellEle = CShort(sell) : rec.AdditionBuyEle = CShort(buy)
    End Sub

    Function Image(ByVal t As basMainTable.NewMiddleFile1_tbl) As Byte()
        Using ms As New MemoryStream(), w As New VeltalorBinaryWriter(ms)
            w.WriteEEPROM(t)
            w.Flush()
            Return ms.ToArray()
        End Using
    End Function

    ''' <summary>
    ''' An older unit's (PMD47A) dump in the layout basConvert1to2.EcoDataConvert1to2 reads: a
    ''' header whose words at 14, 20, 26 … 68 (high byte first) give each table's start and, four
    ''' bytes on, its length; dates as BCD bytes YY MM DD, months as YY MM; values as 16-bit
    ''' words, high byte first, signed where a day's net flow is bought (+) or sold (−); every
    ''' table newest first.
    ''' The last day is 2024-10-10. Half hour s of the day k days back generates 64·k + s and nets
    ''' +10 + k (even s) or −(20 + k) (odd s). Days 2024-10-01..10 generate 100 + day and net
    ''' +200 + day (even days) or −(20 + day); months 2024-01..10 generate 1000 · month and net
    ''' +500 · month (even) or −100 · month.
    ''' </summary>
    Function Pmd47aDump() As Byte()
        Dim dump As New List(Of Byte)(New Byte(123) {})
        Dim lastDay As New Date(2024, 10, 10)
        Dim bcd = Function(n As Integer) CByte(Convert.ToInt32(n.ToString(), 16))
        Dim word = Sub(at As Integer, value As Integer)
                       dump(at) = CByte((value >> 8) And &HFF) : dump(at + 1) = CByte(value And &HFF)
                   End Sub
        Dim table = Sub(at As Integer, length As Integer, values As IEnumerable(Of Byte))
                        word(at, dump.Count) : word(at + 4, length) : dump.AddRange(values)
                    End Sub
        Dim dates = Function(count As Integer, back As Func(Of Integer, Date)) Enumerable.Range(0, count).SelectMany(
                        Function(k) {bcd(back(k).Year - 2000), bcd(back(k).Month), bcd(back(k).Day)})
        Dim words = Function(count As Integer, value As Func(Of Integer, Integer)) Enumerable.Range(0, count).SelectMany(
                        Function(i) {CByte((value(i) >> 8) And &HFF), CByte(value(i) And &HFF)})
        table(14, 35, dates(35, Function(k) lastDay.AddDays(-k)))
        table(20, 1680, words(1680, Function(i) 64 * (i \ 48) + i Mod 48))
        table(26, 1680, words(1680, Function(i) If(i Mod 2 = 0, 10 + i \ 48, -(20 + i \ 48))))
        table(38, 10, dates(10, Function(k) lastDay.AddDays(-k)))
        table(32, 10, Enumerable.Range(0, 10).Select(Function(k) CByte(10 - k)))
        table(44, 10, words(10, Function(k) 100 + 10 - k))
        table(50, 10, words(10, Function(k) If(k Mod 2 = 0, 200 + 10 - k, -(20 + 10 - k))))
        table(56, 10, Enumerable.Range(0, 10).SelectMany(Function(k) {bcd(2024 - 2000), bcd(10 - k)}))
        table(62, 10, words(10, Function(k) 1000 * (10 - k)))
        table(68, 10, words(10, Function(k) If(k Mod 2 = 0, 500 * (10 - k), -100 * (10 - k))))
        dump(111) = bcd(23) : dump(112) = bcd(4) : dump(113) = bcd(1)
        Return dump.ToArray()
    End Function

    ''' <summary>The newest file in the working folder that fits the pattern.</summary>
    Function Newest(ByVal pattern As String) As String
        Return Directory.GetFiles(basUtil.WorkingDirectory, pattern).OrderBy(Function(f) IO.File.GetLastWriteTime(f)).Last()
    End Function

    ReadOnly Property Stubs As String
        Get
            Return Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs"))
        End Get
    End Property

    ''' <summary>The unit's stand-in, serving an image; its files and log are in Folder.</summary>
    Class Unit
        Implements IDisposable
        Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "unit-" & Guid.NewGuid().ToString("N"))
        Public ReadOnly ImagePath As String = Path.Combine(Folder, "eeprom.bin")
        Private ReadOnly mSocat As Process

        Sub New(ByVal image As Byte(), Optional ByVal options As String = "")
            Directory.CreateDirectory(Folder)
            File.WriteAllBytes(ImagePath, image)
            Dim link As String = Path.Combine(Environment.CurrentDirectory, "COM3")
            File.Delete(link)
            Dim exe As String = Path.Combine(Stubs, "UnitStandIn", "bin", "Debug", "net48", "UnitStandIn.exe")
            mSocat = Process.Start(New ProcessStartInfo("socat",
                String.Format("PTY,link={0},raw,echo=0 ""EXEC:mono {1} --image {2} --out {3} --hold {0} {4}""", link, exe, ImagePath, Folder, options)) With {.UseShellExecute = False})
            For i As Integer = 1 To 100
                If File.Exists(Path.Combine(Folder, "unit.log")) Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Using key As RegistryKey = Registry.LocalMachine.CreateSubKey("HARDWARE\DEVICEMAP\SERIALCOMM")
                key.SetValue("\Device\PMD47CVRCOM0", "COM3")
            End Using
        End Sub

        ''' <summary>The requests the unit saw, a line each.</summary>
        Function Log() As String()
            Dim p As String = Path.Combine(Folder, "unit.log")
            Return If(File.Exists(p), File.ReadAllLines(p), New String() {})
        End Function

        Sub Dispose() Implements IDisposable.Dispose
            Using key As RegistryKey = Registry.LocalMachine.CreateSubKey("HARDWARE\DEVICEMAP\SERIALCOMM")
                key.DeleteValue("\Device\PMD47CVRCOM0", False)
            End Using
            If Not mSocat.HasExited Then mSocat.Kill()
            mSocat.WaitForExit()
        End Sub
    End Class
End Module
