' Keeps a local store of downloaded device data. ConvertEcoData parses a raw EEPROM image into an
' mf1 table and can save the raw bytes as a hidden file. LoadMiddleFiles fills the long-term mf2
' table from briveto_data2.bin, or converts the older econavi_data2.bin layout, or starts empty.
' MergeEcoData takes the header fields from mf1, places its half-hour, day and month records into
' mf2's dated slots, and writes mf2 back to briveto_data2.bin. That file is therefore shared:
' MergeEcoData writes it and LoadMiddleFiles reads it, so loading comes before merging.
Imports System.IO

Public Module basConvert3
    Public Function ConvertEcoData(ByVal eeprom() As Byte,
                                   ByRef mf1 As basMainTable.NewMiddleFile1_tbl,
                                   Optional ByRef savePath As String = Nothing) As Boolean
        ' Declared outside Try so Finally can close a reader left open by a failed read; after a
        ' normal Close it is set to Nothing so Finally skips it.
        Dim reader As VeltalorBinaryReader = Nothing
        Try
            ' Read data
            reader = New VeltalorBinaryReader(eeprom)
            reader.ReadEEPROMInto(mf1)
            reader.Close()
            reader = Nothing
            ' Save to file
            If Not String.IsNullOrEmpty(savePath) Then
                If File.Exists(savePath) Then
                    ' Hidden is cleared before the delete and set again after the write, the same
                    ' handling MergeEcoData gives its own file.
                    RemoveAttributes(savePath, FileAttributes.Hidden)
                    File.Delete(savePath)
                End If
                ' Writes the raw EEPROM bytes rather than mf1; passing False replaces any content
                ' instead of appending.
                My.Computer.FileSystem.WriteAllBytes(savePath, eeprom, False)
                AddAttributes(savePath, FileAttributes.Hidden)
            End If
            Return True
        Catch ex As Exception
            ' Any exception ends in False, and the exception itself is dropped.
            Return False
        Finally
            If Not (reader Is Nothing) Then reader.Close()
        End Try
    End Function
#Region "中間ファイルの読み込み"
    ''' <summary>
    ''' 既存の中間ファイルを読み込む
    ''' </summary>
    Public Function LoadMiddleFiles(
        ByRef mf2 As basMainTable.NewMiddleFile2_tbl) As Boolean
        Dim eco3path As String
        Dim eco2path As String

        Dim reader As VeltalorBinaryReader = Nothing

        ' The current file name sits in WorkingDirectory and the older one in
        ' FormerWorkingDirectory; the current file is tried first.
        eco3path = basUtil.Combine(WorkingDirectory, "briveto_data2.bin")
        eco2path = basUtil.Combine(FormerWorkingDirectory, "econavi_data2.bin")

        Try
            If File.Exists(eco3path) Then
                mf2.Initialize()
                reader = New VeltalorBinaryReader(eco3path)
                reader.ReadInto(mf2)
                reader.Close()
                reader = Nothing
            ElseIf File.Exists(eco2path) Then
                Dim tmp As basMainTable.Veltalor2_NewMiddleFile2_tbl
                tmp = New basMainTable.Veltalor2_NewMiddleFile2_tbl()
                reader = New VeltalorBinaryReader(eco2path)
                reader.ReadInto(tmp)
                reader.Close()
                reader = Nothing
                ' The older layout is read into its own table type, and Update returns an mf2-type
                ' table that replaces mf2 as a whole.
                mf2 = tmp.Update()
            Else
                mf2.Initialize()
            End If
            Return True
        Catch ex As Exception
            ' On any failure the caller gets an initialized mf2 rather than a partly read one.
            mf2.Initialize()
            Return False
        Finally
            If Not (reader Is Nothing) Then reader.Close()
        End Try
    End Function
#End Region
#Region "中間ファイルへのマージ"
    ''' <summary>
    ''' Puts each half-hour, day and month record of mf1 into the mf2 slot of its own date (year − 2000,
    ''' day of year − 1, month − 1, half hour of the day) and saves mf2 as briveto_data2.bin. The slots
    ''' a download carries are overwritten and the others kept, so a second download does not add
    ''' twice; records with no valid date are skipped. Records of one date within one download are
    ''' summed, as the CSV does.
    ''' </summary>
    Public Function MergeEcoData(ByRef mf1 As basMainTable.NewMiddleFile1_tbl,
                                 ByRef mf2 As basMainTable.NewMiddleFile2_tbl) As Boolean
        Dim savePath As String = basUtil.Combine(WorkingDirectory, "briveto_data2.bin")
        Try
            ' Header and setting fields are simply replaced by the download's values; only the
            ' dated records below are merged slot by slot.
            mf2.LatestSetting = mf1.LatestSetting.Copy()
            mf2.LatestValue = mf1.LatestValue.Copy()
            mf2.EEPROMAddress = mf1.EEPROMAddress
            mf2.AddtionAmount_DayBefore = mf1.AddtionAmount_DayBefore.Copy()
            mf2.AddtionAmount_MonthBefore = mf1.AddtionAmount_MonthBefore.Copy()
            mf2.Latest30minDate = mf1.Latest30minDate.Copy()
            mf2.TotalDeltaDay = mf1.TotalDeltaDay.Copy()
            mf2.ToataDeltaMonth = mf1.ToataDeltaMonth.Copy()
            mf2.PanId = CType(mf1.PanId.Clone(), Byte())
            mf2.Fw = mf1.Fw
            mf2.Ch = mf1.Ch
            mf2.LcdCalibVal = mf1.LcdCalibVal
            mf2.LcdContrast = mf1.LcdContrast
            mf2.LanMacAddr = CType(mf1.LanMacAddr.Clone(), Byte())

            ' 30分データ: index 0 is the newest half hour, index k lies 30·k minutes before it
            Dim last As Date
            With mf1.Latest30minDate
                If GetRecordDate(.Year, .Month, .Day, last) Then
                    ' Minutes are floored to the half hour, so a newest record stamped 14:47 is
                    ' placed at 14:30.
                    last = last.AddHours(.Hour).AddMinutes((.Minutes \ 30) * 30)
                    ' There are 1680 half-hour records, which is 35 days × 48. Stepping back from
                    ' 14:30, k = 3 gives 13:00 of the same day.
                    For k As Integer = 0 To 1679
                        Dim t As Date = last.AddMinutes(-30 * k)
                        Dim rec As basMainTable.Data30min_tbl = mf1.DayData_35Day(k)
                        ' An erased record is all &HFF.
                        If IsYearSlot(t) AndAlso Not (rec.ReceiveCount = &HFF AndAlso rec.GenerateEle_HalfHour = -1) Then
                            ' The half-hour slot is 2·Hour + Minute \ 30, so 13:00 goes to 26 and
                            ' 23:30 to 47. The day index follows DayOfYear, so leap years use
                            ' index 365.
                            mf2.Data30min(t.Year - 2000).YearData30min(t.DayOfYear - 1).DayData30min(2 * t.Hour + t.Minute \ 30) = rec.Copy()
                        End If
                    Next
                End If
            End With

            ' 日データ
            Dim placed As New List(Of Date)
            For Each rec As basMainTable.AddtionAmountDay_tbl In mf1.AddtionAmount_13Mon
                Dim d As Date
                If GetRecordDate(rec.Year, rec.Month, rec.Day, d) AndAlso IsYearSlot(d) Then
                    With mf2.YearData1day(d.Year - 2000)
                        If placed.Contains(d) Then
                            With .YearData1Day(d.DayOfYear - 1)
                                .AdditionGenerate += rec.AdditionGenerate
                                .AdditionSellEle += rec.AdditionSellEle
                                .AdditionBuyEle += rec.AdditionBuyEle
                                .AdditionOutSide_Generate += rec.AdditionOutSide_Generate
                            End With
                        Else
                            ' Replacing rather than adding is what keeps a repeated download from
                            ' doubling the stored totals.
                            .YearData1Day(d.DayOfYear - 1) = rec.Copy()
                            placed.Add(d)
                        End If
                    End With
                End If
            Next

            ' 月データ: the day bits are not used
            placed.Clear()
            For Each rec As basMainTable.AddtionAmountMonth_tbl In mf1.AddtionAmount_5Year
                Dim d As Date
                If GetRecordDate(rec.Year, rec.Month, 1, d) AndAlso IsYearSlot(d) Then
                    With mf2.YearData1year(d.Year - 2000)
                        If placed.Contains(d) Then
                            With .YearData1year(d.Month - 1)
                                .AddtionGenerate += rec.AddtionGenerate
                                .AddtionSellEle += rec.AddtionSellEle
                                .AddtionBuyEle += rec.AddtionBuyEle
                                .AdditionOutSide_Generate += rec.AdditionOutSide_Generate
                            End With
                        Else
                            .YearData1year(d.Month - 1) = rec.Copy()
                            placed.Add(d)
                        End If
                    End With
                End If
            Next

            ' Save to file
            If File.Exists(savePath) Then
                RemoveAttributes(savePath, FileAttributes.Hidden)
                File.Delete(savePath)
            End If
            ' Using disposes the writer, closing the file before the Hidden attribute is set on
            ' it.
            Using writer As New VeltalorBinaryWriter(savePath)
                writer.Write(mf2)
            End Using
            AddAttributes(savePath, FileAttributes.Hidden)
            Return True
        Catch ex As Exception
            ' mf2 keeps whatever was merged in memory before the exception.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A stored date counts only when it is a real calendar date; the year is stored from 1995.
    ''' </summary>
    Private Function GetRecordDate(ByVal year As Byte, ByVal month As Byte, ByVal day As Byte, ByRef result As Date) As Boolean
        ' OrElse stops before DaysInMonth whenever the month is out of range. DaysInMonth accounts
        ' for leap years: year byte 29 (2024) accepts 29 February, but 30 (2025) does not.
        If month < 1 OrElse 12 < month OrElse day < 1 OrElse DateTime.DaysInMonth(year + 1995, month) < day Then
            Return False
        End If
        ' The Byte year widens to Integer when added to 1995, so a value of 255 gives 2250 without
        ' overflow.
        result = New Date(year + 1995, month, day)
        Return True
    End Function

    ''' <summary>
    ''' mf2 holds the years 2000 to 2050.
    ''' </summary>
    Private Function IsYearSlot(ByVal d As Date) As Boolean
        ' Year bytes can reach 2250, so this check keeps Year − 2000 between 0 and 50, the indexes
        ' used for mf2's yearly slots.
        Return 2000 <= d.Year AndAlso d.Year <= 2050
    End Function
#End Region
End Module
