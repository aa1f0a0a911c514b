' Serializes a family of fixed-layout record structures by adding one Write overload per record
' type to BinaryWriter. Composite records call the overloads for their nested records, which in
' turn reach the base BinaryWriter primitives, so a whole image is written in one depth-first
' pass. No tags, lengths or separators are written, so the byte layout depends only on the order
' of the calls and on each field's declared type. Array overloads demand an exact element count.
' NewMiddleFile1_tbl has two output forms: Write follows the structure as declared, while
' WriteEEPROM rotates the 1680-entry day buffer and inserts runs of zero bytes.
Imports System.IO

Public Class VeltalorBinaryWriter
    Inherits BinaryWriter

#Region "定数"
    ''' <summary>
    ''' Every padding byte produced by WriteReservedBytes has this value, so changing it changes
    ''' every gap in the WriteEEPROM image.
    ''' </summary>
    Private Const RESERVED_BYTE As Byte = 0
#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' The stream is handed to BinaryWriter, which by default closes it when this writer is closed
    ''' or disposed.
    ''' </summary>
    Sub New(ByVal output As Stream)
        MyBase.New(output)
    End Sub
    Sub New(ByVal filePath As String)
        ' FileMode.Create truncates an existing file or creates a new one, so anything already at
        ' filePath is lost as soon as the writer is constructed. The writer owns this FileStream
        ' and closes it with itself.
        MyBase.New(New FileStream(filePath, FileMode.Create, FileAccess.Write))
    End Sub
    ''' <summary>
    ''' VB picks this overload over the Stream one when the argument is statically a MemoryStream.
    ''' It behaves the same.
    ''' </summary>
    Public Sub New(ByVal memStream As MemoryStream)
        MyBase.New(memStream)
    End Sub
#End Region

#Region "オーバーロード書込メソッド (構造体)"
#Region "構造体 (１次元配列)"
    ''' <summary>
    ''' Null throws ArgumentNullException and a negative size throws ArgumentOutOfRangeException,
    ''' both before anything is written.
    ''' </summary>
    Overloads Sub Write(ByVal value() As Byte, ByVal size As Integer)
        ' エラーチェック
        If value Is Nothing Then
            Throw New ArgumentNullException()
        End If
        If size < 0 Then
            Throw New ArgumentOutOfRangeException()
        End If
        ' LBound of an ordinary VB array is 0, so in practice this requires the array to hold
        ' exactly size elements. For size 3 the array must be declared as (2). An empty array with
        ' size 0 passes and writes nothing.
        If LBound(value) <> 0 OrElse UBound(value) <> size - 1 Then
            Throw New ArgumentException()
        End If

        ' 書込
        Write(value, 0, size)
    End Sub
#End Region

#Region "その他の構造体"
    ''' <summary>
    ''' Each field is written through the base overload that matches its declared type, so its width
    ''' comes from that type. The layout matches DateTimeSeco_tbl except that the sixth field is
    ''' Reserve instead of Second.
    ''' </summary>
    Overloads Sub Write(ByVal value As DateTime_tbl) '日時date_tblの順に定義
        With value
            Write(.Year)
            Write(.Month)
            Write(.Day)
            Write(.Hour)
            Write(.Minutes)
            Write(.Reserve)
        End With
    End Sub

    Overloads Sub Write(ByVal value As DateTimeSeco_tbl) '日時秒データ
        With value
            Write(.Year)
            Write(.Month)
            Write(.Day)
            Write(.Hour)
            Write(.Minutes)
            Write(.Second)
        End With
    End Sub

    ''' <summary>
    ''' ErrorDate is written through whichever overload matches its type, so a nested record expands
    ''' inline right after the two code fields, with no delimiter.
    ''' </summary>
    Overloads Sub Write(ByVal value As Error_tbl) 'エラー発生時刻
        With value
            Write(.ErrorCoadDivide)
            Write(.ErrorCoadDetail)
            Write(.ErrorDate)
        End With
    End Sub

    ''' <summary>
    ''' Records are concatenated one after another with no count or separator, so a reader must
    ''' already know size. The same checks as the Byte overload apply, so value must hold exactly
    ''' size elements.
    ''' </summary>
    Overloads Sub Write(ByVal value() As Error_tbl, ByVal size As Integer) 'エラー発生時刻(１次元配列)
        ' エラーチェック
        If value Is Nothing Then
            Throw New ArgumentNullException()
        End If
        If size < 0 Then
            Throw New ArgumentOutOfRangeException()
        End If
        If LBound(value) <> 0 OrElse UBound(value) <> size - 1 Then
            Throw New ArgumentException()
        End If

        ' 書込
        For i As Integer = 0 To size - 1
            Write(value(i))
        Next
    End Sub

    ''' <summary>
    ''' Same as Date_tbl with one more Reserve field at the end.
    ''' </summary>
    Overloads Sub Write(ByVal value As DateReserve_tbl)
        With value
            Write(.Year)
            Write(.Month)
            Write(.Day)
            Write(.Reserve)
        End With
    End Sub

    Overloads Sub Write(ByVal value As Date_tbl)
        With value
            Write(.Year)
            Write(.Month)
            Write(.Day)
        End With

    End Sub

    Overloads Sub Write(ByVal value As MonthDay_tbl)
        With value
            Write(.Month)
            Write(.Day)
        End With
    End Sub

    Overloads Sub Write(ByVal value As Time_tbl)
        With value
            Write(.Hour)
            Write(.Minutes)
        End With
    End Sub

    Overloads Sub Write(ByVal value As YearMonth_tbl)
        With value
            Write(.Year)
            Write(.Month)
        End With
    End Sub

    ''' <summary>
    ''' Same as DateTimeSeco_tbl followed by Reserve. Reserve goes through the two-argument array
    ''' overload, which throws unless it has exactly two elements.
    ''' </summary>
    Overloads Sub Write(ByVal value As DateTimeRese_tbl)
        With value
            Write(.Year)
            Write(.Month)
            Write(.Day)
            Write(.Hour)
            Write(.Minutes)
            Write(.Second)
            Write(.Reserve, 2)
        End With
    End Sub
#End Region
#End Region

#Region "オーバーロード書込メソッド (法令設定関連情報)"
    ''' <summary>
    ''' A field written with an explicit size goes through an array overload, so EEPROMVersion and
    ''' Reserve must each hold exactly two elements. Otherwise ArgumentException is raised, and
    ''' whatever was written before that point stays in the stream.
    ''' </summary>
    Overloads Sub Write(ByVal value As ManagementData_tbl)
        With value
            Write(.EEPROMVersion, 2)
            Write(.Reserve, 2)
        End With
    End Sub
    ''' <summary>
    ''' The call order fixes the byte offsets. ChildInitEndFlag sits just before Reserve, so a field
    ''' inserted anywhere else shifts every later field of this record and of every record written
    ''' after it.
    ''' </summary>
    Overloads Sub Write(ByVal value As OperateState_tbl)
        With value
            Write(.CheckCoad, 2)
            Write(.OparateStartDate)
            Write(.LastOperateDate)
            Write(.ReceptionProbability)
            Write(.Demo)
            Write(.Parents)
            Write(.IndicateRelay)
            Write(.GenerateStart_Record)
            Write(.GenerateEnd_Record)
            Write(.GenerateAnniversary_Record)
            Write(.AdditionGenerateArrive_Record)
            Write(.ChildInitEndFlag) 'ver1.16.0.0
            Write(.Reserve)
        End With
    End Sub
    Overloads Sub Write(ByVal value As CalibrationValue_tbl)
        With value
            Write(.TPanelAdjustment_1)
            Write(.TPanelAdjustment_2)
            Write(.TPanelAdjustment_3)
            Write(.TPanelAdjustment_4)
        End With
    End Sub
    ''' <summary>
    ''' Writes LatestErrorNo, then a Reserve of exactly 3 elements, then an ErrorDate of exactly 50
    ''' elements, each element encoded by its own overload.
    ''' </summary>
    Overloads Sub Write(ByVal value As PastError_tbl)
        With value
            Write(.LatestErrorNo)
            Write(.Reserve, 3)
            Write(.ErrorDate, 50)
        End With
    End Sub
    ''' <summary>
    ''' Reserve2 and Reserve4 must hold exactly 4 and 2 elements. Reserve1, Reserve3 and Reserve5
    ''' are written through their scalar overloads.
    ''' </summary>
    Overloads Sub Write(ByVal value As InitialSetting_tbl)
        With value
            Write(.Reserve1)
            Write(.SensorCapacity)
            Write(.SolarBattelyCapa)
            Write(.SettingDay)
            Write(.Reserve2, 4)
            Write(.OutsideGenerate_Flag)
            Write(.Reserve3)
            Write(.OutSideGenerate_Capa)
            Write(.Reserve4, 2)
            Write(.RegularCheckDisp_Flag)
            Write(.Reserve5)
        End With
    End Sub
    Overloads Sub Write(ByVal value As TermVersion_tbl)
        With value
            Write(.TermEnd)
            Write(.TermKind)
            Write(.FrmVersion, 2)
        End With
    End Sub
    ''' <summary>
    ''' Same validation and concatenation as the other array overloads. LatestSetting_tbl calls it
    ''' with 6.
    ''' </summary>
    Overloads Sub Write(ByVal value() As TermVersion_tbl, ByVal size As Integer)
        ' エラーチェック
        If value Is Nothing Then
            Throw New ArgumentNullException()
        End If
        If size < 0 Then
            Throw New ArgumentOutOfRangeException()
        End If
        If LBound(value) <> 0 OrElse UBound(value) <> size - 1 Then
            Throw New ArgumentException()
        End If

        ' 書込
        For i As Integer = 0 To size - 1
            Write(value(i))
        Next
    End Sub
    Overloads Sub Write(ByVal value As Trancemit_tbl)
        With value
            Write(.Model)
            Write(.SetiingState)
            Write(.ShortAddress)
            Write(.AttachDevice)
            Write(.Reserve, 3)
        End With
    End Sub
    ''' <summary>
    ''' LatestSetting_tbl calls this with 2, so Trancemit must hold exactly two records.
    ''' </summary>
    Overloads Sub Write(ByVal value() As Trancemit_tbl, ByVal size As Integer)
        ' エラーチェック
        If value Is Nothing Then
            Throw New ArgumentNullException()
        End If
        If size < 0 Then
            Throw New ArgumentOutOfRangeException()
        End If
        If LBound(value) <> 0 OrElse UBound(value) <> size - 1 Then
            Throw New ArgumentException()
        End If

        ' 書込
        For i As Integer = 0 To size - 1
            Write(value(i))
        Next
    End Sub
    Overloads Sub Write(ByVal value As InputAttributeSetting_tbl)
        With value
            Write(.Pawacon1)
            Write(.Pawacon2)
            Write(.EnhancingCT)
            Write(.Reserve, 5)
        End With
    End Sub
    ''' <summary>
    ''' ElectricPowerOffset sits between Reserve1 (exactly 2 elements) and Reserve2 (exactly 4
    ''' elements), so neither reserve can be resized without moving it.
    ''' </summary>
    Overloads Sub Write(ByVal value As SystemSetting_tbl)
        With value
            Write(.DispStyle)
            Write(.WallPaper)
            Write(.GenarateScall)
            Write(.ConsumptionScall)
            Write(.GraphDisplay)
            Write(.BrightRegulation)
            Write(.BackRight_Action)
            Write(.BackRight_Time)
            Write(.Illumination)
            Write(.SellElectric_Scall)
            Write(.BuyElectric_Scall)
            Write(.Volume)
            Write(.Contrast)
            Write(.showMode)
            Write(.Reserve1, 2)
            Write(.ElectricPowerOffset)  'ver 1.15
            Write(.Reserve2, 4)
        End With
        End Sub
    ''' <summary>
    ''' Reserve1 and Reserve2 must hold exactly 4 and 7 elements.
    ''' </summary>
    Overloads Sub Write(ByVal value As EnergyConservationSetting_tbl)
        With value
            Write(.EleTargetValue)
            Write(.Reserve1, 4)
            Write(.EleEventRecord)
            Write(.EleIdeaCount)
            Write(.EleInfoDisp_Flag)
            Write(.Reserve2, 7)
        End With
    End Sub
#End Region

    ''' <summary>
    ''' Four accumulated values followed by a Reserve of exactly 8 elements. The same layout pattern
    ''' appears in AddtionAmount_DayBefore_tbl, AddtionAmount_MonthBefore_tbl and TotalDelta_tbl.
    ''' </summary>
    Overloads Sub Write(ByVal value As LatestAdditionValue_tbl)  '最新加算積算値テーブル
        With value
            Write(.AdditionGenerate)                               '加算発電量
            Write(.AdditionSellEle)
            Write(.AdditionBuyEle)
            Write(.AdditionOutSide_Generate)
            Write(.Reserve, 8)
        End With
    End Sub
    Overloads Sub Write(ByVal value As LatestValueDay_tbl)
        With value
            Write(.PeakGenerate_Day)
            Write(.PeakTime_Day)
            Write(.PeakConsumption_Day)
            Write(.PeakConsumptionTime)
        End With

    End Sub
    Overloads Sub Write(ByVal value As LatestValueMonth_tbl)
        With value
            Write(.PeakGenerate_Month)
            Write(.PeakTime_Month)
            Write(.PeakConsumption_Month)
            Write(.PeakConsumptionDate)
        End With
    End Sub
    Overloads Sub Write(ByVal value As LatestValueYear_tbl)
        With value
            Write(.PeakGenerate_Year)
            Write(.PeakTime_Year)
            Write(.PeakConsumption_Month)
            Write(.PeakConsumptionDate)
        End With
    End Sub

    ''' <summary>
    ''' Reserve (exactly 2 elements) comes between the day value and Operetion, and ReceiveCount is
    ''' always written last.
    ''' </summary>
    Overloads Sub Write(ByVal value As Data30min_tbl)
        With value
            Write(.GenerateEle_HalfHour)
            Write(.SellEle_HalfHour)
            Write(.BuyEle_HalfHour)
            Write(.OutSide_Generate_Day)
            Write(.Reserve, 2)
            Write(.Operetion)
            Write(.ReceiveCount)
        End With
    End Sub
    Overloads Sub Write(ByVal value() As Data30min_tbl, ByVal size As Integer)
        ' エラーチェック
        If value Is Nothing Then
            Throw New ArgumentNullException()
        End If
        If size < 0 Then
            Throw New ArgumentOutOfRangeException()
        End If
        If LBound(value) <> 0 OrElse UBound(value) <> size - 1 Then
            Throw New ArgumentException()
        End If

        ' 書込
        For i As Integer = 0 To size - 1
            Write(value(i))
        Next
    End Sub
    ''' <summary>
    ''' Always writes exactly 48 Data30min_tbl records through the array overload, so DayData30min
    ''' must have 48 elements. One DayData30min_tbl therefore takes 48 times the size of a
    ''' Data30min_tbl.
    ''' </summary>
    Overloads Sub Write(ByVal value As DayData30min_tbl)
        Write(value.DayData30min, 48)
    End Sub
    Overloads Sub Write(ByVal value() As DayData30min_tbl, ByVal size As Integer)
        ' エラーチェック
        If value Is Nothing Then
            Throw New ArgumentNullException()
        End If
        If size < 0 Then
            Throw New ArgumentOutOfRangeException()
        End If
        If LBound(value) <> 0 OrElse UBound(value) <> size - 1 Then
            Throw New ArgumentException()
        End If

        ' 書込
        For i As Integer = 0 To size - 1
            Write(value(i))
        Next
    End Sub

    Overloads Sub Write(ByVal value As AddtionAmount_DayBefore_tbl)
        With value
            Write(.AdditionGenerate_Day)
            Write(.AdditionSellEle_Day)
            Write(.AdditionBuyEle_Day)
            Write(.AdditionOutSide_Generate_Day)

            Write(.Reserve, 8)
        End With
    End Sub
    ''' <summary>
    ''' Days is written through the array overload and must hold exactly 2 elements. Reserve1 and
    ''' Reserve2 need exactly 3 and 2.
    ''' </summary>
    Overloads Sub Write(ByVal value As AddtionAmountDay_tbl)
        With value
            Write(.Days, 2)
            Write(.AdditionGenerate)
            Write(.AdditionSellEle)
            Write(.AdditionBuyEle)
            Write(.AdditionOutSide_Generate)
            Write(.PeakGenerate)
            Write(.PeakTime)
            Write(.Reserve1, 3)
            Write(.EleAccumulationDiff)
            Write(.PeakConsumption_Day)
            Write(.PeakConsumptionTime)
            Write(.Reserve2, 2)
        End With
    End Sub
    Overloads Sub Write(ByVal value() As AddtionAmountDay_tbl, ByVal size As Integer)
        ' エラーチェック
        If value Is Nothing Then
            Throw New ArgumentNullException()
        End If
        If size < 0 Then
            Throw New ArgumentOutOfRangeException()
        End If
        If LBound(value) <> 0 OrElse UBound(value) <> size - 1 Then
            Throw New ArgumentException()
        End If

        ' 書込
        For i As Integer = 0 To size - 1
            Write(value(i))
        Next
    End Sub

    Overloads Sub Write(ByVal value As AddtionAmount_MonthBefore_tbl) 'ver1.08
        With value
            Write(.AdditionGenerate_Day)
            Write(.AdditionSellEle_Day)
            Write(.AdditionBuyEle_Day)
            Write(.AdditionOutSide_Generate_Day)
            Write(.Reserve, 8)
        End With
    End Sub
    ''' <summary>
    ''' Years must hold exactly 2 elements, and Reserve exactly 8. Here Reserve comes before
    ''' EleAccumulation instead of at the end.
    ''' </summary>
    Overloads Sub Write(ByVal value As AddtionAmountMonth_tbl) 'ver1.08
        With value
            Write(.Years, 2)
            Write(.AddtionGenerate)
            Write(.AddtionSellEle)
            Write(.AddtionBuyEle)
            Write(.AdditionOutSide_Generate)
            Write(.PeakGenerate)
            Write(.PeakDays)
            Write(.Reserve, 8)
            Write(.EleAccumulation)
            Write(.PeakConsumption)
            Write(.PeakConsumptionDays)
        End With
    End Sub
    Overloads Sub Write(ByVal value() As AddtionAmountMonth_tbl, ByVal size As Integer)
        ' エラーチェック
        If value Is Nothing Then
            Throw New ArgumentNullException()
        End If
        If size < 0 Then
            Throw New ArgumentOutOfRangeException()
        End If
        If LBound(value) <> 0 OrElse UBound(value) <> size - 1 Then
            Throw New ArgumentException()
        End If

        ' 書込
        For i As Integer = 0 To size - 1
            Write(value(i))
        Next
    End Sub

    Overloads Sub Write(ByVal value As TotalDelta_tbl)
        With value
            Write(.GenerateDeff)
            Write(.SellEleDeff)
            Write(.BuyEleDeff)
            Write(.OutSideEleDeff)
            Write(.Reserve, 8)
        End With
    End Sub
    ''' <summary>
    ''' Writes the settings block in a fixed order. TermVersion needs exactly 6 elements, Trancemit
    ''' 2, Reserve1 24 and Reserve2 8. WriteEEPROM repeats this order but leaves out LatestDay.
    ''' </summary>
    Overloads Sub Write(ByVal value As LatestSetting_tbl)
        Write(value.LatestDay)
        Write(value.ManagementData)
        Write(value.OperateState)
        Write(value.CalibrationValue)
        Write(value.PastError)
        Write(value.InitialSetting)
        Write(value.TermVersion, 6)
        Write(value.Trancemit, 2)
        Write(value.InputAttributeSetting)
        Write(value.SystemSetting)
        Write(value.Reserve1, 24)
        Write(value.EnergyConservationSetting)
        Write(value.Reserve2, 8)
    End Sub
    Overloads Sub Write(ByVal value As LatestValue_table)
        Write(value.LatestAdditionValue)
        Write(value.LatestValueDay)
        Write(value.LatestValueMonth)
        Write(value.LatestValueYear)
    End Sub
    ''' <summary>
    ''' Requires exactly 366 entries, and each entry expands to its full nested layout.
    ''' </summary>
    Overloads Sub Write(ByVal value As YearData30min_tbl)
        Write(value.YearData30min, 366)
    End Sub
    Overloads Sub Write(ByVal value() As YearData30min_tbl, ByVal size As Integer)
        ' エラーチェック
        If value Is Nothing Then
            Throw New ArgumentNullException()
        End If
        If size < 0 Then
            Throw New ArgumentOutOfRangeException()
        End If
        If LBound(value) <> 0 OrElse UBound(value) <> size - 1 Then
            Throw New ArgumentException()
        End If

        ' 書込
        For i As Integer = 0 To size - 1
            Write(value(i))
        Next
    End Sub
    Overloads Sub Write(ByVal value As YearData1Day_tbl)
        Write(value.YearData1Day, 366)
    End Sub
    Overloads Sub Write(ByVal value() As YearData1Day_tbl, ByVal size As Integer)
        ' エラーチェック
        If value Is Nothing Then
            Throw New ArgumentNullException()
        End If
        If size < 0 Then
            Throw New ArgumentOutOfRangeException()
        End If
        If LBound(value) <> 0 OrElse UBound(value) <> size - 1 Then
            Throw New ArgumentException()
        End If

        ' 書込
        For i As Integer = 0 To size - 1
            Write(value(i))
        Next
    End Sub
    ''' <summary>
    ''' Requires exactly 12 entries.
    ''' </summary>
    Overloads Sub Write(ByVal value As YearData1year_tbl)
        Write(value.YearData1year, 12)
    End Sub
    Overloads Sub Write(ByVal value() As YearData1year_tbl, ByVal size As Integer)
        ' エラーチェック
        If value Is Nothing Then
            Throw New ArgumentNullException()
        End If
        If size < 0 Then
            Throw New ArgumentOutOfRangeException()
        End If
        If LBound(value) <> 0 OrElse UBound(value) <> size - 1 Then
            Throw New ArgumentException()
        End If

        ' 書込
        For i As Integer = 0 To size - 1
            Write(value(i))
        Next
    End Sub

    ''' <summary>
    ''' Writes the whole image in declared order. DayData_35Day is written from index 0 upward, 1680
    ''' entries, which is 35 × 48. No padding bytes are added, unlike WriteEEPROM.
    ''' </summary>
    Overloads Sub Write(ByVal value As NewMiddleFile1_tbl)
        Write(value.LatestSetting)
        Write(value.LatestValue)
        Write(value.EEPROMAddress)
        Write(value.DayData_35Day, 1680)
        Write(value.AddtionAmount_DayBefore)
        Write(value.AddtionAmount_13Mon, 400)
        Write(value.AddtionAmount_MonthBefore)
        Write(value.AddtionAmount_5Year, 60)
        Write(value.Latest30minDate)
        Write(value.TotalDeltaDay)
        Write(value.ToataDeltaMonth)
        Write(value.PanId, 16)

        Write(value.Fw)
        Write(value.Ch)

        Write(value.LcdCalibVal)
        Write(value.LcdContrast)
        Write(value.LanMacAddr, 4)

    End Sub

    ''' <summary>
    ''' Same outline as NewMiddleFile1_tbl, but three 51-entry arrays (Data30min, YearData1day,
    ''' YearData1year) replace the 1680-, 400- and 60-entry blocks.
    ''' </summary>
    Overloads Sub Write(ByVal value As NewMiddleFile2_tbl)
        Write(value.LatestSetting)
        Write(value.LatestValue)
        Write(value.EEPROMAddress)
        Write(value.Data30min, 51)
        Write(value.AddtionAmount_DayBefore)
        Write(value.YearData1day, 51)
        Write(value.AddtionAmount_MonthBefore)
        Write(value.YearData1year, 51)
        Write(value.Latest30minDate)
        Write(value.TotalDeltaDay)
        Write(value.ToataDeltaMonth)
        Write(value.PanId, 16)
        Write(value.Fw)
        Write(value.Ch)
        Write(value.LcdCalibVal)
        Write(value.LcdContrast)
        Write(value.LanMacAddr, 4)
    End Sub
    Overloads Sub WriteEEPROM(ByRef value As NewMiddleFile1_tbl)
        ' LatestDay, which Write(LatestSetting_tbl) emits first, is left out here. The block
        ' therefore begins with ManagementData, and its other fields follow in the same order and
        ' with the same sizes.
        With value
            'LatestSetting
            ' For Err
            Write(.LatestSetting.ManagementData)        '法令設定関連情報・運開設定関連情報
            Write(.LatestSetting.OperateState)          '運開設定関連情報　'ver1.16.0.0
            Write(.LatestSetting.CalibrationValue)
            Write(.LatestSetting.PastError)
            Write(.LatestSetting.InitialSetting)

            'For Endtime Changes
            Write(.LatestSetting.TermVersion, 6)
            Write(.LatestSetting.Trancemit, 2)

            'For Attribute
            Write(.LatestSetting.InputAttributeSetting)
            Write(.LatestSetting.SystemSetting)
            Write(.LatestSetting.Reserve1, 24)

            'For EnergyConservation
            Write(.LatestSetting.EnergyConservationSetting)
            Write(.LatestSetting.Reserve2, 8)
            'LatestValue
            Write(.LatestValue)
            ' These eight zero bytes after LatestValue exist only in this image. The Write form
            ' goes straight on to EEPROMAddress.
            WriteReservedBytes(8)

            Write(.EEPROMAddress)   'ver1.06
            ' Writes the ring buffer newest-first by walking backward from EEPROMAddress. With
            ' EEPROMAddress = 3, the indices are 2, 1, 0, then 1679 down to 3, so the entry at
            ' EEPROMAddress itself comes out last.
            For i As Integer = 1 To 1680
                Dim cntr35Day As Integer = .EEPROMAddress - i
                ' A single wrap by 1680 keeps every index within 0 to 1679 only when EEPROMAddress
                ' lies between 0 and 1680. At exactly 0, the first index is 1679 and the last is
                ' 0.
                If cntr35Day < 0 Then cntr35Day += 1680
                Write(.DayData_35Day(cntr35Day))
            Next

            Write(.AddtionAmount_DayBefore)
            ' Apart from the day buffer, the blocks after it keep the same sizes as in Write: 400
            ' and 60 entries.
            Write(.AddtionAmount_13Mon, 400)
            Write(.AddtionAmount_MonthBefore)
            Write(.AddtionAmount_5Year, 60)
            Write(.Latest30minDate)
            ' Eight zero bytes separate Latest30minDate from the delta totals.
            WriteReservedBytes(8)
            Write(.TotalDeltaDay)
            Write(.ToataDeltaMonth)

            ' 320 zero bytes come before PanId, which must hold exactly 16 elements.
            WriteReservedBytes(320)
            Write(.PanId, 16)
            ' These two calls write 48 and then 1 zero byte, 49 in total, between PanId and Fw.
            ' Splitting them only affects readability.
            WriteReservedBytes(48)
            WriteReservedBytes(1)
            Write(.Fw)
            Write(.Ch)

            ' 61 + 120 = 181 zero bytes separate Ch from LcdCalibVal.
            WriteReservedBytes(61)
            WriteReservedBytes(120)

            Write(.LcdCalibVal)
            ' Single zero bytes follow LcdCalibVal and LcdContrast. LanMacAddr must hold exactly 4
            ' elements and ends the image.
            WriteReservedBytes(1)
            Write(.LcdContrast)
            WriteReservedBytes(1)
            Write(.LanMacAddr, 4)
        End With

    End Sub


    ''' <summary>
    ''' Writes size copies of RESERVED_BYTE one at a time through Write(Byte). A size of zero or
    ''' less writes nothing.
    ''' </summary>
    Private Sub WriteReservedBytes(ByVal size As Integer)
        For cntr As Integer = 1 To size
            Write(RESERVED_BYTE)
        Next
    End Sub

End Class
