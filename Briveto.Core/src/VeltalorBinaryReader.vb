''' <summary>
''' Reads fixed-layout binary records from a stream, a file or a byte array into table structures,
''' one field at a time, starting at the current position. Each ReadInto overload reads its table's
''' fields in the order written and calls the overload that matches each field's declared type, so
''' the byte layout is defined by that call order together with the field types. Array overloads
''' ReDim the target to the count given and fill it from index 0 upward, so a mistake in one count
''' shifts every later field. Gen-1 tables have public overloads, while the Veltalor2 tables are
''' read only through the two public whole-file overloads. ReadEEPROMInto fills a gen-1 whole-file
''' table from a raw image with a different layout: it skips gaps, stores the 1680-entry day array
''' in rotated order and stamps the latest date from the clock.
''' </summary>
Public Class VeltalorBinaryReader
    Inherits System.IO.BinaryReader

    ''' <summary>
    ''' Reads from the caller's stream at its current position. The base BinaryReader is built
    ''' without a leave-open flag, so disposing this reader also closes that stream.
    ''' </summary>
    Public Sub New(ByVal input As Global.System.IO.Stream)
        MyBase.New(input)
    End Sub
    ''' <summary>
    ''' FileMode.Open throws if the file does not exist, rather than creating it. The read-only
    ''' FileStream is created here and belongs to this reader, which closes it on dispose.
    ''' </summary>
    Public Sub New(ByVal filePath As String)
        MyBase.New( _
              New System.IO.FileStream(filePath, System.IO.FileMode.Open, System.IO.FileAccess.Read))
    End Sub
    ''' <summary>
    ''' The buffer is wrapped non-writable and reading starts at offset 0, so the array must begin
    ''' with the first byte of the record to be read.
    ''' </summary>
    Public Sub New(ByVal bytes() As Byte)
        MyBase.New( _
              New System.IO.MemoryStream(bytes, False))
    End Sub


    ''' <summary>
    ''' The leaf overloads set the byte width of every field: one byte for Byte, two for Short and
    ''' four for Integer, all little-endian as BinaryReader reads them. At end of stream they throw
    ''' EndOfStreamException.
    ''' </summary>
    Public Overloads Sub ReadInto(ByRef value As Byte)
        value = Me.ReadByte
    End Sub
    ''' <summary>
    ''' Always leaves value holding exactly size elements, replacing whatever array the caller or an
    ''' Initialize call had put there.
    ''' </summary>
    Public Overloads Sub ReadInto(ByRef value() As Byte, ByVal size As Integer)
        ReDim value(size - 1)
        ' ReadBytes returns fewer than size bytes when the stream ends early. The copy loop then
        ' throws IndexOutOfRangeException at the first missing index, so a truncated record fails
        ' here instead of producing a short array.
        Dim work() As Byte = Me.ReadBytes(size)
        Dim i As Integer
        ' With size 0 the ReDim gives an empty array, ReadBytes returns nothing and this loop does
        ' not run.
        For i = 0 To size - 1
            value(i) = work(i)
        Next
    End Sub
    Public Overloads Sub ReadInto(ByRef value As Short)
        ' Little-endian: the stream bytes 34 12 give &H1234. A ByRef Short field receives exactly
        ' two bytes.
        value = Me.ReadInt16
    End Sub
    Public Overloads Sub ReadInto(ByRef value As Integer)
        ' Four bytes little-endian: 01 00 00 00 gives 1.
        value = Me.ReadInt32
    End Sub
    ''' <summary>
    ''' Six fields with no Initialize call. The sixth field is Reserve, where DateTimeSeco_tbl below
    ''' reads Second, so the two tables read the same number of fields but name the last one
    ''' differently.
    ''' </summary>
    Public Overloads Sub ReadInto(ByRef value As DateTime_tbl)
        ReadInto(value.Year)
        ReadInto(value.Month)
        ReadInto(value.Day)
        ReadInto(value.Hour)
        ReadInto(value.Minutes)
        ReadInto(value.Reserve)
    End Sub
    Public Overloads Sub ReadInto(ByRef value As DateTimeSeco_tbl)
        ReadInto(value.Year)
        ReadInto(value.Month)
        ReadInto(value.Day)
        ReadInto(value.Hour)
        ReadInto(value.Minutes)
        ReadInto(value.Second)
    End Sub
    ''' <summary>
    ''' ErrorDate goes through whatever overload matches its declared type, so the size of this
    ''' record depends on that type as well as on the two code fields.
    ''' </summary>
    Public Overloads Sub ReadInto(ByRef value As Error_tbl)
        ReadInto(value.ErrorCoadDivide)
        ReadInto(value.ErrorCoadDetail)
        ReadInto(value.ErrorDate)
    End Sub
    ''' <summary>
    ''' Every array-of-table overload follows this pattern: ReDim to size, then read the elements in
    ''' index order, so element 0 comes first in the stream. PastError uses it for 50 entries.
    ''' </summary>
    Public Overloads Sub ReadInto(ByRef value() As Error_tbl, ByVal size As Integer)
        ReDim value(size - 1)
        Dim i As Integer
        For i = 0 To size - 1
            ReadInto(value(i))
        Next
    End Sub
    Public Overloads Sub ReadInto(ByRef value As DateReserve_tbl)
        ReadInto(value.Year)
        ReadInto(value.Month)
        ReadInto(value.Day)
        ReadInto(value.Reserve)
    End Sub
    Public Overloads Sub ReadInto(ByRef value As Date_tbl)
        ReadInto(value.Year)
        ReadInto(value.Month)
        ReadInto(value.Day)
    End Sub
    Public Overloads Sub ReadInto(ByRef value As MonthDay_tbl)
        ReadInto(value.Month)
        ReadInto(value.Day)
    End Sub
    Public Overloads Sub ReadInto(ByRef value As Time_tbl)
        ReadInto(value.Hour)
        ReadInto(value.Minutes)
    End Sub
    Public Overloads Sub ReadInto(ByRef value As YearMonth_tbl)
        ReadInto(value.Year)
        ReadInto(value.Month)
    End Sub

    Public Overloads Sub ReadInto(ByRef value As DateTimeRese_tbl)
        ' Initialize runs before any field is read. Reserve is still replaced by the ReDim in the
        ' Byte() overload, which gives it exactly 2 bytes.
        value.Initialize()
        ReadInto(value.Year)
        ReadInto(value.Month)
        ReadInto(value.Day)
        ReadInto(value.Hour)
        ReadInto(value.Minutes)
        ReadInto(value.Second)
        ReadInto(value.Reserve, 2)
    End Sub
    Public Overloads Sub ReadInto(ByRef value As ManagementData_tbl)
        value.Initialize()
        ' EEPROMVersion and Reserve are both fixed 2-byte arrays, so the stream size of this table
        ' is 4 bytes.
        ReadInto(value.EEPROMVersion, 2)
        ReadInto(value.Reserve, 2)
    End Sub
    Public Overloads Sub ReadInto(ByRef value As OperateState_tbl)
        value.Initialize()
        ' CheckCoad is the only fixed-size array here. The remaining fields go through scalar or
        ' table overloads in the order listed, ending with Reserve.
        ReadInto(value.CheckCoad, 2)
        ReadInto(value.OparateStartDate)
        ReadInto(value.LastOperateDate)
        ReadInto(value.ReceptionProbability)
        ReadInto(value.Demo)
        ReadInto(value.Parents)
        ReadInto(value.IndicateRelay)
        ReadInto(value.GenerateStart_Record)
        ReadInto(value.GenerateEnd_Record)
        ReadInto(value.GenerateAnniversary_Record)
        ReadInto(value.AdditionGenerateArrive_Record)
        ReadInto(value.ChildInitEndFlag)
        ReadInto(value.Reserve)
    End Sub
    Public Overloads Sub ReadInto(ByRef value As CalibrationValue_tbl)
        ' There is no Initialize call, because all four adjustments go through single-value
        ' overloads.
        ReadInto(value.TPanelAdjustment_1)
        ReadInto(value.TPanelAdjustment_2)
        ReadInto(value.TPanelAdjustment_3)
        ReadInto(value.TPanelAdjustment_4)
    End Sub
    Public Overloads Sub ReadInto(ByRef value As PastError_tbl)
        value.Initialize()
        ' The order is LatestErrorNo, 3 reserve bytes, then 50 Error_tbl entries that fill indices
        ' 0 to 49 in stream order.
        ReadInto(value.LatestErrorNo)
        ReadInto(value.Reserve, 3)
        ReadInto(value.ErrorDate, 50)
    End Sub
    Public Overloads Sub ReadInto(ByRef value As InitialSetting_tbl)
        ' Reserve2 and Reserve4 are fixed byte arrays. Reserve1, Reserve3 and Reserve5 go through
        ' scalar overloads, so their widths follow their declared types.
        value.Initialize()
        ReadInto(value.Reserve1)
        ReadInto(value.SensorCapacity)
        ReadInto(value.SolarBattelyCapa)
        ReadInto(value.SettingDay)
        ReadInto(value.Reserve2, 4)
        ReadInto(value.OutsideGenerate_Flag)
        ReadInto(value.Reserve3)
        ReadInto(value.OutSideGenerate_Capa)
        ReadInto(value.Reserve4, 2)
        ReadInto(value.RegularCheckDisp_Flag)
        ReadInto(value.Reserve5)
    End Sub
    Public Overloads Sub ReadInto(ByRef value As TermVersion_tbl)
        ' FrmVersion is read last as exactly 2 bytes, after TermEnd and TermKind.
        value.Initialize()
        ReadInto(value.TermEnd)
        ReadInto(value.TermKind)
        ReadInto(value.FrmVersion, 2)
    End Sub
    Public Overloads Sub ReadInto(ByRef value() As TermVersion_tbl, ByVal size As Integer)
        ReDim value(size - 1)
        Dim i As Integer
        For i = 0 To size - 1
            ReadInto(value(i))
        Next
    End Sub
    Public Overloads Sub ReadInto(ByRef value As Trancemit_tbl)
        ' Reserve closes each entry with 3 bytes. LatestSetting reads two of these entries back to
        ' back.
        value.Initialize()
        ReadInto(value.Model)
        ReadInto(value.SetiingState)
        ReadInto(value.ShortAddress)
        ReadInto(value.AttachDevice)
        ReadInto(value.Reserve, 3)
    End Sub
    Public Overloads Sub ReadInto(ByRef value() As Trancemit_tbl, ByVal size As Integer)
        ReDim value(size - 1)
        Dim i As Integer
        For i = 0 To size - 1
            ReadInto(value(i))
        Next
    End Sub
    Public Overloads Sub ReadInto(ByRef value As InputAttributeSetting_tbl)
        value.Initialize()
        ' Reserve takes 5 bytes after the two Pawacon fields and EnhancingCT.
        ReadInto(value.Pawacon1)
        ReadInto(value.Pawacon2)
        ReadInto(value.EnhancingCT)
        ReadInto(value.Reserve, 5)
    End Sub
    Public Overloads Sub ReadInto(ByRef value As SystemSetting_tbl)
        ' Reserve1 sits between showMode and ElectricPowerOffset, so it must stay 2 bytes for
        ' ElectricPowerOffset and the 4-byte Reserve2 to be read from the right offsets.
        value.Initialize()
        ReadInto(value.DispStyle)
        ReadInto(value.WallPaper)
        ReadInto(value.GenarateScall)
        ReadInto(value.ConsumptionScall)
        ReadInto(value.GraphDisplay)
        ReadInto(value.BrightRegulation)
        ReadInto(value.BackRight_Action)
        ReadInto(value.BackRight_Time)
        ReadInto(value.Illumination)
        ReadInto(value.SellElectric_Scall)
        ReadInto(value.BuyElectric_Scall)
        ReadInto(value.Volume)
        ReadInto(value.Contrast)
        ReadInto(value.showMode)
        ReadInto(value.Reserve1, 2)
        ReadInto(value.ElectricPowerOffset)
        ReadInto(value.Reserve2, 4)
    End Sub
    Public Overloads Sub ReadInto(ByRef value As EnergyConservationSetting_tbl)
        ' Reserve1 takes 4 bytes between EleTargetValue and EleEventRecord, and Reserve2 takes 7
        ' bytes at the end.
        value.Initialize()
        ReadInto(value.EleTargetValue)
        ReadInto(value.Reserve1, 4)
        ReadInto(value.EleEventRecord)
        ReadInto(value.EleIdeaCount)
        ReadInto(value.EleInfoDisp_Flag)
        ReadInto(value.Reserve2, 7)
    End Sub

    Public Overloads Sub ReadInto(ByRef value As LatestAdditionValue_tbl)
        ' The four addition totals are followed by 8 reserve bytes. The day-before and
        ' month-before tables and TotalDelta_tbl use the same shape: four values, then 8 bytes.
        value.Initialize()
        ReadInto(value.AdditionGenerate)
        ReadInto(value.AdditionSellEle)
        ReadInto(value.AdditionBuyEle)
        ReadInto(value.AdditionOutSide_Generate)
        ReadInto(value.Reserve, 8)
    End Sub
    Public Overloads Sub ReadInto(ByRef value As LatestValueDay_tbl)
        ' The day, month and year overloads read four peak fields with no Initialize call, because
        ' none of their fields is a fixed-size array.
        ReadInto(value.PeakGenerate_Day)
        ReadInto(value.PeakTime_Day)
        ReadInto(value.PeakConsumption_Day)
        ReadInto(value.PeakConsumptionTime)
    End Sub
    Public Overloads Sub ReadInto(ByRef value As LatestValueMonth_tbl)
        ReadInto(value.PeakGenerate_Month)
        ReadInto(value.PeakTime_Month)
        ReadInto(value.PeakConsumption_Month)
        ReadInto(value.PeakConsumptionDate)
    End Sub
    Public Overloads Sub ReadInto(ByRef value As LatestValueYear_tbl)
        ReadInto(value.PeakGenerate_Year)
        ReadInto(value.PeakTime_Year)
        ReadInto(value.PeakConsumption_Month)
        ReadInto(value.PeakConsumptionDate)
    End Sub
    Public Overloads Sub ReadInto(ByRef value As Data30min_tbl)
        ' Reserve takes 2 bytes between OutSide_Generate_Day and Operetion. ReceiveCount is the
        ' last field.
        value.Initialize()
        ReadInto(value.GenerateEle_HalfHour)
        ReadInto(value.SellEle_HalfHour)
        ReadInto(value.BuyEle_HalfHour)
        ReadInto(value.OutSide_Generate_Day)
        ReadInto(value.Reserve, 2)
        ReadInto(value.Operetion)
        ReadInto(value.ReceiveCount)
    End Sub
    Public Overloads Sub ReadInto(ByRef value() As Data30min_tbl, ByVal size As Integer)
        ReDim value(size - 1)
        Dim i As Integer
        For i = 0 To size - 1
            ReadInto(value(i))
        Next
    End Sub
    Public Overloads Sub ReadInto(ByRef value As DayData30min_tbl)
        ' DayData30min is filled with 48 entries through its array overload, so index 0 is the
        ' first entry in the stream.
        value.Initialize()
        ReadInto(value.DayData30min, 48)
    End Sub
    Public Overloads Sub ReadInto(ByRef value() As DayData30min_tbl, ByVal size As Integer)
        ReDim value(size - 1)
        Dim i As Integer
        For i = 0 To size - 1
            ReadInto(value(i))
        Next
    End Sub

    Public Overloads Sub ReadInto(ByRef value As AddtionAmount_DayBefore_tbl)
        value.Initialize()
        ReadInto(value.AdditionGenerate_Day)
        ReadInto(value.AdditionSellEle_Day)
        ReadInto(value.AdditionBuyEle_Day)
        ReadInto(value.AdditionOutSide_Generate_Day)
        ReadInto(value.Reserve, 8)
    End Sub
    Public Overloads Sub ReadInto(ByRef value As AddtionAmountDay_tbl)
        value.Initialize()
        ' Days is read as a 2-byte array rather than through a table overload.
        ReadInto(value.Days, 2)
        ReadInto(value.AdditionGenerate)
        ReadInto(value.AdditionSellEle)
        ReadInto(value.AdditionBuyEle)
        ReadInto(value.AdditionOutSide_Generate)
        ReadInto(value.PeakGenerate)
        ReadInto(value.PeakTime)
        ReadInto(value.Reserve1, 3)
        ' EleAccumulationDiff follows the 3-byte Reserve1. The day's consumption peak and its time
        ' come after it, then the 2-byte Reserve2.
        ReadInto(value.EleAccumulationDiff)
        ReadInto(value.PeakConsumption_Day)
        ReadInto(value.PeakConsumptionTime)
        ReadInto(value.Reserve2, 2)
    End Sub
    Public Overloads Sub ReadInto(ByRef value() As AddtionAmountDay_tbl, ByVal size As Integer)
        ReDim value(size - 1)
        Dim i As Integer
        For i = 0 To size - 1
            ReadInto(value(i))
        Next
    End Sub

    Public Overloads Sub ReadInto(ByRef value As AddtionAmount_MonthBefore_tbl)
        value.Initialize()
        ReadInto(value.AdditionGenerate_Day)
        ReadInto(value.AdditionSellEle_Day)
        ReadInto(value.AdditionBuyEle_Day)
        ReadInto(value.AdditionOutSide_Generate_Day)
        ReadInto(value.Reserve, 8)
    End Sub
    Public Overloads Sub ReadInto(ByRef value As AddtionAmountMonth_tbl)
        value.Initialize()
        ' Years is a 2-byte array here. The Veltalor2 month table reads Years through a
        ' single-value overload, so the two layouts differ at this field.
        ReadInto(value.Years, 2)
        ReadInto(value.AddtionGenerate)
        ReadInto(value.AddtionSellEle)
        ReadInto(value.AddtionBuyEle)
        ReadInto(value.AdditionOutSide_Generate)
        ReadInto(value.PeakGenerate)
        ReadInto(value.PeakDays)
        ' The 8 reserve bytes sit between PeakDays and EleAccumulation, not at the end of the
        ' record.
        ReadInto(value.Reserve, 8)
        ReadInto(value.EleAccumulation)
        ReadInto(value.PeakConsumption)
        ReadInto(value.PeakConsumptionDays)
    End Sub
    Public Overloads Sub ReadInto(ByRef value() As AddtionAmountMonth_tbl, ByVal size As Integer)
        ReDim value(size - 1)
        Dim i As Integer
        For i = 0 To size - 1
            ReadInto(value(i))
        Next
    End Sub

    Public Overloads Sub ReadInto(ByRef value As TotalDelta_tbl)
        value.Initialize()
        ReadInto(value.GenerateDeff)
        ReadInto(value.SellEleDeff)
        ReadInto(value.BuyEleDeff)
        ReadInto(value.OutSideEleDeff)
        ReadInto(value.Reserve, 8)
    End Sub
    Public Overloads Sub ReadInto(ByRef value As LatestSetting_tbl)
        ' Nested tables are read depth-first: each nested overload consumes all of its bytes
        ' before the next field starts. TermVersion gets 6 entries and Trancemit 2.
        value.Initialize()
        ReadInto(value.LatestDay)
        ReadInto(value.ManagementData)
        ReadInto(value.OperateState)
        ReadInto(value.CalibrationValue)
        ReadInto(value.PastError)
        ReadInto(value.InitialSetting)
        ReadInto(value.TermVersion, 6)
        ReadInto(value.Trancemit, 2)
        ReadInto(value.InputAttributeSetting)
        ReadInto(value.SystemSetting)
        ' Reserve1 (24 bytes) and Reserve2 (8 bytes) keep EnergyConservationSetting and the end of
        ' the table at the offsets the layout expects.
        ReadInto(value.Reserve1, 24)
        ReadInto(value.EnergyConservationSetting)
        ReadInto(value.Reserve2, 8)
    End Sub
    Public Overloads Sub ReadInto(ByRef value As LatestValue_table)
        ' The four parts are read one after another, with no padding between them.
        value.Initialize()
        ReadInto(value.LatestAdditionValue)
        ReadInto(value.LatestValueDay)
        ReadInto(value.LatestValueMonth)
        ReadInto(value.LatestValueYear)
    End Sub

    Public Overloads Sub ReadInto(ByRef value As YearData30min_tbl)
        value.Initialize()
        ' YearData30min gets 366 entries of its declared element type, through that type's array
        ' overload.
        ReadInto(value.YearData30min, 366)
    End Sub
    Public Overloads Sub ReadInto(ByRef value() As YearData30min_tbl, ByVal size As Integer)
        ReDim value(size - 1)
        Dim i As Integer
        For i = 0 To size - 1
            ReadInto(value(i))
        Next
    End Sub
    Public Overloads Sub ReadInto(ByRef value As YearData1Day_tbl)
        value.Initialize()
        ReadInto(value.YearData1Day, 366)
    End Sub
    Public Overloads Sub ReadInto(ByRef value() As YearData1Day_tbl, ByVal size As Integer)
        ReDim value(size - 1)
        Dim i As Integer
        For i = 0 To size - 1
            ReadInto(value(i))
        Next
    End Sub
    Public Overloads Sub ReadInto(ByRef value As YearData1year_tbl)
        value.Initialize()
        ' YearData1year gets 12 entries, read in index order.
        ReadInto(value.YearData1year, 12)
    End Sub
    Public Overloads Sub ReadInto(ByRef value() As YearData1year_tbl, ByVal size As Integer)
        ReDim value(size - 1)
        Dim i As Integer
        For i = 0 To size - 1
            ReadInto(value(i))
        Next
    End Sub


    ''' <summary>
    ''' Gen-1 data file. DayData_35Day holds 1680 entries, 35 × 48, in stream order. Unlike
    ''' Veltalor2_NewMiddleFile1_tbl it has no BeforeAddtionAmount or Total30Delta, and it
    ''' ends with the PanId to LanMacAddr fields.
    ''' </summary>
    Public Overloads Sub ReadInto(ByRef value As NewMiddleFile1_tbl)
        value.Initialize()
        ReadInto(value.LatestSetting)
        ReadInto(value.LatestValue)
        ReadInto(value.EEPROMAddress)
        ' The 1680 elements are read straight in stream order, index 0 first. ReadEEPROMInto fills
        ' the same array in a rotated order instead.
        ReadInto(value.DayData_35Day, 1680)
        ReadInto(value.AddtionAmount_DayBefore)
        ' AddtionAmount_13Mon takes 400 AddtionAmountDay_tbl entries, and AddtionAmount_5Year
        ' below takes 60 AddtionAmountMonth_tbl entries.
        ReadInto(value.AddtionAmount_13Mon, 400)
        ReadInto(value.AddtionAmount_MonthBefore)
        ReadInto(value.AddtionAmount_5Year, 60)
        ReadInto(value.Latest30minDate)
        ReadInto(value.TotalDeltaDay)
        ReadInto(value.ToataDeltaMonth)
        ' PanId takes 16 raw bytes and LanMacAddr takes 4. Fw, Ch and the two Lcd fields between
        ' them go through scalar overloads.
        ReadInto(value.PanId, 16)
        ReadInto(value.Fw)
        ReadInto(value.Ch)
        ReadInto(value.LcdCalibVal)
        ReadInto(value.LcdContrast)
        ReadInto(value.LanMacAddr, 4)
    End Sub
    Public Overloads Sub ReadInto(ByRef value As NewMiddleFile2_tbl)
        ' The prefix up to EEPROMAddress and the suffix from Latest30minDate onward match
        ' NewMiddleFile1_tbl. Only the three middle arrays differ: 51 entries each instead of
        ' 1680, 400 and 60.
        value.Initialize()
        ReadInto(value.LatestSetting)
        ReadInto(value.LatestValue)
        ReadInto(value.EEPROMAddress)
        ReadInto(value.Data30min, 51)
        ReadInto(value.AddtionAmount_DayBefore)
        ReadInto(value.YearData1day, 51)
        ReadInto(value.AddtionAmount_MonthBefore)
        ReadInto(value.YearData1year, 51)
        ReadInto(value.Latest30minDate)
        ReadInto(value.TotalDeltaDay)
        ReadInto(value.ToataDeltaMonth)
        ReadInto(value.PanId, 16)
        ReadInto(value.Fw)
        ReadInto(value.Ch)
        ReadInto(value.LcdCalibVal)
        ReadInto(value.LcdContrast)
        ReadInto(value.LanMacAddr, 4)
    End Sub

    'En2:Start
    Private Overloads Sub ReadInto(ByRef value As Veltalor2_ManagementData_tbl)
        ' The Veltalor2 overloads are Private. Callers read gen-2 data only through the two
        ' public whole-file overloads further down. These layouts differ from the gen-1 tables
        ' with similar names, so the two sets are not interchangeable.
        value.Initialize()
        ' The layout matches the gen-1 management table: two fixed 2-byte arrays.
        ReadInto(value.EEPROMVersion, 2)
        ReadInto(value.Reserve, 2)
    End Sub
    Private Overloads Sub ReadInto(ByRef value As Veltalor2_OperateState_tbl)
        value.Initialize()
        ReadInto(value.CheckCoad, 2)
        ReadInto(value.OparateStartDate)
        ReadInto(value.LastOperateDate)
        ReadInto(value.ReceptionProbability)
        ReadInto(value.Demo)
        ReadInto(value.Parents)
        ReadInto(value.IndicateRelay)
        ReadInto(value.GenerateStart_Record)
        ReadInto(value.GenerateEnd_Record)
        ReadInto(value.GenerateAnniversary_Record)
        ReadInto(value.AdditionGenerateArrive_Record)
        ReadInto(value.ChildInitEndFlag)
        ReadInto(value.Reserve)
    End Sub
    Private Overloads Sub ReadInto(ByRef value As Veltalor2_CalibrationValue_tbl)
        ' There is no Initialize call, because every field is read through a single-value
        ' overload.
        ReadInto(value.TPanelAdjustment_1)
        ReadInto(value.TPanelAdjustment_2)
        ReadInto(value.TPanelAdjustment_3)
        ReadInto(value.TPanelAdjustment_4)
    End Sub
    Private Overloads Sub ReadInto(ByRef value As Veltalor2_PastError_tbl)
        value.Initialize()
        ReadInto(value.LatestErrorNo)
        ReadInto(value.Reserve, 3)
        ReadInto(value.ErrorDate, 50)
    End Sub
    Private Overloads Sub ReadInto(ByRef value As Veltalor2_InitialSetting_tbl)
        value.Initialize()
        ' InhabitableArea takes the 4-byte array slot that the gen-1 table reads as Reserve2.
        ' WaterSensor_Flag and GasSensor_Flag stand where gen-1 reads the 2-byte Reserve4. The
        ' reserve names shift as well: Reserve2 here is in the position gen-1 calls Reserve3.
        ReadInto(value.Reserve1)
        ReadInto(value.SensorCapacity)
        ReadInto(value.SolarBattelyCapa)
        ReadInto(value.SettingDay)
        ReadInto(value.InhabitableArea, 4)
        ReadInto(value.OutsideGenerate_Flag)
        ReadInto(value.Reserve2)
        ReadInto(value.OutSideGenerate_Capa)
        ReadInto(value.WaterSensor_Flag)
        ReadInto(value.GasSensor_Flag)
        ReadInto(value.RegularCheckDisp_Flag)
        ReadInto(value.Reserve3)
    End Sub
    Private Overloads Sub ReadInto(ByRef value As Veltalor2_TermVersion_tbl)
        value.Initialize()
        ReadInto(value.TermEnd)
        ReadInto(value.TermKind)
        ReadInto(value.FrmVersion, 2)
    End Sub
    Private Overloads Sub ReadInto(ByRef value() As Veltalor2_TermVersion_tbl, ByVal size As Integer)
        ReDim value(size - 1)
        Dim i As Integer
        For i = 0 To size - 1
            ReadInto(value(i))
        Next
    End Sub
    Private Overloads Sub ReadInto(ByRef value As Veltalor2_Trancemit_tbl)
        value.Initialize()
        ReadInto(value.Model)
        ReadInto(value.SetiingState)
        ReadInto(value.ShortAddress)
        ReadInto(value.AttachDevice)
        ReadInto(value.Reserve, 3)
    End Sub
    Private Overloads Sub ReadInto(ByRef value() As Veltalor2_Trancemit_tbl, ByVal size As Integer)
        ReDim value(size - 1)
        Dim i As Integer
        For i = 0 To size - 1
            ReadInto(value(i))
        Next
    End Sub
    Private Overloads Sub ReadInto(ByRef value As Veltalor2_InputAttributeSetting_tbl)
        value.Initialize()
        ' Gas and WaterService come after EnhancingCT, and Reserve shrinks to 3 bytes, where gen-1
        ' reads 5.
        ReadInto(value.Pawacon1)
        ReadInto(value.Pawacon2)
        ReadInto(value.EnhancingCT)
        ReadInto(value.Gas)
        ReadInto(value.WaterService)
        ReadInto(value.Reserve, 3)
    End Sub
    Private Overloads Sub ReadInto(ByRef value As Veltalor2_SystemSetting_tbl)
        value.Initialize()
        ' WaterScall and GasScall are inserted after GraphDisplay. The fields after Volume differ
        ' from gen-1 and end with a 3-byte Reserve.
        ReadInto(value.DispStyle)
        ReadInto(value.WallPaper)
        ReadInto(value.GenarateScall)
        ReadInto(value.ConsumptionScall)
        ReadInto(value.GraphDisplay)
        ReadInto(value.WaterScall)
        ReadInto(value.GasScall)
        ReadInto(value.BrightRegulation)
        ReadInto(value.BackRight_Action)
        ReadInto(value.BackRight_Time)
        ReadInto(value.Illumination)
        ReadInto(value.SellElectric_Scall)
        ReadInto(value.BuyElectric_Scall)
        ReadInto(value.Volume)
        ReadInto(value.TVSound_Flag)
        ReadInto(value.DisplayChange_Flag)
        ReadInto(value.DisplayChange_StartTime)
        ReadInto(value.DiaplayChange_EndTime)
        ReadInto(value.CongratulationFlag)
        ReadInto(value.Reserve, 3)
    End Sub
    Private Overloads Sub ReadInto(ByRef value As Veltalor2_InternetSetting_tbl)
        value.Initialize()
        ' The DHCP flag is followed by five addresses, each read as 4 raw bytes with byte 0 first
        ' in the stream, then 3 reserve bytes.
        ReadInto(value.DHCPServer_Flag)
        ReadInto(value.IPAddress, 4)
        ReadInto(value.SubnetMask, 4)
        ReadInto(value.DefaultGateway, 4)
        ReadInto(value.DNSServer, 4)
        ReadInto(value.ProxyServer, 4)
        ReadInto(value.Reserve, 3)
    End Sub
    Private Overloads Sub ReadInto(ByRef value As Veltalor2_EnergyConservationSetting_tbl)
        ' There is no Initialize call. The electricity, water and gas fields each go through
        ' single-value overloads in the order listed, with no fixed-size array among them.
        ReadInto(value.EleTargetValue)
        ReadInto(value.GasTargetValue)
        ReadInto(value.WaterTargetValue)
        ReadInto(value.EleEventRecord)
        ReadInto(value.EleIdeaCount)
        ReadInto(value.EleInfoDisp_Flag)
        ReadInto(value.WaterEventRecord)
        ReadInto(value.WaterIdeaCount)
        ReadInto(value.WaterInfoDisp_Flag)
        ReadInto(value.GasEventRecord)
        ReadInto(value.GasIdeaCount)
        ReadInto(value.GasInfoDisp)
        ReadInto(value.Reserve)
    End Sub
    Private Overloads Sub ReadInto(ByRef value As Veltalor2_VertualNaviSetting_tbl)
        ' Every field is a single value, so the table is read without Initialize.
        ReadInto(value.VertualNavi_Flag)
        ReadInto(value.PseudoSolarbattery_Azimuth)
        ReadInto(value.PseudoSolarbattery_Angle)
        ReadInto(value.VirtualRoof_Azimuth)
        ReadInto(value.VirtualRoof_Angle)
        ReadInto(value.SidesArrangement_Flag)
        ReadInto(value.CurrentValue)
        ReadInto(value.BasicOffset)
    End Sub

    Private Overloads Sub ReadInto(ByRef value As Veltalor2_LatestAdditionValue_tbl)
        value.Initialize()
        ReadInto(value.AdditionGenerate)
        ReadInto(value.AdditionSellEle)
        ReadInto(value.AdditionBuyEle)
        ReadInto(value.AdditionOutSide_Generate)
        ' AdditionWater and AdditionGas are each 3-byte arrays, followed by a 2-byte Reserve.
        ReadInto(value.AdditionWater, 3)
        ReadInto(value.AdditionGas, 3)
        ReadInto(value.Reserve, 2)
    End Sub
    Private Overloads Sub ReadInto(ByRef value As Veltalor2_LatestValueDay_tbl)
        ' The gen-1 consumption peak fields are replaced by temperature and humidity extremes.
        ' There is no Initialize call.
        ReadInto(value.PeakGenerate_Day)
        ReadInto(value.PeakTime_Day)
        ReadInto(value.MaxTemperature_Day)
        ReadInto(value.MinTemperature_Day)
        ReadInto(value.MaxHumidity_Day)
        ReadInto(value.MinHumidity_Day)
    End Sub
    Private Overloads Sub ReadInto(ByRef value As Veltalor2_LatestValueMonth_tbl)
        ReadInto(value.PeakGenerate_Month)
        ReadInto(value.PeakTime_Month)
        ReadInto(value.MaxTemperature_Month)
        ReadInto(value.MinTemperature_Month)
        ReadInto(value.AveHumidity)
        ReadInto(value.Reserve)
    End Sub
    Private Overloads Sub ReadInto(ByRef value As Veltalor2_LatestValueYear_tbl)
        ReadInto(value.PeakGenerate_Year)
        ReadInto(value.PeakTime_Year)
        ReadInto(value.MaxTemperature_Year)
        ReadInto(value.MinTemperature_Year)
        ReadInto(value.AveHumidity)
        ReadInto(value.Reserve)
    End Sub
    Private Overloads Sub ReadInto(ByRef value As Veltalor2_BeforeAddtionAmount_tbl)
        value.Initialize()
        ' This table is made of three fixed byte arrays (3, 3 and 2 bytes), read in that order.
        ReadInto(value.AdditionWaterAmount_HalrHour, 3)
        ReadInto(value.AdditionGasAmount_HalrHour, 3)
        ReadInto(value.Reserve, 2)
    End Sub
    Private Overloads Sub ReadInto(ByRef value As Veltalor2_Data30min_tbl)
        ' There is no Initialize call. The nine fields go through single-value overloads, so the
        ' entry size follows their declared types.
        ReadInto(value.GenerateEle_HalfHour)
        ReadInto(value.SellEle_HalfHour)
        ReadInto(value.BuyEle_HalfHour)
        ReadInto(value.OutSide_Generate_Day)
        ReadInto(value.Temperature_HalfHour)
        ReadInto(value.Humidity_HalfHour)
        ReadInto(value.UseWater_HalfHour)
        ReadInto(value.UseGas_HalfHour)
        ReadInto(value.Reserve)
    End Sub
    Private Overloads Sub ReadInto(ByRef value() As Veltalor2_Data30min_tbl, ByVal size As Integer)
        ReDim value(size - 1)
        Dim i As Integer
        For i = 0 To size - 1
            ReadInto(value(i))
        Next
    End Sub
    Private Overloads Sub ReadInto(ByRef value As Veltalor2_DayData30min_tbl)
        value.Initialize()
        ' This is the same 48-entry shape as the gen-1 day table, but the elements are read
        ' through the Veltalor2 per-entry overload.
        ReadInto(value.DayData30min, 48)
    End Sub
    Private Overloads Sub ReadInto(ByRef value() As Veltalor2_DayData30min_tbl, ByVal size As Integer)
        ReDim value(size - 1)
        Dim i As Integer
        For i = 0 To size - 1
            ReadInto(value(i))
        Next
    End Sub
    Private Overloads Sub ReadInto(ByRef value As Veltalor2_AddtionAmount_DayBefore_tbl)
        value.Initialize()
        ReadInto(value.AdditionGenerate_Day)
        ReadInto(value.AdditionSellEle_Day)
        ReadInto(value.AdditionBuyEle_Day)
        ReadInto(value.AdditionOutSide_Generate_Day)
        ' The water and gas day totals are 3-byte arrays, followed by a 2-byte Reserve, the same
        ' shape as the month-before table.
        ReadInto(value.AdditionWater_Day, 3)
        ReadInto(value.AdditionGas_Day, 3)
        ReadInto(value.Reserve, 2)
    End Sub
    Private Overloads Sub ReadInto(ByRef value As Veltalor2_AddtionAmountDay_tbl)
        ' Date goes through the overload that matches its declared type, unlike gen-1, which reads
        ' Days as a 2-byte array.
        ReadInto(value.Date)
        ReadInto(value.AdditionGenerate)
        ReadInto(value.AdditionSellEle)
        ReadInto(value.AdditionBuyEle)
        ReadInto(value.AdditionOutSide_Generate)
        ReadInto(value.PeakGenerate)
        ReadInto(value.PeakTime)
        ReadInto(value.MaxTemperature)
        ReadInto(value.MinTemperature)
        ReadInto(value.AveHumidity)
        ReadInto(value.EleAccumulationDiff)
        ReadInto(value.GasAccumulationDiff)
        ReadInto(value.WaterAccumulationDiff)
        ReadInto(value.AdditionWater)
        ReadInto(value.AdditionGas)
    End Sub
    Private Overloads Sub ReadInto(ByRef value() As Veltalor2_AddtionAmountDay_tbl, ByVal size As Integer)
        ReDim value(size - 1)
        Dim i As Integer
        For i = 0 To size - 1
            ReadInto(value(i))
        Next
    End Sub
    Private Overloads Sub ReadInto(ByRef value As Veltalor2_AddtionAmount_MonthBefore_tbl)
        value.Initialize()
        ReadInto(value.AdditionGenerate_Day)
        ReadInto(value.AdditionSellEle_Day)
        ReadInto(value.AdditionBuyEle_Day)
        ReadInto(value.AdditionOutSide_Generate_Day)
        ReadInto(value.AdditionWater_Day, 3)
        ReadInto(value.AdditionGas_Day, 3)
        ReadInto(value.Reserve, 2)
    End Sub
    Private Overloads Sub ReadInto(ByRef value As Veltalor2_AddtionAmountMonth_tbl)
        ' Years goes through a single-value overload here, where the gen-1 month table reads it as
        ' a 2-byte array.
        ReadInto(value.Years)
        ReadInto(value.AddtionGenerate)
        ReadInto(value.AddtionSellEle)
        ReadInto(value.AddtionBuyEle)
        ReadInto(value.AdditionOutSide_Generate)
        ReadInto(value.PeakGenerate)
        ReadInto(value.PeakDays)
        ReadInto(value.MaxTemperature)
        ReadInto(value.MinTemperature)
        ReadInto(value.AveHumidity)
        ReadInto(value.Reserve)
        ReadInto(value.AddtionWater)
        ReadInto(value.AddtionGas)
        ReadInto(value.EleAccumulation)
        ReadInto(value.GasAccumulation)
        ReadInto(value.WaterAccumulation)
    End Sub
    Private Overloads Sub ReadInto(ByRef value() As Veltalor2_AddtionAmountMonth_tbl, ByVal size As Integer)
        ReDim value(size - 1)
        Dim i As Integer
        For i = 0 To size - 1
            ReadInto(value(i))
        Next
    End Sub
    Private Overloads Sub ReadInto(ByRef value As Veltalor2_Total30Delta_tbl)
        ' Only the water and gas deltas are read, in that order.
        ReadInto(value.WaterDeff)
        ReadInto(value.GasDeff)
    End Sub
    Private Overloads Sub ReadInto(ByRef value As Veltalor2_TotalDelta_tbl)
        ReadInto(value.GenerateDeff)
        ReadInto(value.SellEleDeff)
        ReadInto(value.BuyEleDeff)
        ReadInto(value.OutSideEleDeff)
        ReadInto(value.WaterDeff)
        ReadInto(value.GasDeff)
    End Sub
    Private Overloads Sub ReadInto(ByRef value As Veltalor2_LatestSetting_tbl)
        ' Unlike gen-1, there is no 24-byte and no 8-byte reserve block. InternetSetting is read
        ' before EnergyConservationSetting, and VertualNaviSetting is read last.
        value.Initialize()
        ReadInto(value.LatestDay)
        ReadInto(value.ManagementData)
        ReadInto(value.OperateState)
        ReadInto(value.CalibrationValue)
        ReadInto(value.PastError)
        ReadInto(value.InitialSetting)
        ReadInto(value.TermVersion, 6)
        ReadInto(value.Trancemit, 2)
        ReadInto(value.InputAttributeSetting)
        ReadInto(value.SystemSetting)
        ReadInto(value.InternetSetting)
        ReadInto(value.EnergyConservationSetting)
        ReadInto(value.VertualNaviSetting)
    End Sub
    Private Overloads Sub ReadInto(ByRef value As Veltalor2_LatestValue_table)
        value.Initialize()
        ' These are the same four parts as gen-1, each read through its Veltalor2 overload.
        ReadInto(value.LatestAdditionValue)
        ReadInto(value.LatestValueDay)
        ReadInto(value.LatestValueMonth)
        ReadInto(value.LatestValueYear)

    End Sub

    Private Overloads Sub ReadInto(ByRef value As Veltalor2_YearData30min_tbl)
        value.Initialize()
        ' YearData30min gets 366 entries, each read through the Veltalor2 day-table overloads.
        ReadInto(value.YearData30min, 366)
    End Sub
    Private Overloads Sub ReadInto(ByRef value() As Veltalor2_YearData30min_tbl, ByVal size As Integer)
        ReDim value(size - 1)
        Dim i As Integer
        For i = 0 To size - 1
            ReadInto(value(i))
        Next
    End Sub
    Private Overloads Sub ReadInto(ByRef value As Veltalor2_YearData1day_tbl)
        value.Initialize()
        ReadInto(value.YearData1day, 366)
    End Sub
    Private Overloads Sub ReadInto(ByRef value() As Veltalor2_YearData1day_tbl, ByVal size As Integer)
        ReDim value(size - 1)
        Dim i As Integer
        For i = 0 To size - 1
            ReadInto(value(i))
        Next
    End Sub
    Private Overloads Sub ReadInto(ByRef value As Veltalor2_YearData1year_tbl)
        value.Initialize()
        ' YearData1year gets 12 entries, read in index order.
        ReadInto(value.YearData1year, 12)
    End Sub
    Private Overloads Sub ReadInto(ByRef value() As Veltalor2_YearData1year_tbl, ByVal size As Integer)
        ReDim value(size - 1)
        Dim i As Integer
        For i = 0 To size - 1
            ReadInto(value(i))
        Next
    End Sub


    Public Overloads Sub ReadInto(ByRef value As Veltalor2_NewMiddleFile1_tbl)
        ' This is the public entry point for a gen-2 file. The stream must be positioned at the
        ' first byte of the file, and after the call the position is just past ToataDeltaMonth.
        value.Initialize()
        ReadInto(value.LatestSetting)
        ReadInto(value.LatestValue)
        ' BeforeAddtionAmount sits between LatestValue and EEPROMAddress, so the gen-1 file
        ' overload cannot read this layout.
        ReadInto(value.BeforeAddtionAmount)
        ReadInto(value.EEPROMAddress)
        ReadInto(value.DayData_35Day, 1680)
        ReadInto(value.AddtionAmount_DayBefore)
        ReadInto(value.AddtionAmount_13Mon, 400)
        ReadInto(value.AddtionAmount_MonthBefore)
        ReadInto(value.AddtionAmount_5Year, 60)
        ReadInto(value.Latest30minDate)
        ' Total30Delta comes before the day and month delta tables.
        ReadInto(value.Total30Delta)
        ReadInto(value.TotalDeltaDay)
        ReadInto(value.ToataDeltaMonth)
    End Sub
    ''' <summary>
    ''' Same as Veltalor2_NewMiddleFile1_tbl except for the 51-entry Data30min, YearData1day
    ''' and YearData1year arrays in the middle.
    ''' </summary>
    Public Overloads Sub ReadInto(ByRef value As Veltalor2_NewMiddleFile2_tbl)
        value.Initialize()
        ReadInto(value.LatestSetting)
        ReadInto(value.LatestValue)
        ReadInto(value.BeforeAddtionAmount)
        ReadInto(value.EEPROMAddress)
        ' Each of the three middle arrays gets 51 entries, through the array overload that matches
        ' its declared element type.
        ReadInto(value.Data30min, 51)
        ReadInto(value.AddtionAmount_DayBefore)
        ReadInto(value.YearData1day, 51)
        ReadInto(value.AddtionAmount_MonthBefore)
        ReadInto(value.YearData1year, 51)
        ReadInto(value.Latest30minDate)
        ReadInto(value.Total30Delta)
        ReadInto(value.TotalDeltaDay)
        ReadInto(value.ToataDeltaMonth)
    End Sub

    Public Overloads Sub ReadEEPROMInto(ByRef value As NewMiddleFile1_tbl)
        ' The loop below indexes DayData_35Day without a ReDim, so the array must already hold
        ' 1680 elements once this call returns.
        value.Initialize()
        ' LatestSetting is read field by field rather than through its own overload, because
        ' LatestDay is not in the image. It is filled from the clock at the end of this method.
        ReadInto(value.LatestSetting.ManagementData)
        ReadInto(value.LatestSetting.OperateState)
        ReadInto(value.LatestSetting.CalibrationValue)
        ReadInto(value.LatestSetting.PastError)
        ReadInto(value.LatestSetting.InitialSetting)
        ReadInto(value.LatestSetting.TermVersion, 6)
        ReadInto(value.LatestSetting.Trancemit, 2)
        ReadInto(value.LatestSetting.InputAttributeSetting)
        ReadInto(value.LatestSetting.SystemSetting)
        ReadInto(value.LatestSetting.Reserve1, 24)
        ReadInto(value.LatestSetting.EnergyConservationSetting)
        ReadInto(value.LatestSetting.Reserve2, 8)
        ReadInto(value.LatestValue)
        ' Discards 8 bytes at a point where the middle-file layout goes straight from LatestValue
        ' to EEPROMAddress. ReadBytes advances the position even though its result is dropped.
        ReadBytes(8)
        ' EEPROMAddress must be read before the loop, because the loop uses it as the rotation
        ' origin.
        ReadInto(value.EEPROMAddress)
        Dim i As Integer
        ' The records are stored descending from just below EEPROMAddress. With EEPROMAddress = 5,
        ' the loop writes i = 1 to index 4, i = 5 to index 0, i = 6 to index 1679 and i = 1680 to
        ' index 5, so each index is written once.
        For i = 1 To 1680
            Dim o As Integer = value.EEPROMAddress - i
            ' Only negative offsets wrap. For every index to stay within 0 to 1679, EEPROMAddress
            ' must lie between 0 and 1680, and both ends give the full cycle (0 writes index 1679
            ' first, 1680 writes 1679 first as well).
            If o < 0 Then o += 1680
            ReadInto(value.DayData_35Day(o))
        Next
        ReadInto(value.AddtionAmount_DayBefore)
        ReadInto(value.AddtionAmount_13Mon, 400)
        ReadInto(value.AddtionAmount_MonthBefore)
        ReadInto(value.AddtionAmount_5Year, 60)
        ReadInto(value.Latest30minDate)
        ' The image has 8 extra bytes before the two delta tables. Each skip count must match the
        ' image exactly, or every later field is read from the wrong offset.
        ReadBytes(8)
        ReadInto(value.TotalDeltaDay)
        ReadInto(value.ToataDeltaMonth)
        ' Skips 320 bytes between ToataDeltaMonth and PanId.
        ReadBytes(320)
        ReadInto(value.PanId, 16)
        ' Skips 49 bytes in total (48, then 1) before Fw and Ch.
        ReadBytes(48)
        ReadBytes(1)
        ReadInto(value.Fw)
        ReadInto(value.Ch)
        ' Skips 181 bytes in total (61, then 120) before LcdCalibVal. Single bytes are then
        ' skipped around LcdContrast before the 4-byte LanMacAddr.
        ReadBytes(61)
        ReadBytes(120)
        ReadInto(value.LcdCalibVal)
        ReadBytes(1)
        ReadInto(value.LcdContrast)
        ReadBytes(1)
        ReadInto(value.LanMacAddr, 4)
        ' The image carries no LatestDay, so it is stamped with the local time at the moment of
        ' the read.
        Dim d As DateTime = DateTime.Now()
        ' The year is stored as its offset from 1995 in one byte. CByte throws OverflowException
        ' if the clock year gives a value outside 0 to 255.
        value.LatestSetting.LatestDay.Year = CByte(d.Year - 1995)
        value.LatestSetting.LatestDay.Month = CByte(d.Month)
        value.LatestSetting.LatestDay.Day = CByte(d.Day)
        value.LatestSetting.LatestDay.Hour = CByte(d.Hour)
        value.LatestSetting.LatestDay.Minutes = CByte(d.Minute)
        ' Reserve is set to 0 explicitly, so LatestDay does not depend on what Initialize left
        ' there.
        value.LatestSetting.LatestDay.Reserve = 0
    End Sub
End Class
