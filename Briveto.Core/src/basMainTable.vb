' Defines the fixed-layout record structures for power readings, settings and error history, plus
' converters that rebuild one set of layouts from another. Each structure with arrays declares
' them with VBFixedArray, and its Initialize must run first to allocate them, because the
' attribute only records a length. Copy methods build a fresh target, call its Initialize, then
' copy field by field, calling each child's Copy, so the result shares no array with the source.
' Each Veltalor2_ structure instead has an Update that returns the matching unprefixed structure.
' Update carries over the shared fields, fills reserve bytes with &HFF, and writes 0 or &HFF into
' fields the source lacks. NewMiddleFile1_tbl and NewMiddleFile2_tbl (and their Veltalor2_
' counterparts) sit at the top and nest all the others.
Option Strict On
Option Explicit On

''' <summary>
''' Holds only type definitions. Being a Public Module, its structures are reachable from the rest
''' of the project without qualifying them by the module name.
''' </summary>
Public Module basMainTable
#Region "共通で使用する型定義"
#Region "日時関連型"
    '日時関連型
    '「年月日時分秒」「年月日時分」「時分」「年月」の型を定義

    '年月日時分( 秒0固定 )
    Public Structure DateTime_tbl
        ''' <summary>
        ''' All six fields are single bytes. Reserve takes the slot that Second occupies in
        ''' DateTimeSeco_tbl, so the two layouts have the same size but differ in meaning.
        ''' </summary>
        Dim Year As Byte
        Dim Month As Byte
        Dim Day As Byte
        Dim Hour As Byte
        Dim Minutes As Byte
        Dim Reserve As Byte
        ''' <summary>
        ''' Copies field by field. With only value fields this equals plain assignment, but it lets
        ''' the Copy methods of the structures that contain it call every member the same way.
        ''' </summary>
        Function Copy() As DateTime_tbl
            Dim ret As New DateTime_tbl
            With ret
                .Year = Year
                .Month = Month
                .Day = Day
                .Hour = Hour
                .Minutes = Minutes
                .Reserve = Reserve
            End With

            Return ret
        End Function
    End Structure
    '年月日時分秒
    Public Structure DateTimeSeco_tbl
        Dim Year As Byte
        Dim Month As Byte
        Dim Day As Byte
        Dim Hour As Byte
        Dim Minutes As Byte
        Dim Second As Byte
        ''' <summary>
        ''' Plain value copy of six bytes; DateTimeSeco_tbl has no arrays and so no Initialize.
        ''' </summary>
        Function Copy() As DateTimeSeco_tbl
            Dim ret As New DateTimeSeco_tbl
            With ret
                .Year = Year
                .Month = Month
                .Day = Day
                .Hour = Hour
                .Minutes = Minutes
                .Second = Second
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "エラー関連型"
    'エラー関連型
    Public Structure Error_tbl
        ''' <summary>
        ''' One error entry: two code bytes and the DateTime_tbl at which it was recorded.
        ''' PastError_tbl keeps fifty of these in a fixed array.
        ''' </summary>
        Dim ErrorCoadDivide As Byte
        Dim ErrorCoadDetail As Byte
        Dim ErrorDate As DateTime_tbl

        Function Copy() As Error_tbl
            Dim ret As New Error_tbl
            With ret
                .ErrorCoadDivide = ErrorCoadDivide
                .ErrorCoadDetail = ErrorCoadDetail
                ' ErrorDate is a value structure without arrays, so its Copy gives the same result
                ' as assigning it; it is called to keep the nesting pattern uniform.
                .ErrorDate = ErrorDate.Copy
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "日付関連型"
    '日付関連型
    Public Structure DateReserve_tbl
        ''' <summary>
        ''' A four-byte date. It backs InitialSetting_tbl.SettingDay and
        ''' Veltalor2_AddtionAmountDay_tbl.[Date], whose Year, Month and Day feed the packed date
        ''' setters of AddtionAmountDay_tbl.
        ''' </summary>
        Dim Year As Byte
        Dim Month As Byte
        Dim Day As Byte
        Dim Reserve As Byte
        Function Copy() As DateReserve_tbl
            Dim ret As New DateReserve_tbl
            With ret
                .Year = Year
                .Month = Month
                .Day = Day
                .Reserve = Reserve
            End With

            Return ret
        End Function
    End Structure
    Public Structure Date_tbl
        ''' <summary>
        ''' Three-byte date. No other structure in this module declares a field of this type.
        ''' </summary>
        Dim Year As Byte
        Dim Month As Byte
        Dim Day As Byte
        Function Copy() As Date_tbl
            Dim ret As New Date_tbl
            With ret
                .Year = Year
                .Month = Month
                .Day = Day
            End With

            Return ret
        End Function
    End Structure
    Public Structure MonthDay_tbl
        ''' <summary>
        ''' Month and day pair used for peak dates in the month and year tables. The converters
        ''' write &amp;HFF into both bytes when the source has no such date.
        ''' </summary>
        Dim Month As Byte
        Dim Day As Byte
        Function Copy() As MonthDay_tbl
            Dim ret As New MonthDay_tbl
            With ret
                .Month = Month
                .Day = Day
            End With

            Return ret
        End Function
    End Structure

#End Region
#Region "時刻関連型"
    Public Structure Time_tbl
        ''' <summary>
        ''' Hour and minute pair for peak times. Update methods set both bytes to &amp;HFF for
        ''' peak-consumption times that the source structure does not hold.
        ''' </summary>
        Dim Hour As Byte
        Dim Minutes As Byte
        Function Copy() As Time_tbl
            Dim ret As New Time_tbl
            With ret
                .Hour = Hour
                .Minutes = Minutes
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "  日時関連型初期化用メソッド   "
#End Region
#End Region
#Region "   共通使用以外の型定義   "
    Public Structure YearMonth_tbl
        ''' <summary>
        ''' Year and month pair. It serves as Veltalor2_AddtionAmountMonth_tbl.Years, from which the
        ''' packed year and month of AddtionAmountMonth_tbl are filled.
        ''' </summary>
        Dim Year As Byte
        Dim Month As Byte
        Function Copy() As YearMonth_tbl
            Dim ret As New YearMonth_tbl
            With ret
                .Year = Year
                .Month = Month
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   日時構造体    "
    ''' <summary>
    ''' Six date-time bytes followed by a two-byte Reserve array. Reserve stays Nothing until
    ''' Initialize runs, so Copy on an uninitialized value fails when it indexes Reserve.
    ''' </summary>
    Public Structure DateTimeRese_tbl
        Dim Year As Byte
        Dim Month As Byte
        Dim Day As Byte
        Dim Hour As Byte
        Dim Minutes As Byte
        Dim Second As Byte
        ''' <summary>
        ''' VBFixedArray(1) gives an upper bound of 1, so two elements. The attribute describes the
        ''' fixed length to the VB runtime file functions but does not allocate, which is why
        ''' Initialize does the ReDim.
        ''' </summary>
        <VBFixedArray(1)> Dim Reserve As Byte()
        Sub Initialize()
            ' Each call creates a new zero-filled array and drops the old one. Calling Initialize
            ' on a filled structure therefore clears Reserve.
            ReDim Reserve(1)
        End Sub
        ''' <summary>
        ''' Copy must not simply assign the structure. Assignment would copy the Reserve array
        ''' reference, so a write through one copy would appear in the other. Initializing ret first
        ''' gives it its own array, and the loop then copies the two bytes.
        ''' </summary>
        Function Copy() As DateTimeRese_tbl
            Dim ret As New DateTimeRese_tbl
            Call ret.Initialize()
            With ret
                .Year = Year
                .Month = Month
                .Day = Day
                .Hour = Hour
                .Minutes = Minutes
                .Second = Second
                Dim i As Integer
                For i = 0 To 1
                    .Reserve(i) = Reserve(i)
                Next
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   管理データ構造体   "
    ''' <summary>
    ''' Two two-byte arrays and no scalar fields. Both arrays must be allocated by Initialize before
    ''' Copy or any indexing.
    ''' </summary>
    Public Structure ManagementData_tbl
        <VBFixedArray(1)> Dim EEPROMVersion As Byte()
        <VBFixedArray(1)> Dim Reserve As Byte()
        Sub Initialize()
            ReDim EEPROMVersion(1)
            ReDim Reserve(1)
        End Sub
        ''' <summary>
        ''' Deep copy: ret gets fresh arrays from Initialize, then both loops copy indexes 0 and 1,
        ''' matching the VBFixedArray(1) bounds.
        ''' </summary>
        Function Copy() As ManagementData_tbl
            Dim ret As New ManagementData_tbl
            Call ret.Initialize()
            With ret
                Dim i As Integer
                For i = 0 To 1
                    .EEPROMVersion(i) = EEPROMVersion(i)
                Next i
                For i = 0 To 1
                    .Reserve(i) = Reserve(i)
                Next i
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   稼動中状態構造体   "
    Public Structure OperateState_tbl
        ''' <summary>
        ''' The only array in this structure, and the only member Initialize allocates. The two
        ''' DateTimeSeco_tbl fields and the byte flags are plain values.
        ''' </summary>
        <VBFixedArray(1)> Dim CheckCoad As Byte()

        Dim OparateStartDate As DateTimeSeco_tbl
        Dim LastOperateDate As DateTimeSeco_tbl
        Dim ReceptionProbability As Byte
        Dim Demo As Byte
        Dim Parents As Byte
        Dim IndicateRelay As Byte
        Dim GenerateStart_Record As Byte
        Dim GenerateEnd_Record As Byte
        Dim GenerateAnniversary_Record As Byte
        Dim AdditionGenerateArrive_Record As Byte
        Dim ChildInitEndFlag As Byte

        Dim Reserve As Byte

        Sub Initialize()
            ReDim CheckCoad(1)
        End Sub
        ''' <summary>
        ''' Copies CheckCoad element by element into ret's own array; every other field is a value
        ''' and is copied directly. Veltalor2_OperateState_tbl.Update repeats this field list but
        ''' writes &amp;HFF into Reserve.
        ''' </summary>
        Function Copy() As OperateState_tbl
            Dim ret As New OperateState_tbl
            Call ret.Initialize()
            With ret
                Dim i As Integer
                For i = 0 To 1
                    .CheckCoad(i) = CheckCoad(i)
                Next
                .OparateStartDate = OparateStartDate.Copy
                .LastOperateDate = LastOperateDate.Copy
                .ReceptionProbability = ReceptionProbability
                .Demo = Demo
                .Parents = Parents
                .IndicateRelay = IndicateRelay
                .GenerateStart_Record = GenerateStart_Record
                .GenerateEnd_Record = GenerateEnd_Record
                .GenerateAnniversary_Record = GenerateAnniversary_Record
                .AdditionGenerateArrive_Record = AdditionGenerateArrive_Record
                .ChildInitEndFlag = ChildInitEndFlag
                .Reserve = Reserve
            End With
            Return ret
        End Function
    End Structure
#End Region
#Region "   キャリブレーション値保持構造体     "
    ''' <summary>
    ''' Four Short values and no arrays, so it needs no Initialize. Copy and the Veltalor2_ Update
    ''' that builds it can use plain assignment or an object initializer.
    ''' </summary>
    Public Structure CalibrationValue_tbl
        Dim TPanelAdjustment_1 As Short
        Dim TPanelAdjustment_2 As Short
        Dim TPanelAdjustment_3 As Short
        Dim TPanelAdjustment_4 As Short
        Function Copy() As CalibrationValue_tbl
            Dim ret As New CalibrationValue_tbl
            With ret
                .TPanelAdjustment_1 = TPanelAdjustment_1
                .TPanelAdjustment_2 = TPanelAdjustment_2
                .TPanelAdjustment_3 = TPanelAdjustment_3
                .TPanelAdjustment_4 = TPanelAdjustment_4
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   過去エラーコード構造体       "
    ''' <summary>
    ''' Fixed history of fifty Error_tbl entries (indexes 0 to 49) plus a three-byte Reserve.
    ''' LatestErrorNo is a plain byte copied as is; nothing in this module indexes ErrorDate with
    ''' it.
    ''' </summary>
    Public Structure PastError_tbl
        Dim LatestErrorNo As Byte
        <VBFixedArray(2)> Dim Reserve As Byte()
        <VBFixedArray(49)> Dim ErrorDate As Error_tbl()
        Sub Initialize()
            ReDim Reserve(2)
            ' Error_tbl holds no arrays, so allocating ErrorDate is enough; its elements need no
            ' Initialize of their own.
            ReDim ErrorDate(49)
        End Sub
        ''' <summary>
        ''' Loop bounds 2 and 49 match the ReDim bounds in Initialize; changing one VBFixedArray
        ''' size means changing the ReDim and both Copy loops together.
        ''' </summary>
        Function Copy() As PastError_tbl
            Dim ret As New PastError_tbl
            Call ret.Initialize()
            With ret
                .LatestErrorNo = LatestErrorNo

                Dim i As Integer
                For i = 0 To 2
                    .Reserve(i) = Reserve(i)
                Next i
                For i = 0 To 49
                    .ErrorDate(i) = ErrorDate(i).Copy()
                Next i
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   初期設定データ構造体 "
    ''' <summary>
    ''' Reserve fields sit between real fields, so declaration order fixes where each value lands.
    ''' If these structures are moved through the VB file functions, fields are read and written in
    ''' declared order, and reordering them changes the layout.
    ''' </summary>
    Public Structure InitialSetting_tbl
        Dim Reserve1 As Byte
        Dim SensorCapacity As Byte
        Dim SolarBattelyCapa As Short
        Dim SettingDay As DateReserve_tbl
        <VBFixedArray(3)> Dim Reserve2 As Byte()
        Dim OutsideGenerate_Flag As Byte
        Dim Reserve3 As Byte
        Dim OutSideGenerate_Capa As Short
        <VBFixedArray(1)> Dim Reserve4 As Byte()
        Dim RegularCheckDisp_Flag As Byte
        Dim Reserve5 As Byte

        ''' <summary>
        ''' Allocates the two reserve arrays: Reserve2 with four bytes and Reserve4 with two.
        ''' SettingDay is a value structure without arrays and needs no call.
        ''' </summary>
        Sub Initialize()
            ReDim Reserve2(3)
            ReDim Reserve4(1)
        End Sub
        ''' <summary>
        ''' The loops copy four Reserve2 bytes and two Reserve4 bytes into ret's fresh arrays. The
        ''' Veltalor2_ Update fills these same slots with &amp;HFF instead.
        ''' </summary>
        Function Copy() As InitialSetting_tbl
            Dim ret As New InitialSetting_tbl
            Call ret.Initialize()
            With ret
                .Reserve1 = Reserve1
                .SensorCapacity = SensorCapacity
                .SolarBattelyCapa = SolarBattelyCapa
                .SettingDay = SettingDay.Copy
                Dim i As Integer
                For i = 0 To 3
                    .Reserve2(i) = Reserve2(i)
                Next
                .OutsideGenerate_Flag = OutsideGenerate_Flag
                .Reserve3 = Reserve3
                .OutSideGenerate_Capa = OutSideGenerate_Capa
                For i = 0 To 1
                    .Reserve4(i) = Reserve4(i)
                Next
                .RegularCheckDisp_Flag = RegularCheckDisp_Flag
                .Reserve5 = Reserve5
            End With
            Return ret
        End Function
    End Structure
#End Region
#Region "   終端バージョン情報構造体     "
    ''' <summary>
    ''' Header of a version entry: two bytes and a two-byte FrmVersion array. LatestSetting_tbl
    ''' holds six of these.
    ''' </summary>
    Public Structure TermVersion_tbl
        Dim TermEnd As Byte
        Dim TermKind As Byte
        <VBFixedArray(1)> Dim FrmVersion As Byte()
        Sub Initialize()
            ReDim FrmVersion(1)
        End Sub
        ''' <summary>
        ''' Copy: fresh FrmVersion from Initialize, then indexes 0 and 1 copied.
        ''' </summary>
        Function Copy() As TermVersion_tbl
            Dim ret As New TermVersion_tbl
            Call ret.Initialize()
            With ret
                .TermEnd = TermEnd
                .TermKind = TermKind
                Dim i As Integer
                For i = 0 To 1
                    .FrmVersion(i) = FrmVersion(i)
                Next
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   無線送信対象機器情報構造体 "
    ''' <summary>
    ''' One transmit-target entry with a Short ShortAddress and a three-byte Reserve.
    ''' LatestSetting_tbl holds two of these.
    ''' </summary>
    Public Structure Trancemit_tbl
        Dim Model As Byte
        Dim SetiingState As Byte
        Dim ShortAddress As Short
        Dim AttachDevice As Byte
        <VBFixedArray(2)> Dim Reserve As Byte()
        Sub Initialize()
            ReDim Reserve(2)
        End Sub
        ''' <summary>
        ''' Copies the scalars, then the three Reserve bytes (0 to 2) into ret's own array.
        ''' </summary>
        Function Copy() As Trancemit_tbl
            Dim ret As New Trancemit_tbl
            Call ret.Initialize()
            With ret
                .Model = Model
                .SetiingState = SetiingState
                .ShortAddress = ShortAddress
                .AttachDevice = AttachDevice
                Dim i As Integer
                For i = 0 To 2
                    .Reserve(i) = Reserve(i)
                Next
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   入力属性設定構造体   "
    ''' <summary>
    ''' Three setting bytes plus a five-byte Reserve (VBFixedArray(4)). The Veltalor2_ form has Gas
    ''' and WaterService where this one has two of those reserve bytes.
    ''' </summary>
    Public Structure InputAttributeSetting_tbl
        Dim Pawacon1 As Byte
        Dim Pawacon2 As Byte
        Dim EnhancingCT As Byte
        <VBFixedArray(4)> Dim Reserve As Byte()

        Sub Initialize()
            ReDim Reserve(4)
        End Sub
        ''' <summary>
        ''' Copies the three bytes and Reserve indexes 0 to 4.
        ''' </summary>
        Function Copy() As InputAttributeSetting_tbl
            Dim ret As New InputAttributeSetting_tbl
            Call ret.Initialize()
            With ret
                .Pawacon1 = Pawacon1
                .Pawacon2 = Pawacon2
                .EnhancingCT = EnhancingCT
                Dim i As Integer
                For i = 0 To 4
                    .Reserve(i) = Reserve(i)
                Next
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "　 各種設定構造体"
    ''' <summary>
    ''' Fourteen byte settings, an Integer ElectricPowerOffset, and two reserve arrays of two and
    ''' four bytes. The reserve arrays sit on either side of the offset.
    ''' </summary>
    Public Structure SystemSetting_tbl
        Dim DispStyle As Byte
        Dim WallPaper As Byte
        Dim GenarateScall As Byte
        Dim ConsumptionScall As Byte
        Dim GraphDisplay As Byte
        Dim BrightRegulation As Byte
        Dim BackRight_Action As Byte
        Dim BackRight_Time As Byte
        Dim Illumination As Byte
        Dim SellElectric_Scall As Byte
        Dim BuyElectric_Scall As Byte
        Dim Volume As Byte
        Dim Contrast As Byte
        Dim showMode As Byte
        <VBFixedArray(1)> Dim Reserve1 As Byte()
        Dim ElectricPowerOffset As Integer
        <VBFixedArray(3)> Dim Reserve2 As Byte()
        Sub Initialize()
            ReDim Reserve1(1)
            ReDim Reserve2(3)
        End Sub
        ''' <summary>
        ''' Field-by-field copy, then Reserve1 (two bytes) and Reserve2 (four bytes) into fresh
        ''' arrays. Veltalor2_SystemSetting_tbl.Update sets Contrast, showMode and
        ''' ElectricPowerOffset to 0 because its source has no such fields.
        ''' </summary>
        Function Copy() As SystemSetting_tbl
            Dim ret As New SystemSetting_tbl
            Call ret.Initialize()
            With ret
                .DispStyle = DispStyle
                .WallPaper = WallPaper
                .GenarateScall = GenarateScall
                .ConsumptionScall = ConsumptionScall
                .GraphDisplay = GraphDisplay
                .BrightRegulation = BrightRegulation
                .BackRight_Action = BackRight_Action
                .BackRight_Time = BackRight_Time
                .Illumination = Illumination
                .SellElectric_Scall = SellElectric_Scall
                .BuyElectric_Scall = BuyElectric_Scall
                .Volume = Volume
                .Contrast = Contrast
                .showMode = showMode
                Dim i As Integer
                For i = 0 To 1
                    .Reserve1(i) = Reserve1(i)
                Next
                .ElectricPowerOffset = ElectricPowerOffset
                For i = 0 To 3
                    .Reserve2(i) = Reserve2(i)
                Next
            End With
            Return ret
        End Function
    End Structure
#End Region
#Region "   省エネ設定構造体   "
    ''' <summary>
    ''' A Short target value with reserve arrays of four and seven bytes around three record bytes.
    ''' </summary>
    Public Structure EnergyConservationSetting_tbl
        Dim EleTargetValue As Short
        <VBFixedArray(3)> Dim Reserve1 As Byte()
        Dim EleEventRecord As Byte
        Dim EleIdeaCount As Byte
        Dim EleInfoDisp_Flag As Byte
        <VBFixedArray(6)> Dim Reserve2 As Byte()

        Sub Initialize()
            ReDim Reserve1(3)
            ReDim Reserve2(6)
        End Sub
        ''' <summary>
        ''' Copies the four Reserve1 bytes, the three bytes in between, and the seven Reserve2
        ''' bytes.
        ''' </summary>
        Function Copy() As EnergyConservationSetting_tbl
            Dim ret As New EnergyConservationSetting_tbl
            Call ret.Initialize()
            With ret
                .EleTargetValue = EleTargetValue
                Dim i As Integer
                For i = 0 To 3
                    .Reserve1(i) = Reserve1(i)
                Next
                .EleEventRecord = EleEventRecord
                .EleIdeaCount = EleIdeaCount
                .EleInfoDisp_Flag = EleInfoDisp_Flag
                For i = 0 To 6
                    .Reserve2(i) = Reserve2(i)
                Next
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   直近の加算値データ構造体   "
    ''' <summary>
    ''' Four Integer running totals and an eight-byte Reserve. The per-day and per-month tables
    ''' store the same quantities as Short.
    ''' </summary>
    Public Structure LatestAdditionValue_tbl
        Dim AdditionGenerate As Integer
        Dim AdditionSellEle As Integer
        Dim AdditionBuyEle As Integer
        Dim AdditionOutSide_Generate As Integer
        <VBFixedArray(7)> Dim Reserve As Byte()
        Sub Initialize()
            ReDim Reserve(7)
        End Sub
        ''' <summary>
        ''' Copies the four totals, then Reserve indexes 0 to 7 into ret's own array.
        ''' </summary>
        Function Copy() As LatestAdditionValue_tbl
            Dim ret As New LatestAdditionValue_tbl
            Call ret.Initialize()
            With ret
                .AdditionGenerate = AdditionGenerate
                .AdditionSellEle = AdditionSellEle
                .AdditionBuyEle = AdditionBuyEle
                .AdditionOutSide_Generate = AdditionOutSide_Generate
                Dim i As Integer
                For i = 0 To 7
                    .Reserve(i) = Reserve(i)
                Next
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   直近の最大・最小データ保持構造体  "
#Region "      日毎のデータ"
    ''' <summary>
    ''' Peak values of a day with their Time_tbl times. There are no arrays, so no Initialize; Copy
    ''' is equivalent to assignment.
    ''' </summary>
    Public Structure LatestValueDay_tbl
        Dim PeakGenerate_Day As Short
        Dim PeakTime_Day As Time_tbl
        Dim PeakConsumption_Day As Short
        Dim PeakConsumptionTime As Time_tbl
        Function Copy() As LatestValueDay_tbl
            Dim ret As New LatestValueDay_tbl
            With ret
                .PeakGenerate_Day = PeakGenerate_Day
                .PeakTime_Day = PeakTime_Day.Copy
                .PeakConsumption_Day = PeakConsumption_Day
                .PeakConsumptionTime = PeakConsumptionTime.Copy
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "      月毎のデータ    "
    ''' <summary>
    ''' Monthly peaks with MonthDay_tbl dates instead of times. There are no arrays, so no
    ''' Initialize.
    ''' </summary>
    Public Structure LatestValueMonth_tbl
        Dim PeakGenerate_Month As Short
        Dim PeakTime_Month As MonthDay_tbl
        Dim PeakConsumption_Month As Short
        Dim PeakConsumptionDate As MonthDay_tbl
        Function Copy() As LatestValueMonth_tbl
            Dim ret As New LatestValueMonth_tbl
            With ret
                .PeakGenerate_Month = PeakGenerate_Month
                .PeakTime_Month = PeakTime_Month.Copy
                .PeakConsumption_Month = PeakConsumption_Month
                .PeakConsumptionDate = PeakConsumptionDate.Copy
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "      年毎のデータ     "
    ''' <summary>
    ''' Yearly version. The consumption peak field is named PeakConsumption_Month here as well, and
    ''' Copy and Update use that name.
    ''' </summary>
    Public Structure LatestValueYear_tbl
        Dim PeakGenerate_Year As Short
        Dim PeakTime_Year As MonthDay_tbl
        Dim PeakConsumption_Month As Short
        Dim PeakConsumptionDate As MonthDay_tbl
        Function Copy() As LatestValueYear_tbl
            Dim ret As New LatestValueYear_tbl
            With ret
                .PeakGenerate_Year = PeakGenerate_Year
                .PeakTime_Year = PeakTime_Year.Copy
                .PeakConsumption_Month = PeakConsumption_Month
                .PeakConsumptionDate = PeakConsumptionDate.Copy
            End With

            Return ret
        End Function
    End Structure
#End Region
#End Region
#Region "  直近の30分間隔ごとのデータ "
    ''' <summary>
    ''' One half-hour slot: four Short readings, a two-byte Reserve, then two count bytes.
    ''' DayData30min_tbl holds forty-eight of these.
    ''' </summary>
    Public Structure Data30min_tbl
        Dim GenerateEle_HalfHour As Short
        Dim SellEle_HalfHour As Short
        Dim BuyEle_HalfHour As Short
        Dim OutSide_Generate_Day As Short

        <VBFixedArray(1)> Dim Reserve As Byte()

        Dim Operetion As Byte
        Dim ReceiveCount As Byte
        ''' <summary>
        ''' Allocates the slot's two-byte Reserve. Any array of Data30min_tbl needs this called on
        ''' each element, as DayData30min_tbl and NewMiddleFile1_tbl do.
        ''' </summary>
        Sub Initialize()
            ReDim Reserve(1)
        End Sub
        Function Copy() As Data30min_tbl
            Dim ret As New Data30min_tbl
            Call ret.Initialize()
            With ret
                .GenerateEle_HalfHour = GenerateEle_HalfHour
                .SellEle_HalfHour = SellEle_HalfHour
                .BuyEle_HalfHour = BuyEle_HalfHour
                .OutSide_Generate_Day = OutSide_Generate_Day
                Dim i As Integer
                For i = 0 To 1
                    .Reserve(i) = Reserve(i)
                Next
                .Operetion = Operetion
                .ReceiveCount = ReceiveCount
            End With

            Return ret
        End Function
    End Structure
    ''' <summary>
    ''' A day of half-hour slots, indexes 0 to 47. Forty-eight slots of thirty minutes cover
    ''' twenty-four hours.
    ''' </summary>
    Public Structure DayData30min_tbl
        <VBFixedArray(47)> Dim DayData30min As Data30min_tbl()
        ''' <summary>
        ''' ReDim alone would leave each slot's Reserve as Nothing, because each slot is a structure
        ''' with its own array. The loop therefore initializes all forty-eight.
        ''' </summary>
        Sub Initialize()
            Dim i As Integer
            ReDim DayData30min(47)
            For i = 0 To 47
                DayData30min(i).Initialize()
            Next
        End Sub
        ''' <summary>
        ''' Copies each slot through Data30min_tbl.Copy, so ret's slots get their own Reserve arrays
        ''' rather than sharing the source's.
        ''' </summary>
        Function Copy() As DayData30min_tbl
            Dim ret As New DayData30min_tbl
            Call ret.Initialize()
            With ret
                Dim i As Integer
                For i = 0 To 47
                    .DayData30min(i) = DayData30min(i).Copy
                Next
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   前日分の加算量データ "
    ''' <summary>
    ''' Integer totals for the previous day and an eight-byte Reserve. The Veltalor2_ form splits
    ''' that space into water and gas arrays plus a smaller Reserve.
    ''' </summary>
    Public Structure AddtionAmount_DayBefore_tbl
        Dim AdditionGenerate_Day As Integer
        Dim AdditionSellEle_Day As Integer
        Dim AdditionBuyEle_Day As Integer
        Dim AdditionOutSide_Generate_Day As Integer
        <VBFixedArray(7)> Dim Reserve As Byte()
        Sub Initialize()
            ReDim Reserve(7)
        End Sub
        Function Copy() As AddtionAmount_DayBefore_tbl
            Dim ret As New AddtionAmount_DayBefore_tbl
            Call ret.Initialize()
            With ret
                .AdditionGenerate_Day = AdditionGenerate_Day
                .AdditionSellEle_Day = AdditionSellEle_Day
                .AdditionBuyEle_Day = AdditionBuyEle_Day
                .AdditionOutSide_Generate_Day = AdditionOutSide_Generate_Day
                Dim i As Integer
                For i = 0 To 7
                    .Reserve(i) = Reserve(i)
                Next
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   直近３７日分の各種加算量データ "
#Region "      日毎データ"
    ''' <summary>
    ''' Two bytes that pack a year, month and day. Bits 7–1 of Days(0) hold the year. Bit 0 of
    ''' Days(0) holds month bit 3, and bits 7–5 of Days(1) hold month bits 2–0. Bits 4–0 of Days(1)
    ''' hold the day. Initialize must run before the properties are used.
    ''' </summary>
    Public Structure AddtionAmountDay_tbl
        <VBFixedArray(1)> Dim Days As Byte()

        '年　　7 Bit :  99 X(7) ( 00 ( 2000年 ) ~ 99 ( 2099 年 ) ) ※2進数 
        Property Year() As Byte
            Get
                ' Returns 0 unless Days has exactly two elements, so an entry built with a
                ' different array size reads as year 0.
                If Days.Length <> 2 Then Return 0

                ' Shifts out the month bit and masks seven bits. For example, Days(0) = 49 (binary
                ' 00110001) gives 49 >> 1 = 24, and 24 And 127 = 24. The And with an Integer
                ' literal widens to Integer, so CByte is needed under Option Strict.
                Return CByte(Days(0) >> 1 And 127)
            End Get
            Set(ByVal value As Byte)
                ' Writes are ignored when Days does not have two elements, matching the getter's
                ' guard.
                If Days.Length <> 2 Then Exit Property

                Dim d As Byte = Days(0)
                ' Keeps bit 0 (month bit 3) and puts the year in bits 7–1. Year 24 with bit 0 set
                ' gives 1 Or 48 = 49. A Byte shift drops bits pushed past bit 7, so a year above
                ' 127 loses its top bit; 200 would be stored and read back as 72.
                Days(0) = CByte(d And 1 Or value << 1)
            End Set
        End Property

        '月　　4 Bit : 01 ( 1月 ) ~ 12 ( 12月 ) ※2進数 
        Property Month() As Byte
            Get
                If Days.Length <> 2 Then Return 0

                ' Joins the two parts. With Days(0) = 49 and Days(1) = 79 (binary 01001111): (49
                ' And 1) << 3 = 8, and (79 >> 5) And 7 = 2, so Month = 8 Or 2 = 10.
                Return CByte((Days(0) And 1) << 3 Or Days(1) >> 5 And 7)
            End Get
            Set(ByVal value As Byte)
                If Days.Length <> 2 Then Exit Property

                Dim tmp0 As Byte = Days(0)
                Dim tmp1 As Byte = Days(1)
                ' Clears bits 7–5 of Days(1) and inserts the low three month bits. Month 10
                ' (binary 1010) << 5 overflows the Byte and leaves binary 01000000 = 64. Day bits
                ' 4–0 are kept, so Days(1) = 15 Or 64 = 79 for day 15.
                Days(1) = CByte(tmp1 And Not 224 Or value << 5)
                ' Puts month bit 3 into bit 0 of Days(0) and keeps the year bits. Month 10 gives
                ' (10 >> 3) And 1 = 1. Months of 16 or more lose their high bits: 16 stores as 0.
                Days(0) = CByte(tmp0 And Not 1 Or value >> 3 And 1)
            End Set
        End Property

        '日　　5 Bit :  1 ( 1日 ) ~ 31 ( 31日 ) ※2進数 
        Property Day() As Byte
            Get
                If Days.Length <> 2 Then Return 0

                ' Low five bits of Days(1). 79 And 31 = 15.
                Return CByte(Days(1) And 31)
            End Get
            Set(ByVal value As Byte)
                If Days.Length <> 2 Then Exit Property

                Dim tmp1 As Byte = Days(1)
                ' Replaces only bits 4–0, keeping the three month bits above. The value is masked
                ' to five bits first, so 32 would store as 0 and leave the month untouched.
                Days(1) = CByte(tmp1 And Not 31 Or value And 31)
            End Set
        End Property

        ''' <summary>
        ''' These per-day amounts are Short. The Integer totals in AddtionAmount_DayBefore_tbl do
        ''' not fit here without narrowing.
        ''' </summary>
        Dim AdditionGenerate As Short
        Dim AdditionSellEle As Short
        Dim AdditionBuyEle As Short
        Dim AdditionOutSide_Generate As Short
        Dim PeakGenerate As Short
        Dim PeakTime As Time_tbl
        <VBFixedArray(2)> Dim Reserve1 As Byte()
        Dim EleAccumulationDiff As Byte
        Dim PeakConsumption_Day As Short
        Dim PeakConsumptionTime As Time_tbl
        <VBFixedArray(1)> Dim Reserve2 As Byte()

        ''' <summary>
        ''' Allocates the packed Days bytes and the two reserve arrays. The Year, Month and Day
        ''' properties need Days, so this must come before any property write, as the Update
        ''' converters do.
        ''' </summary>
        Sub Initialize()
            ReDim Days(1)
            ReDim Reserve1(2)
            ReDim Reserve2(1)
        End Sub
        ''' <summary>
        ''' Copies the two Days bytes raw instead of going through the properties, so any bit
        ''' pattern survives unchanged. The Time_tbl fields copy by value, and both reserve arrays
        ''' go into ret's own arrays.
        ''' </summary>
        Function Copy() As AddtionAmountDay_tbl
            Dim ret As New AddtionAmountDay_tbl
            Call ret.Initialize()
            With ret
                Dim i As Integer
                For i = 0 To 1
                    .Days(i) = Days(i)
                Next
                .AdditionGenerate = AdditionGenerate
                .AdditionSellEle = AdditionSellEle
                .AdditionBuyEle = AdditionBuyEle
                .AdditionOutSide_Generate = AdditionOutSide_Generate
                .PeakGenerate = PeakGenerate
                .PeakTime = PeakTime.Copy
                For i = 0 To 2
                    .Reserve1(i) = Reserve1(i)
                Next
                .EleAccumulationDiff = EleAccumulationDiff
                .PeakConsumption_Day = PeakConsumption_Day
                .PeakConsumptionTime = PeakConsumptionTime.Copy
                For i = 0 To 1
                    .Reserve2(i) = Reserve2(i)
                Next
            End With

            Return ret
        End Function
    End Structure
#End Region
#End Region
#Region "   １３ヶ月分の各種加算量データ   "
    ''' <summary>
    ''' Same shape as AddtionAmount_DayBefore_tbl: four Integer totals and eight reserve bytes.
    ''' </summary>
    Public Structure AddtionAmount_MonthBefore_tbl
        Dim AdditionGenerate_Day As Integer
        Dim AdditionSellEle_Day As Integer
        Dim AdditionBuyEle_Day As Integer
        Dim AdditionOutSide_Generate_Day As Integer
        <VBFixedArray(7)> Dim Reserve As Byte()
        Sub Initialize()
            ReDim Reserve(7)
        End Sub
        ''' <summary>
        ''' Copies the four totals, then Reserve indexes 0 to 7.
        ''' </summary>
        Function Copy() As AddtionAmount_MonthBefore_tbl
            Dim ret As New AddtionAmount_MonthBefore_tbl
            Call ret.Initialize()
            With ret
                .AdditionGenerate_Day = AdditionGenerate_Day
                .AdditionSellEle_Day = AdditionSellEle_Day
                .AdditionBuyEle_Day = AdditionBuyEle_Day
                .AdditionOutSide_Generate_Day = AdditionOutSide_Generate_Day
                Dim i As Integer
                For i = 0 To 7
                    .Reserve(i) = Reserve(i)
                Next
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "       月毎各種データ"
    ''' <summary>
    ''' Packs year, month and day into the two Years bytes, laid out exactly like
    ''' AddtionAmountDay_tbl.Days. Month entries converted by Update leave the day bits at 0.
    ''' </summary>
    Public Structure AddtionAmountMonth_tbl
        <VBFixedArray(1)> Dim Years As Byte()
        '年　　7 Bit :  99 X(7) ( 00 ( 2000年 ) ~ 99 ( 2099 年 ) ) ※2進数 
        Property Year() As Byte
            Get
                ' Same length-2 guard as the day table: returns 0 if Years is not two bytes long.
                If Years.Length <> 2 Then Return 0

                ' Year from bits 7–1 of Years(0); with Years(0) = 49 it returns 24.
                Return CByte(Years(0) >> 1 And 127)
            End Get
            Set(ByVal value As Byte)
                If Years.Length <> 2 Then Exit Property

                Dim d As Byte = Years(0)
                Years(0) = CByte(d And 1 Or value << 1)
            End Set
        End Property

        '月　　4 Bit : 01 ( 1月 ) ~ 12 ( 12月 ) ※2進数 
        Property Month() As Byte
            Get
                If Years.Length <> 2 Then Return 0

                ' Month 10 is read back from Years(0) = 49 and Years(1) = 64: (1 << 3) Or ((64 >>
                ' 5) And 7) = 8 Or 2 = 10.
                Return CByte((Years(0) And 1) << 3 Or Years(1) >> 5 And 7)
            End Get
            Set(ByVal value As Byte)
                If Years.Length <> 2 Then Exit Property

                Dim tmp0 As Byte = Years(0)
                Dim tmp1 As Byte = Years(1)
                ' Inserts the low three month bits at bits 7–5 of Years(1) and keeps the day bits.
                ' Month 10 puts 64 there.
                Years(1) = CByte(tmp1 And Not 224 Or value << 5)
                ' Keeps the year bits and sets bit 0 from month bit 3. Month 10 sets it to 1.
                Years(0) = CByte(tmp0 And Not 1 Or value >> 3 And 1)
            End Set
        End Property

        '日　　5 Bit :  1 ( 1日 ) ~ 31 ( 31日 ) ※2進数 
        Property Day() As Byte
            Get
                If Years.Length <> 2 Then Return 0

                ' Day from the low five bits of Years(1); after only Year and Month are set on a
                ' fresh array this reads 0.
                Return CByte(Years(1) And 31)
            End Get
            Set(ByVal value As Byte)
                If Years.Length <> 2 Then Exit Property

                Dim tmp1 As Byte = Years(1)
                ' Masks the day to five bits and keeps the month bits above it.
                Years(1) = CByte(tmp1 And Not 31 Or value And 31)
            End Set
        End Property

        ''' <summary>
        ''' Monthly amounts are Short, like the day table's. These field names keep the Addtion
        ''' spelling, while AdditionOutSide_Generate uses Addition.
        ''' </summary>
        Dim AddtionGenerate As Short
        Dim AddtionSellEle As Short
        Dim AddtionBuyEle As Short
        Dim AdditionOutSide_Generate As Short
        Dim PeakGenerate As Short
        Dim PeakDays As MonthDay_tbl
        <VBFixedArray(7)> Dim Reserve As Byte()

        Dim EleAccumulation As Short
        Dim PeakConsumption As Short
        Dim PeakConsumptionDays As MonthDay_tbl

        ''' <summary>
        ''' Allocates Years (two bytes) and Reserve (eight bytes). The MonthDay_tbl fields need
        ''' nothing.
        ''' </summary>
        Sub Initialize()
            ReDim Years(1)
            ReDim Reserve(7)
        End Sub
        ''' <summary>
        ''' Copies the packed Years bytes raw, then the values, then the eight reserve bytes.
        ''' </summary>
        Function Copy() As AddtionAmountMonth_tbl
            Dim ret As New AddtionAmountMonth_tbl
            Call ret.Initialize()
            With ret
                Dim i As Integer
                For i = 0 To 1
                    .Years(i) = Years(i)
                Next
                .AddtionGenerate = AddtionGenerate
                .AddtionSellEle = AddtionSellEle
                .AddtionBuyEle = AddtionBuyEle
                .AdditionOutSide_Generate = AdditionOutSide_Generate
                .PeakGenerate = PeakGenerate
                .PeakDays = PeakDays.Copy
                For i = 0 To 7
                    .Reserve(i) = Reserve(i)
                Next
                .EleAccumulation = EleAccumulation
                .PeakConsumption = PeakConsumption
                .PeakConsumptionDays = PeakConsumptionDays.Copy
            End With
            Return ret
        End Function
    End Structure
#End Region
#Region "   合計増減データ  "
    ''' <summary>
    ''' Four Integer difference values and an eight-byte Reserve. NewMiddleFile1_tbl and
    ''' NewMiddleFile2_tbl each hold a daily and a monthly one.
    ''' </summary>
    Public Structure TotalDelta_tbl
        Dim GenerateDeff As Integer
        Dim SellEleDeff As Integer
        Dim BuyEleDeff As Integer
        Dim OutSideEleDeff As Integer
        <VBFixedArray(7)> Dim Reserve As Byte()
        Sub Initialize()
            ReDim Reserve(7)
        End Sub
        ''' <summary>
        ''' Copies the four values and Reserve indexes 0 to 7.
        ''' </summary>
        Function Copy() As TotalDelta_tbl
            Dim ret As New TotalDelta_tbl
            Call ret.Initialize()
            With ret
                .GenerateDeff = GenerateDeff
                .SellEleDeff = SellEleDeff
                .BuyEleDeff = BuyEleDeff
                .OutSideEleDeff = OutSideEleDeff
                Dim i As Integer
                For i = 0 To 7
                    .Reserve(i) = Reserve(i)
                Next i
            End With
            Return ret
        End Function
    End Structure
#End Region

#Region "   直近の電力データ "
    ''' <summary>
    ''' Groups the settings and state tables: six TermVersion entries (0 to 5), two Trancemit
    ''' entries (0 to 1), and reserve arrays of twenty-four and eight bytes.
    ''' </summary>
    Public Structure LatestSetting_tbl
        Dim LatestDay As DateTime_tbl
        Dim ManagementData As ManagementData_tbl
        Dim OperateState As OperateState_tbl
        Dim CalibrationValue As CalibrationValue_tbl
        Dim PastError As PastError_tbl
        Dim InitialSetting As InitialSetting_tbl
        <VBFixedArray(5)> Dim TermVersion As TermVersion_tbl()
        <VBFixedArray(1)> Dim Trancemit As Trancemit_tbl()
        Dim InputAttributeSetting As InputAttributeSetting_tbl
        Dim SystemSetting As SystemSetting_tbl
        <VBFixedArray(23)> Dim Reserve1 As Byte()
        Dim EnergyConservationSetting As EnergyConservationSetting_tbl
        <VBFixedArray(7)> Dim Reserve2 As Byte()

        ''' <summary>
        ''' Calls Initialize on each child that has arrays and allocates each element of the two
        ''' entry arrays. LatestDay and CalibrationValue hold no arrays and are skipped. Leaving out
        ''' a call would leave that child's arrays as Nothing, and Copy or Update would then fail on
        ''' them.
        ''' </summary>
        Sub Initialize()
            ManagementData.Initialize()
            OperateState.Initialize()
            PastError.Initialize()
            InitialSetting.Initialize()
            ReDim TermVersion(5)
            Dim i As Integer
            For i = 0 To 5
                TermVersion(i).Initialize()
            Next
            ReDim Trancemit(1)
            For i = 0 To 1
                Trancemit(i).Initialize()
            Next
            InputAttributeSetting.Initialize()
            SystemSetting.Initialize()
            ReDim Reserve1(23)
            EnergyConservationSetting.Initialize()
            ReDim Reserve2(7)
        End Sub
        ''' <summary>
        ''' Deep copy built from each child's Copy. The element loops and reserve loops use the same
        ''' bounds as Initialize, so resizing a VBFixedArray here means updating Initialize, Copy
        ''' and Veltalor2_LatestSetting_tbl.Update together.
        ''' </summary>
        Function Copy() As LatestSetting_tbl
            Dim ret As New LatestSetting_tbl
            Call ret.Initialize()
            With ret
                .LatestDay = LatestDay.Copy
                .ManagementData = ManagementData.Copy
                .OperateState = OperateState.Copy
                .CalibrationValue = CalibrationValue.Copy
                .PastError = PastError.Copy
                .InitialSetting = InitialSetting.Copy
                Dim i As Integer
                For i = 0 To 5
                    .TermVersion(i) = TermVersion(i).Copy
                Next i
                For i = 0 To 1
                    .Trancemit(i) = Trancemit(i).Copy
                Next
                .InputAttributeSetting = InputAttributeSetting.Copy
                .SystemSetting = SystemSetting.Copy
                For i = 0 To 23
                    .Reserve1(i) = Reserve1(i)
                Next i
                .EnergyConservationSetting = EnergyConservationSetting.Copy
                For i = 0 To 7
                    .Reserve2(i) = Reserve2(i)
                Next i
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   直近の各種最大・最小データ構造体  "
    ''' <summary>
    ''' The latest totals and the day, month and year peaks. Only LatestAdditionValue has an array,
    ''' which is why Initialize calls only it.
    ''' </summary>
    Public Structure LatestValue_table
        Dim LatestAdditionValue As LatestAdditionValue_tbl
        Dim LatestValueDay As LatestValueDay_tbl
        Dim LatestValueMonth As LatestValueMonth_tbl
        Dim LatestValueYear As LatestValueYear_tbl

        Sub Initialize()
            LatestAdditionValue.Initialize()
        End Sub
        ''' <summary>
        ''' Copies each of the four members through its own Copy.
        ''' </summary>
        Function Copy() As LatestValue_table
            Dim ret As New LatestValue_table
            Call ret.Initialize()
            With ret
                .LatestAdditionValue = LatestAdditionValue.Copy
                .LatestValueDay = LatestValueDay.Copy
                .LatestValueMonth = LatestValueMonth.Copy
                .LatestValueYear = LatestValueYear.Copy
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   年度毎３０分ベースの電力データ構造体  "
    ''' <summary>
    ''' A year of days, indexes 0 to 365, so 366 entries. Each is a forty-eight-slot
    ''' DayData30min_tbl, giving 17,568 half-hour slots per year.
    ''' </summary>
    Public Structure YearData30min_tbl
        <VBFixedArray(365)> Dim YearData30min As DayData30min_tbl()

        ''' <summary>
        ''' Each day's Initialize in turn initializes its forty-eight slots, so every slot's Reserve
        ''' array exists after this call.
        ''' </summary>
        Sub Initialize()
            ReDim YearData30min(365)
            Dim i As Integer
            For i = 0 To 365
                YearData30min(i).Initialize()
            Next i
        End Sub
        ''' <summary>
        ''' Copies day by day through DayData30min_tbl.Copy, which copies slot by slot. One call
        ''' allocates 17,568 new slot arrays.
        ''' </summary>
        Function Copy() As YearData30min_tbl
            Dim ret As New YearData30min_tbl
            Call ret.Initialize()
            With ret
                Dim i As Integer
                For i = 0 To 365
                    .YearData30min(i) = YearData30min(i).Copy()
                Next
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   年度毎各種加算量データ構造体 "
    ''' <summary>
    ''' 366 packed day entries (0 to 365). Each entry needs its own Initialize for its Days and
    ''' reserve arrays.
    ''' </summary>
    Public Structure YearData1Day_tbl
        <VBFixedArray(365)> Dim YearData1Day As AddtionAmountDay_tbl()

        ''' <summary>
        ''' Without this loop the packed-date properties of each entry would hit an unallocated Days
        ''' array.
        ''' </summary>
        Sub Initialize()
            ReDim YearData1Day(365)
            Dim i As Integer
            For i = 0 To 365
                YearData1Day(i).Initialize()
            Next
        End Sub
        Function Copy() As YearData1Day_tbl
            Dim ret As New YearData1Day_tbl
            Call ret.Initialize()
            With ret
                Dim i As Integer
                For i = 0 To 365
                    .YearData1Day(i) = YearData1Day(i).Copy()
                Next
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   年度毎各種データ構造体  "
    ''' <summary>
    ''' Twelve packed month entries (0 to 11); each has Years and Reserve arrays allocated by its
    ''' Initialize.
    ''' </summary>
    Public Structure YearData1year_tbl
        <VBFixedArray(11)> Dim YearData1year As AddtionAmountMonth_tbl()
        Sub Initialize()
            ReDim YearData1year(11)
            Dim i As Integer
            For i = 0 To 11
                YearData1year(i).Initialize()
            Next
        End Sub
        Function Copy() As YearData1year_tbl
            Dim ret As New YearData1year_tbl
            Call ret.Initialize()
            With ret
                Dim i As Integer
                For i = 0 To 11
                    .YearData1year(i) = YearData1year(i).Copy()
                Next
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   リニューアル後の中間ファイル１構造体  "
    ''' <summary>
    ''' Top-level record combining settings, peaks and history. DayData_35Day holds 1,680 half-hour
    ''' slots (35 days × 48 slots). AddtionAmount_13Mon holds 400 day entries, and
    ''' AddtionAmount_5Year holds sixty month entries (5 × 12).
    ''' </summary>
    Public Structure NewMiddleFile1_tbl
        Dim LatestSetting As LatestSetting_tbl
        Dim LatestValue As LatestValue_table
        '３１日前～３５日前までの３０分ベースのデータを格納
        Dim EEPROMAddress As Integer
        <VBFixedArray(1679)> Dim DayData_35Day As Data30min_tbl()
        Dim AddtionAmount_DayBefore As AddtionAmount_DayBefore_tbl
        <VBFixedArray(399)> Dim AddtionAmount_13Mon As AddtionAmountDay_tbl()
        Dim AddtionAmount_MonthBefore As AddtionAmount_MonthBefore_tbl

        <VBFixedArray(59)> Dim AddtionAmount_5Year As AddtionAmountMonth_tbl()
        Dim Latest30minDate As DateTimeRese_tbl
        Dim TotalDeltaDay As TotalDelta_tbl
        Dim ToataDeltaMonth As TotalDelta_tbl
        ''' <summary>
        ''' Sixteen bytes (bounds 0 to 15) allocated by Initialize and copied byte by byte. The
        ''' Veltalor2_ converters zero it because their source has no such field.
        ''' </summary>
        <VBFixedArray(15)> Dim PanId() As Byte
        Dim Fw As Byte
        Dim Ch As Byte
        Dim LcdCalibVal As Byte
        Dim LcdContrast As Byte
        ''' <summary>
        ''' Four bytes (0 to 3). Like PanId and the four single bytes above it, the Veltalor2_
        ''' Update sets it to zero.
        ''' </summary>
        <VBFixedArray(3)> Dim LanMacAddr() As Byte

        ''' <summary>
        ''' Allocates every nested array. The half-hour slots, day entries and month entries each
        ''' need their own Initialize, because each has its own arrays. Copy relies on this and
        ''' would fail on Nothing arrays otherwise.
        ''' </summary>
        Sub Initialize()
            LatestSetting.Initialize()
            LatestValue.Initialize()
            '３１日前～３５日前までの３０分ベースのデータを格納
            ReDim DayData_35Day(1679)
            Dim i As Integer
            For i = 0 To 1679
                DayData_35Day(i).Initialize()
            Next i

            AddtionAmount_DayBefore.Initialize()
            ReDim AddtionAmount_13Mon(399)
            For i = 0 To 399
                AddtionAmount_13Mon(i).Initialize()
            Next
            AddtionAmount_MonthBefore.Initialize()
            ReDim AddtionAmount_5Year(59)
            For i = 0 To 59
                AddtionAmount_5Year(i).Initialize()
            Next
            Latest30minDate.Initialize()
            TotalDeltaDay.Initialize()
            ToataDeltaMonth.Initialize()
            ReDim PanId(15)
            ReDim LanMacAddr(3)

        End Sub
        ''' <summary>
        ''' Builds a fully allocated ret, then copies every member through its Copy or byte by byte.
        ''' A single call copies 1,680 slots, 400 day entries and sixty month entries.
        ''' </summary>
        Function Copy() As NewMiddleFile1_tbl
            Dim ret As New NewMiddleFile1_tbl
            Call ret.Initialize()
            With ret
                .LatestSetting = LatestSetting.Copy()
                .LatestValue = LatestValue.Copy()
                '３１日前～３５日前までの３０分ベースのデータを格納
                .EEPROMAddress = EEPROMAddress
                Dim i As Integer
                For i = 0 To 1679
                    .DayData_35Day(i) = DayData_35Day(i).Copy()
                Next i

                .AddtionAmount_DayBefore = AddtionAmount_DayBefore.Copy()
                For i = 0 To 399
                    .AddtionAmount_13Mon(i) = AddtionAmount_13Mon(i).Copy()
                Next
                .AddtionAmount_MonthBefore = AddtionAmount_MonthBefore.Copy()
                For i = 0 To 59
                    .AddtionAmount_5Year(i) = AddtionAmount_5Year(i).Copy()
                Next
                .Latest30minDate = Latest30minDate.Copy()
                .TotalDeltaDay = TotalDeltaDay.Copy()
                .ToataDeltaMonth = ToataDeltaMonth.Copy()
                For i = 0 To 15
                    .PanId(i) = PanId(i)
                Next i
                .Fw = Fw
                .Ch = Ch
                .LcdCalibVal = LcdCalibVal
                .LcdContrast = LcdContrast
                For i = 0 To 3
                    .LanMacAddr(i) = LanMacAddr(i)
                Next
            End With
            Return ret
        End Function
    End Structure
#End Region
#Region "   リニューアル後の中間ファイル２構造体   "
    ''' <summary>
    ''' Same outline as NewMiddleFile1_tbl, but history is kept per year. The Data30min,
    ''' YearData1day and YearData1year arrays each have fifty-one entries (0 to 50).
    ''' </summary>
    Public Structure NewMiddleFile2_tbl
        Dim LatestSetting As LatestSetting_tbl
        Dim LatestValue As LatestValue_table
        '登録年～登録年のの３０分ベースのデータを格納
        '３０分ベースのデータを格納
        Dim EEPROMAddress As Integer
        <VBFixedArray(50)> Dim Data30min As YearData30min_tbl()
        Dim AddtionAmount_DayBefore As AddtionAmount_DayBefore_tbl
        <VBFixedArray(50)> Dim YearData1day As YearData1Day_tbl()
        Dim AddtionAmount_MonthBefore As AddtionAmount_MonthBefore_tbl

        <VBFixedArray(50)> Dim YearData1year As YearData1year_tbl()
        Dim Latest30minDate As DateTimeRese_tbl
        Dim TotalDeltaDay As TotalDelta_tbl
        Dim ToataDeltaMonth As TotalDelta_tbl
        <VBFixedArray(15)> Dim PanId() As Byte
        Dim Fw As Byte
        Dim Ch As Byte
        Dim LcdCalibVal As Byte
        Dim LcdContrast As Byte
        <VBFixedArray(3)> Dim LanMacAddr() As Byte

        ''' <summary>
        ''' This allocates a great deal. Data30min alone is 51 × 366 × 48 = 895,968 slots, each with
        ''' its own two-byte array, and YearData1day adds 18,666 day entries.
        ''' </summary>
        Sub Initialize()
            LatestSetting.Initialize()
            LatestValue.Initialize()
            '登録年～登録年のの３０分ベースのデータを格納
            '３０分ベースのデータを格納
            ReDim Data30min(50)
            Dim i As Integer
            For i = 0 To 50
                Data30min(i).Initialize()
            Next i

            AddtionAmount_DayBefore.Initialize()
            ReDim YearData1day(50)
            For i = 0 To 50
                YearData1day(i).Initialize()
            Next
            AddtionAmount_MonthBefore.Initialize()
            ReDim YearData1year(50)
            For i = 0 To 50
                YearData1year(i).Initialize()
            Next
            Latest30minDate.Initialize()
            TotalDeltaDay.Initialize()
            ToataDeltaMonth.Initialize()
            ReDim PanId(15)
            ReDim LanMacAddr(3)

        End Sub
        ''' <summary>
        ''' Initialize allocates the whole target before anything is copied, so the source and the
        ''' copy are both in memory during the copy. That is about 1.8 million half-hour slots in
        ''' total.
        ''' </summary>
        Function Copy() As NewMiddleFile2_tbl
            Dim ret As New NewMiddleFile2_tbl
            Call ret.Initialize()
            With ret
                .LatestSetting = LatestSetting.Copy()
                .LatestValue = LatestValue.Copy()
                .EEPROMAddress = EEPROMAddress
                Dim i As Integer
                For i = 0 To 50
                    .Data30min(i) = Data30min(i).Copy()
                Next i

                .AddtionAmount_DayBefore = AddtionAmount_DayBefore.Copy()
                For i = 0 To 50
                    .YearData1day(i) = YearData1day(i).Copy()
                Next
                .AddtionAmount_MonthBefore = AddtionAmount_MonthBefore.Copy()
                For i = 0 To 50
                    .YearData1year(i) = YearData1year(i).Copy()
                Next
                .Latest30minDate = Latest30minDate.Copy()
                .TotalDeltaDay = TotalDeltaDay.Copy()
                .ToataDeltaMonth = ToataDeltaMonth.Copy()
                For i = 0 To 15
                    .PanId(i) = PanId(i)
                Next i
                .Fw = Fw
                .Ch = Ch
                .LcdCalibVal = LcdCalibVal
                .LcdContrast = LcdContrast
                For i = 0 To 3
                    .LanMacAddr(i) = LanMacAddr(i)
                Next
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   リニューアル前の構造体   "
#Region "  Veltalor２用  "
#Region "   管理データ構造体   "
    ''' <summary>
    ''' Veltalor2_ management layout with the same two arrays as ManagementData_tbl. Initialize must
    ''' run before Update reads EEPROMVersion.
    ''' </summary>
    Public Structure Veltalor2_ManagementData_tbl
        <VBFixedArray(1)> Dim EEPROMVersion As Byte()
        <VBFixedArray(1)> Dim Reserve As Byte()
        Sub Initialize()
            ReDim EEPROMVersion(1)
            ReDim Reserve(1)
        End Sub
        ''' <summary>
        ''' Builds a ManagementData_tbl: the two EEPROMVersion bytes are copied, and the target's
        ''' two Reserve bytes are set to &amp;HFF whatever the source held.
        ''' </summary>
        Function Update() As ManagementData_tbl
            Dim ret As New ManagementData_tbl
            Call ret.Initialize()
            With ret
                Dim i As Integer
                For i = 0 To 1
                    .EEPROMVersion(i) = EEPROMVersion(i)
                Next i
                For i = 0 To 1
                    .Reserve(i) = &HFF
                Next i
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   稼動中状態構造体   "
    ''' <summary>
    ''' Same fields as OperateState_tbl in the same order. Update differs only in writing &amp;HFF
    ''' into Reserve.
    ''' </summary>
    Public Structure Veltalor2_OperateState_tbl
        <VBFixedArray(1)> Dim CheckCoad As Byte()

        Dim OparateStartDate As DateTimeSeco_tbl
        Dim LastOperateDate As DateTimeSeco_tbl
        Dim ReceptionProbability As Byte
        Dim Demo As Byte
        Dim Parents As Byte
        Dim IndicateRelay As Byte
        Dim GenerateStart_Record As Byte
        Dim GenerateEnd_Record As Byte
        Dim GenerateAnniversary_Record As Byte
        Dim AdditionGenerateArrive_Record As Byte
        Dim ChildInitEndFlag As Byte

        Dim Reserve As Byte

        Sub Initialize()
            ReDim CheckCoad(1)
        End Sub
        ''' <summary>
        ''' Copies CheckCoad and all state bytes. The source's Reserve byte is replaced by &amp;HFF.
        ''' </summary>
        Function Update() As OperateState_tbl
            Dim ret As New OperateState_tbl
            Call ret.Initialize()
            With ret
                Dim i As Integer
                For i = 0 To 1
                    .CheckCoad(i) = CheckCoad(i)
                Next
                .OparateStartDate = OparateStartDate.Copy
                .LastOperateDate = LastOperateDate.Copy
                .ReceptionProbability = ReceptionProbability
                .Demo = Demo
                .Parents = Parents
                .IndicateRelay = IndicateRelay
                .GenerateStart_Record = GenerateStart_Record
                .GenerateEnd_Record = GenerateEnd_Record
                .GenerateAnniversary_Record = GenerateAnniversary_Record
                .AdditionGenerateArrive_Record = AdditionGenerateArrive_Record
                .ChildInitEndFlag = ChildInitEndFlag
                .Reserve = &HFF
            End With
            Return ret
        End Function
    End Structure
#End Region
#Region "   キャリブレーション値保持構造体     "
    Public Structure Veltalor2_CalibrationValue_tbl
        Dim TPanelAdjustment_1 As Short
        Dim TPanelAdjustment_2 As Short
        Dim TPanelAdjustment_3 As Short
        Dim TPanelAdjustment_4 As Short
        ''' <summary>
        ''' CalibrationValue_tbl has no arrays, so an object initializer builds the result without
        ''' any Initialize call.
        ''' </summary>
        Function Update() As CalibrationValue_tbl
            Return New CalibrationValue_tbl With {.TPanelAdjustment_1 = TPanelAdjustment_1, _
                                                  .TPanelAdjustment_2 = TPanelAdjustment_2, _
                                                  .TPanelAdjustment_3 = TPanelAdjustment_3, _
                                                  .TPanelAdjustment_4 = TPanelAdjustment_4}
        End Function
    End Structure
#End Region
#Region "   過去エラーコード構造体       "
    ''' <summary>
    ''' Same layout as PastError_tbl. Update copies every error entry and replaces the three reserve
    ''' bytes with &amp;HFF.
    ''' </summary>
    Public Structure Veltalor2_PastError_tbl
        Dim LatestErrorNo As Byte
        <VBFixedArray(2)> Dim Reserve As Byte()
        <VBFixedArray(49)> Dim ErrorDate As Error_tbl()
        Sub Initialize()
            ReDim Reserve(2)
            ReDim ErrorDate(49)
        End Sub
        ''' <summary>
        ''' The fifty Error_tbl entries go across through Error_tbl.Copy; LatestErrorNo is copied
        ''' directly.
        ''' </summary>
        Function Update() As PastError_tbl
            Dim ret As New PastError_tbl
            Call ret.Initialize()
            With ret
                .LatestErrorNo = LatestErrorNo

                Dim i As Integer
                For i = 0 To 2
                    .Reserve(i) = &HFF
                Next i
                For i = 0 To 49
                    .ErrorDate(i) = ErrorDate(i).Copy()
                Next i
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   初期設定データ構造体 "
    ''' <summary>
    ''' This form has InhabitableArea, WaterSensor_Flag and GasSensor_Flag where InitialSetting_tbl
    ''' has reserve bytes, and its Reserve2 is a single byte, not an array.
    ''' </summary>
    Public Structure Veltalor2_InitialSetting_tbl
        Dim Reserve1 As Byte
        Dim SensorCapacity As Byte
        Dim SolarBattelyCapa As Short
        Dim SettingDay As DateReserve_tbl
        <VBFixedArray(3)> Dim InhabitableArea As Byte()
        Dim OutsideGenerate_Flag As Byte
        Dim Reserve2 As Byte
        Dim OutSideGenerate_Capa As Short
        Dim WaterSensor_Flag As Byte
        Dim GasSensor_Flag As Byte
        Dim RegularCheckDisp_Flag As Byte
        Dim Reserve3 As Byte

        Sub Initialize()
            ReDim InhabitableArea(3)
        End Sub
        ''' <summary>
        ''' Carries SensorCapacity, SolarBattelyCapa, SettingDay, OutsideGenerate_Flag,
        ''' OutSideGenerate_Capa and RegularCheckDisp_Flag. Every reserve slot of the target
        ''' (Reserve1 to Reserve5, arrays included) gets &amp;HFF. InhabitableArea and the two
        ''' sensor flags are not carried.
        ''' </summary>
        Function Update() As InitialSetting_tbl
            Dim ret As New InitialSetting_tbl
            Call ret.Initialize()
            With ret
                .Reserve1 = &HFF
                .SensorCapacity = SensorCapacity
                .SolarBattelyCapa = SolarBattelyCapa
                .SettingDay = SettingDay.Copy
                Dim i As Integer
                For i = 0 To 3
                    .Reserve2(i) = &HFF
                Next
                .OutsideGenerate_Flag = OutsideGenerate_Flag
                .Reserve3 = &HFF
                .OutSideGenerate_Capa = OutSideGenerate_Capa
                For i = 0 To 1
                    .Reserve4(i) = &HFF
                Next
                .RegularCheckDisp_Flag = RegularCheckDisp_Flag
                .Reserve5 = &HFF
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   終端バージョン情報構造体     "
    ''' <summary>
    ''' Same layout as TermVersion_tbl.
    ''' </summary>
    Public Structure Veltalor2_TermVersion_tbl
        Dim TermEnd As Byte
        Dim TermKind As Byte
        <VBFixedArray(1)> Dim FrmVersion As Byte()
        Sub Initialize()
            ReDim FrmVersion(1)
        End Sub
        ''' <summary>
        ''' Carries all fields, FrmVersion included; unlike most converters here, it writes no
        ''' &amp;HFF.
        ''' </summary>
        Function Update() As TermVersion_tbl
            Dim ret As New TermVersion_tbl
            Call ret.Initialize()
            With ret
                .TermEnd = TermEnd
                .TermKind = TermKind
                Dim i As Integer
                For i = 0 To 1
                    .FrmVersion(i) = FrmVersion(i)
                Next
            End With


            Return ret
        End Function
    End Structure
#End Region
#Region "   無線送信対象機器情報構造体 "
    ''' <summary>
    ''' Same layout as Trancemit_tbl.
    ''' </summary>
    Public Structure Veltalor2_Trancemit_tbl
        Dim Model As Byte
        Dim SetiingState As Byte
        Dim ShortAddress As Short
        Dim AttachDevice As Byte
        <VBFixedArray(2)> Dim Reserve As Byte()
        Sub Initialize()
            ReDim Reserve(2)
        End Sub
        ''' <summary>
        ''' Carries the four fields and sets the target's three reserve bytes to &amp;HFF instead of
        ''' copying the source's Reserve.
        ''' </summary>
        Function Update() As Trancemit_tbl
            Dim ret As New Trancemit_tbl
            Call ret.Initialize()
            With ret
                .Model = Model
                .SetiingState = SetiingState
                .ShortAddress = ShortAddress
                .AttachDevice = AttachDevice
                Dim i As Integer
                For i = 0 To 2
                    .Reserve(i) = &HFF
                Next
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   入力属性設定構造体   "
    ''' <summary>
    ''' Gas and WaterService occupy two of the bytes that are reserve in InputAttributeSetting_tbl,
    ''' leaving a three-byte Reserve here.
    ''' </summary>
    Public Structure Veltalor2_InputAttributeSetting_tbl
        Dim Pawacon1 As Byte
        Dim Pawacon2 As Byte
        Dim EnhancingCT As Byte
        Dim Gas As Byte
        Dim WaterService As Byte
        <VBFixedArray(2)> Dim Reserve As Byte()

        Sub Initialize()
            ReDim Reserve(2)
        End Sub
        ''' <summary>
        ''' Copies the three shared bytes. The loop runs to 4 because it fills the target's
        ''' five-byte Reserve with &amp;HFF; Gas and WaterService are not carried.
        ''' </summary>
        Function Update() As InputAttributeSetting_tbl
            Dim ret As New InputAttributeSetting_tbl
            Call ret.Initialize()
            With ret
                .Pawacon1 = Pawacon1
                .Pawacon2 = Pawacon2
                .EnhancingCT = EnhancingCT
                Dim i As Integer
                For i = 0 To 4
                    .Reserve(i) = &HFF
                Next
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "　 各種設定構造体"
    ''' <summary>
    ''' Has water and gas scales, TV sound, display-change times and a CongratulationFlag that
    ''' SystemSetting_tbl lacks. It has no Contrast, showMode or ElectricPowerOffset.
    ''' </summary>
    Public Structure Veltalor2_SystemSetting_tbl
        Dim DispStyle As Byte
        Dim WallPaper As Byte
        Dim GenarateScall As Byte
        Dim ConsumptionScall As Byte
        Dim GraphDisplay As Byte
        Dim WaterScall As Byte
        Dim GasScall As Byte
        Dim BrightRegulation As Byte
        Dim BackRight_Action As Byte
        Dim BackRight_Time As Byte
        Dim Illumination As Byte
        Dim SellElectric_Scall As Byte
        Dim BuyElectric_Scall As Byte
        Dim Volume As Byte
        Dim TVSound_Flag As Byte
        Dim DisplayChange_Flag As Byte
        Dim DisplayChange_StartTime As Time_tbl
        Dim DiaplayChange_EndTime As Time_tbl
        Dim CongratulationFlag As Byte
        <VBFixedArray(2)> Dim Reserve As Byte()

        Sub Initialize()
            ReDim Reserve(2)
        End Sub
        ''' <summary>
        ''' Copies the twelve shared bytes and zeroes Contrast, showMode and ElectricPowerOffset.
        ''' Both target reserve arrays are filled with &amp;HFF. The fields found only in this
        ''' layout are not carried.
        ''' </summary>
        Function Update() As SystemSetting_tbl
            Dim ret As New SystemSetting_tbl
            Call ret.Initialize()
            With ret
                .DispStyle = DispStyle
                .WallPaper = WallPaper
                .GenarateScall = GenarateScall
                .ConsumptionScall = ConsumptionScall
                .GraphDisplay = GraphDisplay
                .BrightRegulation = BrightRegulation
                .BackRight_Action = BackRight_Action
                .BackRight_Time = BackRight_Time
                .Illumination = Illumination
                .SellElectric_Scall = SellElectric_Scall
                .BuyElectric_Scall = BuyElectric_Scall
                .Volume = Volume
                .Contrast = 0
                .showMode = 0
                Dim i As Integer
                For i = 0 To 1
                    .Reserve1(i) = &HFF
                Next i
                .ElectricPowerOffset = 0
                For i = 0 To 3
                    .Reserve2(i) = &HFF
                Next i
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   ＩＰ関連設定"
    ''' <summary>
    ''' Network settings as fixed four-byte arrays. It has no Update, and
    ''' Veltalor2_LatestSetting_tbl.Update does not pass it on, so none of these values reach
    ''' LatestSetting_tbl.
    ''' </summary>
    Public Structure Veltalor2_InternetSetting_tbl
        Dim DHCPServer_Flag As Byte
        <VBFixedArray(3)> Dim IPAddress As Byte()
        <VBFixedArray(3)> Dim SubnetMask As Byte()
        <VBFixedArray(3)> Dim DefaultGateway As Byte()
        <VBFixedArray(3)> Dim DNSServer As Byte()
        <VBFixedArray(3)> Dim ProxyServer As Byte()
        <VBFixedArray(2)> Dim Reserve As Byte()

        Sub Initialize()
            ReDim IPAddress(3)
            ReDim SubnetMask(3)
            ReDim DefaultGateway(3)
            ReDim DNSServer(3)
            ReDim ProxyServer(3)
            ReDim Reserve(2)
        End Sub
    End Structure
#End Region
#Region "   省エネ設定構造体   "
    ''' <summary>
    ''' Holds gas and water targets and records besides the electricity ones. No arrays, so no
    ''' Initialize.
    ''' </summary>
    Public Structure Veltalor2_EnergyConservationSetting_tbl
        Dim EleTargetValue As Short
        Dim GasTargetValue As Short
        Dim WaterTargetValue As Short
        Dim EleEventRecord As Byte
        Dim EleIdeaCount As Byte
        Dim EleInfoDisp_Flag As Byte
        Dim WaterEventRecord As Byte
        Dim WaterIdeaCount As Byte
        Dim WaterInfoDisp_Flag As Byte
        Dim GasEventRecord As Byte
        Dim GasIdeaCount As Byte
        Dim GasInfoDisp As Byte
        Dim Reserve As Byte

        ''' <summary>
        ''' Only EleTargetValue and the three Ele bytes are carried; both target reserve arrays
        ''' (four and seven bytes) get &amp;HFF, and the gas and water values are not carried.
        ''' </summary>
        Function Update() As EnergyConservationSetting_tbl
            Dim ret As New EnergyConservationSetting_tbl
            Call ret.Initialize()
            With ret
                .EleTargetValue = EleTargetValue
                Dim i As Integer
                For i = 0 To 3
                    .Reserve1(i) = &HFF
                Next i
                .EleEventRecord = EleEventRecord
                .EleIdeaCount = EleIdeaCount
                .EleInfoDisp_Flag = EleInfoDisp_Flag
                For i = 0 To 6
                    .Reserve2(i) = &HFF
                Next i
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   直近の加算値データ構造体   "
    ''' <summary>
    ''' Splits the space of the eight reserve bytes in LatestAdditionValue_tbl into three-byte water
    ''' and gas arrays and a two-byte Reserve.
    ''' </summary>
    Public Structure Veltalor2_LatestAdditionValue_tbl
        Dim AdditionGenerate As Integer
        Dim AdditionSellEle As Integer
        Dim AdditionBuyEle As Integer
        Dim AdditionOutSide_Generate As Integer
        <VBFixedArray(2)> Dim AdditionWater As Byte()
        <VBFixedArray(2)> Dim AdditionGas As Byte()

        <VBFixedArray(1)> Dim Reserve As Byte()
        Sub Initialize()
            ReDim AdditionWater(2)
            ReDim AdditionGas(2)
            ReDim Reserve(1)
        End Sub
        ''' <summary>
        ''' Carries the four Integer totals and fills the target's eight reserve bytes with
        ''' &amp;HFF; AdditionWater and AdditionGas are not carried.
        ''' </summary>
        Function Update() As LatestAdditionValue_tbl
            Dim ret As New LatestAdditionValue_tbl
            Call ret.Initialize()
            With ret
                .AdditionGenerate = AdditionGenerate
                .AdditionSellEle = AdditionSellEle
                .AdditionBuyEle = AdditionBuyEle
                .AdditionOutSide_Generate = AdditionOutSide_Generate
                Dim i As Integer
                For i = 0 To 7
                    .Reserve(i) = &HFF
                Next
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   直近の最大・最小データ保持構造体  "
#Region "      日毎のデータ"
    ''' <summary>
    ''' Has temperature and humidity extremes where LatestValueDay_tbl has a consumption peak. No
    ''' arrays, so Update needs no Initialize on either side.
    ''' </summary>
    Public Structure Veltalor2_LatestValueDay_tbl
        Dim PeakGenerate_Day As Short
        Dim PeakTime_Day As Time_tbl
        Dim MaxTemperature_Day As Byte
        Dim MinTemperature_Day As Byte
        Dim MaxHumidity_Day As Byte
        Dim MinHumidity_Day As Byte

        ''' <summary>
        ''' Copies the generation peak and its time, sets the consumption peak to 0 and both bytes
        ''' of its time to &amp;HFF. Temperature and humidity are not carried.
        ''' </summary>
        Function Update() As LatestValueDay_tbl
            Dim ret As New LatestValueDay_tbl
            With ret
                .PeakGenerate_Day = PeakGenerate_Day
                .PeakTime_Day = PeakTime_Day.Copy
                .PeakConsumption_Day = 0
                .PeakConsumptionTime.Hour = &HFF
                .PeakConsumptionTime.Minutes = &HFF
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "      月毎のデータ    "
    Public Structure Veltalor2_LatestValueMonth_tbl
        Dim PeakGenerate_Month As Short
        Dim PeakTime_Month As MonthDay_tbl
        Dim MaxTemperature_Month As Byte
        Dim MinTemperature_Month As Byte
        Dim AveHumidity As Byte
        Dim Reserve As Byte
        ''' <summary>
        ''' Copies the generation peak and its date, sets the consumption peak to 0 and its month
        ''' and day to &amp;HFF; the temperature and humidity bytes are not carried.
        ''' </summary>
        Function Update() As LatestValueMonth_tbl
            Dim ret As New LatestValueMonth_tbl
            With ret
                .PeakGenerate_Month = PeakGenerate_Month
                .PeakTime_Month = PeakTime_Month.Copy
                .PeakConsumption_Month = 0
                .PeakConsumptionDate.Month = &HFF
                .PeakConsumptionDate.Day = &HFF
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "      年毎のデータ     "
    Public Structure Veltalor2_LatestValueYear_tbl
        Dim PeakGenerate_Year As Short
        Dim PeakTime_Year As MonthDay_tbl
        Dim MaxTemperature_Year As Byte
        Dim MinTemperature_Year As Byte
        Dim AveHumidity As Byte
        Dim Reserve As Byte
        ''' <summary>
        ''' Same pattern as the monthly Update: generation peak copied, consumption peak 0, its date
        ''' &amp;HFF and &amp;HFF.
        ''' </summary>
        Function Update() As LatestValueYear_tbl
            Dim ret As New LatestValueYear_tbl
            With ret
                .PeakGenerate_Year = PeakGenerate_Year
                .PeakTime_Year = PeakTime_Year.Copy
                .PeakConsumption_Month = 0
                .PeakConsumptionDate.Month = &HFF
                .PeakConsumptionDate.Day = &HFF
            End With

            Return ret
        End Function
    End Structure
#End Region
#End Region
#Region "  一つ前の３０分間の加算量データ構造体"
    ''' <summary>
    ''' Three-byte water and gas amounts. It has no Update, and the NewMiddleFile Update methods do
    ''' not pass it on.
    ''' </summary>
    Public Structure Veltalor2_BeforeAddtionAmount_tbl
        <VBFixedArray(2)> Dim AdditionWaterAmount_HalrHour As Byte()
        <VBFixedArray(2)> Dim AdditionGasAmount_HalrHour As Byte()
        <VBFixedArray(1)> Dim Reserve As Byte()
        Sub Initialize()
            ReDim AdditionWaterAmount_HalrHour(2)
            ReDim AdditionGasAmount_HalrHour(2)
            ReDim Reserve(1)
        End Sub
    End Structure
#End Region
#Region "  直近の30分間隔ごとのデータ "
    ''' <summary>
    ''' Half-hour slot with temperature, humidity, water and gas bytes and a single Reserve byte. No
    ''' arrays, so an array of these needs only a ReDim.
    ''' </summary>
    Public Structure Veltalor2_Data30min_tbl
        Dim GenerateEle_HalfHour As Short
        Dim SellEle_HalfHour As Short
        Dim BuyEle_HalfHour As Short
        Dim OutSide_Generate_Day As Short
        Dim Temperature_HalfHour As Byte
        Dim Humidity_HalfHour As Byte
        Dim UseWater_HalfHour As Byte
        Dim UseGas_HalfHour As Byte

        Dim Reserve As Byte

        ''' <summary>
        ''' Carries the four Short readings, writes &amp;HFF into the target's two-byte Reserve, and
        ''' zeroes Operetion and ReceiveCount. The temperature, humidity, water and gas bytes are
        ''' not carried.
        ''' </summary>
        Function Update() As Data30min_tbl
            Dim ret As New Data30min_tbl
            Call ret.Initialize()
            With ret
                .GenerateEle_HalfHour = GenerateEle_HalfHour
                .SellEle_HalfHour = SellEle_HalfHour
                .BuyEle_HalfHour = BuyEle_HalfHour
                .OutSide_Generate_Day = OutSide_Generate_Day
                Dim i As Integer
                For i = 0 To 1
                    .Reserve(i) = &HFF
                Next
                .Operetion = 0
                .ReceiveCount = 0
            End With

            Return ret
        End Function
    End Structure
    ''' <summary>
    ''' Forty-eight Veltalor2_ slots (0 to 47). Each slot has no arrays, so the ReDim in Initialize
    ''' is all they need.
    ''' </summary>
    Public Structure Veltalor2_DayData30min_tbl
        <VBFixedArray(47)> Dim DayData30min As Veltalor2_Data30min_tbl()
        Sub Initialize()
            ReDim DayData30min(47)
        End Sub
        ''' <summary>
        ''' ret.Initialize allocates forty-eight target slots, each with its Reserve array, and each
        ''' is replaced by the converted slot.
        ''' </summary>
        Function Update() As DayData30min_tbl
            Dim ret As New DayData30min_tbl
            Call ret.Initialize()
            With ret
                Dim i As Integer
                For i = 0 To 47
                    .DayData30min(i) = DayData30min(i).Update
                Next
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   前日分の加算量データ "
    ''' <summary>
    ''' Integer totals followed by three-byte water and gas arrays and a two-byte Reserve.
    ''' </summary>
    Public Structure Veltalor2_AddtionAmount_DayBefore_tbl
        Dim AdditionGenerate_Day As Integer
        Dim AdditionSellEle_Day As Integer
        Dim AdditionBuyEle_Day As Integer
        Dim AdditionOutSide_Generate_Day As Integer
        <VBFixedArray(2)> Dim AdditionWater_Day As Byte()
        <VBFixedArray(2)> Dim AdditionGas_Day As Byte()
        <VBFixedArray(1)> Dim Reserve As Byte()

        Sub Initialize()
            ReDim AdditionWater_Day(2)
            ReDim AdditionGas_Day(2)
            ReDim Reserve(1)
        End Sub
        ''' <summary>
        ''' Carries the four Integer totals and fills all eight reserve bytes of the target with
        ''' &amp;HFF; the water and gas arrays are not carried.
        ''' </summary>
        Function Update() As AddtionAmount_DayBefore_tbl
            Dim ret As New AddtionAmount_DayBefore_tbl
            Call ret.Initialize()
            With ret
                .AdditionGenerate_Day = AdditionGenerate_Day
                .AdditionSellEle_Day = AdditionSellEle_Day
                .AdditionBuyEle_Day = AdditionBuyEle_Day
                .AdditionOutSide_Generate_Day = AdditionOutSide_Generate_Day
                Dim i As Integer
                For i = 0 To 7
                    .Reserve(i) = &HFF
                Next
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   直近３７日分の各種加算量データ "
#Region "      日毎データ"
    Public Structure Veltalor2_AddtionAmountDay_tbl
        ''' <summary>
        ''' Unpacked date. Update writes its Year, Month and Day through the packing properties of
        ''' AddtionAmountDay_tbl; its Reserve byte is not carried.
        ''' </summary>
        Dim [Date] As DateReserve_tbl
        Dim AdditionGenerate As Short
        Dim AdditionSellEle As Short
        Dim AdditionBuyEle As Short
        Dim AdditionOutSide_Generate As Short
        Dim PeakGenerate As Short
        Dim PeakTime As Time_tbl
        Dim MaxTemperature As Byte
        Dim MinTemperature As Byte
        Dim AveHumidity As Byte
        Dim EleAccumulationDiff As Byte
        Dim GasAccumulationDiff As Byte
        Dim WaterAccumulationDiff As Byte
        Dim AdditionWater As Short
        Dim AdditionGas As Short

        ''' <summary>
        ''' ret.Initialize must come before the date writes, because the packing setters ignore
        ''' writes unless Days has two elements. With [Date] = 24, 10, 15, the target's Days become
        ''' 49 and 79, as traced in AddtionAmountDay_tbl.
        ''' </summary>
        Function Update() As AddtionAmountDay_tbl
            Dim ret As New AddtionAmountDay_tbl
            Call ret.Initialize()
            With ret
                ' The Year setter keeps bit 0 of Days(0) and the Month setter keeps bits 7–1, so
                ' these three writes do not overwrite each other in any order.
                .Year = [Date].Year
                .Month = [Date].Month
                .Day = [Date].Day
                .AdditionGenerate = AdditionGenerate
                .AdditionSellEle = AdditionSellEle
                .AdditionBuyEle = AdditionBuyEle
                .AdditionOutSide_Generate = AdditionOutSide_Generate
                .PeakGenerate = PeakGenerate
                .PeakTime = PeakTime.Copy
                Dim i As Integer
                For i = 0 To 2
                    .Reserve1(i) = &HFF
                Next
                .EleAccumulationDiff = EleAccumulationDiff
                ' The source has no consumption peak, so it becomes 0 and its time &HFF:&HFF.
                ' Temperature, humidity, the gas and water differences, and AdditionWater and
                ' AdditionGas are not carried.
                .PeakConsumption_Day = 0
                .PeakConsumptionTime.Hour = &HFF
                .PeakConsumptionTime.Minutes = &HFF
                For i = 0 To 1
                    .Reserve2(i) = &HFF
                Next
            End With

            Return ret
        End Function
    End Structure
#End Region
#End Region
#Region "   １３ヶ月分の各種加算量データ   "
    ''' <summary>
    ''' Same shape as Veltalor2_AddtionAmount_DayBefore_tbl: Integer totals, water and gas arrays,
    ''' and a two-byte Reserve.
    ''' </summary>
    Public Structure Veltalor2_AddtionAmount_MonthBefore_tbl
        Dim AdditionGenerate_Day As Integer
        Dim AdditionSellEle_Day As Integer
        Dim AdditionBuyEle_Day As Integer
        Dim AdditionOutSide_Generate_Day As Integer
        <VBFixedArray(2)> Dim AdditionWater_Day As Byte()
        <VBFixedArray(2)> Dim AdditionGas_Day As Byte()
        <VBFixedArray(1)> Dim Reserve As Byte()
        Sub Initialize()
            ReDim AdditionWater_Day(2)
            ReDim AdditionGas_Day(2)
            ReDim Reserve(1)
        End Sub
        ''' <summary>
        ''' Carries the four totals and fills the target's eight reserve bytes with &amp;HFF.
        ''' </summary>
        Function Update() As AddtionAmount_MonthBefore_tbl
            Dim ret As New AddtionAmount_MonthBefore_tbl
            Call ret.Initialize()
            With ret
                .AdditionGenerate_Day = AdditionGenerate_Day
                .AdditionSellEle_Day = AdditionSellEle_Day
                .AdditionBuyEle_Day = AdditionBuyEle_Day
                .AdditionOutSide_Generate_Day = AdditionOutSide_Generate_Day
                Dim i As Integer
                For i = 0 To 7
                    .Reserve(i) = &HFF
                Next
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "       月毎各種データ"
    Public Structure Veltalor2_AddtionAmountMonth_tbl
        ''' <summary>
        ''' Year and month held as two plain bytes; Update packs them into the target's Years array.
        ''' </summary>
        Dim Years As YearMonth_tbl

        Dim AddtionGenerate As Short
        Dim AddtionSellEle As Short
        Dim AddtionBuyEle As Short
        Dim AdditionOutSide_Generate As Short
        Dim PeakGenerate As Short
        Dim PeakDays As MonthDay_tbl
        Dim MaxTemperature As Byte
        Dim MinTemperature As Byte
        Dim AveHumidity As Byte
        Dim Reserve As Byte

        Dim AddtionWater As Short
        Dim AddtionGas As Short

        Dim EleAccumulation As Short
        Dim GasAccumulation As Short
        Dim WaterAccumulation As Short

        ''' <summary>
        ''' Only Year and Month are written, so the packed day bits stay 0 from the fresh array.
        ''' Year 24 and month 10 give Years bytes 49 and 64.
        ''' </summary>
        Function Update() As AddtionAmountMonth_tbl
            Dim ret As New AddtionAmountMonth_tbl
            Call ret.Initialize()
            With ret
                .Year = Years.Year
                .Month = Years.Month
                .AddtionGenerate = AddtionGenerate
                .AddtionSellEle = AddtionSellEle
                .AddtionBuyEle = AddtionBuyEle
                .AdditionOutSide_Generate = AdditionOutSide_Generate
                .PeakGenerate = PeakGenerate
                .PeakDays = PeakDays.Copy
                Dim i As Integer
                For i = 0 To 7
                    .Reserve(i) = &HFF
                Next
                ' EleAccumulation is carried; GasAccumulation, WaterAccumulation, AddtionWater,
                ' AddtionGas and the temperature and humidity bytes are not. The consumption peak
                ' is set to 0 and its date to &HFF, &HFF.
                .EleAccumulation = EleAccumulation
                .PeakConsumption = 0
                .PeakConsumptionDays.Month = &HFF
                .PeakConsumptionDays.Day = &HFF
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   合計増減データ  "
    ''' <summary>
    ''' Four electric differences plus WaterDeff and GasDeff, with no reserve array.
    ''' </summary>
    Public Structure Veltalor2_TotalDelta_tbl
        Dim GenerateDeff As Integer
        Dim SellEleDeff As Integer
        Dim BuyEleDeff As Integer
        Dim OutSideEleDeff As Integer
        Dim WaterDeff As Integer
        Dim GasDeff As Integer
        ''' <summary>
        ''' Carries the four electric differences and fills the target's eight reserve bytes with
        ''' &amp;HFF; WaterDeff and GasDeff are not carried.
        ''' </summary>
        Function Update() As TotalDelta_tbl
            Dim ret As New TotalDelta_tbl
            Call ret.Initialize()
            With ret
                .GenerateDeff = GenerateDeff
                .SellEleDeff = SellEleDeff
                .BuyEleDeff = BuyEleDeff
                .OutSideEleDeff = OutSideEleDeff
                Dim i As Integer
                For i = 0 To 7
                    .Reserve(i) = &HFF
                Next i
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   直近の電力データ "
    ''' <summary>
    ''' Unlike LatestSetting_tbl it has InternetSetting and VertualNaviSetting and no reserve
    ''' arrays; the target's Reserve1 and Reserve2 are produced by Update.
    ''' </summary>
    Public Structure Veltalor2_LatestSetting_tbl
        Dim LatestDay As DateTime_tbl
        Dim ManagementData As Veltalor2_ManagementData_tbl
        Dim OperateState As Veltalor2_OperateState_tbl
        Dim CalibrationValue As Veltalor2_CalibrationValue_tbl
        Dim PastError As Veltalor2_PastError_tbl
        Dim InitialSetting As Veltalor2_InitialSetting_tbl
        <VBFixedArray(5)> Dim TermVersion As Veltalor2_TermVersion_tbl()
        <VBFixedArray(1)> Dim Trancemit As Veltalor2_Trancemit_tbl()
        Dim InputAttributeSetting As Veltalor2_InputAttributeSetting_tbl
        Dim SystemSetting As Veltalor2_SystemSetting_tbl
        Dim InternetSetting As Veltalor2_InternetSetting_tbl
        Dim EnergyConservationSetting As Veltalor2_EnergyConservationSetting_tbl
        Dim VertualNaviSetting As Veltalor2_VertualNaviSetting_tbl


        ''' <summary>
        ''' Initializes the children that have arrays, including InternetSetting.
        ''' EnergyConservationSetting, CalibrationValue, LatestDay and VertualNaviSetting hold none
        ''' and need no call.
        ''' </summary>
        Sub Initialize()
            ManagementData.Initialize()
            OperateState.Initialize()
            PastError.Initialize()
            InitialSetting.Initialize()
            ReDim TermVersion(5)
            Dim i As Integer
            For i = 0 To 5
                TermVersion(i).Initialize()
            Next
            ReDim Trancemit(1)
            For i = 0 To 1
                Trancemit(i).Initialize()
            Next
            InputAttributeSetting.Initialize()
            SystemSetting.Initialize()
            InternetSetting.Initialize()
        End Sub
        ''' <summary>
        ''' Converts each child through its own Update. LatestDay is copied unchanged, and the
        ''' target's twenty-four Reserve1 and eight Reserve2 bytes are set to &amp;HFF.
        ''' InternetSetting and VertualNaviSetting have no counterpart in LatestSetting_tbl and are
        ''' not carried.
        ''' </summary>
        Function Update() As LatestSetting_tbl
            Dim ret As New LatestSetting_tbl
            Call ret.Initialize()
            With ret
                .LatestDay = LatestDay.Copy
                .ManagementData = ManagementData.Update
                .OperateState = OperateState.Update
                .CalibrationValue = CalibrationValue.Update
                .PastError = PastError.Update
                .InitialSetting = InitialSetting.Update
                Dim i As Integer
                For i = 0 To 5
                    .TermVersion(i) = TermVersion(i).Update
                Next i
                For i = 0 To 1
                    .Trancemit(i) = Trancemit(i).Update
                Next
                .InputAttributeSetting = InputAttributeSetting.Update
                .SystemSetting = SystemSetting.Update
                For i = 0 To 23
                    .Reserve1(i) = &HFF
                Next i
                .EnergyConservationSetting = EnergyConservationSetting.Update
                For i = 0 To 7
                    .Reserve2(i) = &HFF
                Next i

            End With
            Return ret
        End Function
    End Structure
#End Region
#Region "   直近の各種最大・最小データ構造体  "
    ''' <summary>
    ''' Veltalor2_ totals and peaks; only LatestAdditionValue has arrays, so Initialize calls only
    ''' it.
    ''' </summary>
    Public Structure Veltalor2_LatestValue_table
        Dim LatestAdditionValue As Veltalor2_LatestAdditionValue_tbl
        Dim LatestValueDay As Veltalor2_LatestValueDay_tbl
        Dim LatestValueMonth As Veltalor2_LatestValueMonth_tbl
        Dim LatestValueYear As Veltalor2_LatestValueYear_tbl
        Sub Initialize()
            LatestAdditionValue.Initialize()
        End Sub
        ''' <summary>
        ''' Converts the four members through their Update methods. The result's peak-consumption
        ''' fields come out as 0 with &amp;HFF dates and times.
        ''' </summary>
        Function Update() As LatestValue_table
            Dim ret As New LatestValue_table
            Call ret.Initialize()
            With ret
                .LatestAdditionValue = LatestAdditionValue.Update
                .LatestValueDay = LatestValueDay.Update
                .LatestValueMonth = LatestValueMonth.Update
                .LatestValueYear = LatestValueYear.Update
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   年度毎３０分ベースの電力データ構造体  "
    ''' <summary>
    ''' 366 Veltalor2_ days (0 to 365). Each day's Initialize allocates its forty-eight slots.
    ''' </summary>
    Public Structure Veltalor2_YearData30min_tbl
        <VBFixedArray(365)> Dim YearData30min As Veltalor2_DayData30min_tbl()
        Sub Initialize()
            ReDim YearData30min(365)
            Dim i As Integer
            For i = 0 To 365
                YearData30min(i).Initialize()
            Next i
        End Sub
        ''' <summary>
        ''' Converts day by day. ret.Initialize first builds 17,568 target slots, each of which is
        ''' then replaced by a converted slot.
        ''' </summary>
        Function Update() As YearData30min_tbl
            Dim ret As New YearData30min_tbl
            Call ret.Initialize()
            With ret
                Dim i As Integer
                For i = 0 To 365
                    .YearData30min(i) = YearData30min(i).Update()
                Next
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   年度毎各種加算量データ構造体 "
    ''' <summary>
    ''' 366 Veltalor2_ day entries. They hold no arrays, so the ReDim is enough.
    ''' </summary>
    Public Structure Veltalor2_YearData1day_tbl
        <VBFixedArray(365)> Dim YearData1day As Veltalor2_AddtionAmountDay_tbl()
        Sub Initialize()
            ReDim YearData1day(365)
        End Sub
        ''' <summary>
        ''' Each source entry becomes a packed AddtionAmountDay_tbl. ret.Initialize has already
        ''' allocated every entry's Days array, but the converted entry replaces it.
        ''' </summary>
        Function Update() As YearData1Day_tbl
            Dim ret As New YearData1Day_tbl
            Call ret.Initialize()
            With ret
                Dim i As Integer
                For i = 0 To 365
                    .YearData1Day(i) = YearData1day(i).Update()
                Next
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   年度毎各種データ構造体  "
    ''' <summary>
    ''' Twelve Veltalor2_ month entries without arrays.
    ''' </summary>
    Public Structure Veltalor2_YearData1year_tbl
        <VBFixedArray(11)> Dim YearData1year As Veltalor2_AddtionAmountMonth_tbl()
        Sub Initialize()
            ReDim YearData1year(11)
        End Sub
        ''' <summary>
        ''' Converts each month. Each result carries the packed year and month, with day bits 0.
        ''' </summary>
        Function Update() As YearData1year_tbl
            Dim ret As New YearData1year_tbl
            Call ret.Initialize()
            With ret
                Dim i As Integer
                For i = 0 To 11
                    .YearData1year(i) = YearData1year(i).Update()
                Next
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   リニューアル後の中間ファイル１構造体  "
    ''' <summary>
    ''' Top-level Veltalor2_ record with the same history sizes as NewMiddleFile1_tbl: 1,680 slots,
    ''' 400 day entries and sixty month entries. It also has BeforeAddtionAmount and Total30Delta,
    ''' and no PanId, Fw, Ch, LCD or LanMacAddr fields.
    ''' </summary>
    Public Structure Veltalor2_NewMiddleFile1_tbl
        Dim LatestSetting As Veltalor2_LatestSetting_tbl
        Dim LatestValue As Veltalor2_LatestValue_table
        Dim BeforeAddtionAmount As Veltalor2_BeforeAddtionAmount_tbl
        '３１日前～３５日前までの３０分ベースのデータを格納
        Dim EEPROMAddress As Integer
        <VBFixedArray(1679)> Dim DayData_35Day As Veltalor2_Data30min_tbl()
        Dim AddtionAmount_DayBefore As Veltalor2_AddtionAmount_DayBefore_tbl
        <VBFixedArray(399)> Dim AddtionAmount_13Mon As Veltalor2_AddtionAmountDay_tbl()
        Dim AddtionAmount_MonthBefore As Veltalor2_AddtionAmount_MonthBefore_tbl
        <VBFixedArray(59)> Dim AddtionAmount_5Year As Veltalor2_AddtionAmountMonth_tbl()
        Dim Latest30minDate As DateTimeRese_tbl
        Dim Total30Delta As Veltalor2_Total30Delta_tbl
        Dim TotalDeltaDay As Veltalor2_TotalDelta_tbl
        Dim ToataDeltaMonth As Veltalor2_TotalDelta_tbl

        ''' <summary>
        ''' Allocates only arrays that exist. The slot, day and month element types here hold no
        ''' arrays, and the two TotalDelta fields and Total30Delta hold none either, so they need no
        ''' Initialize.
        ''' </summary>
        Sub Initialize()
            LatestSetting.Initialize()
            LatestValue.Initialize()
            BeforeAddtionAmount.Initialize()
            '３１日前～３５日前までの３０分ベースのデータを格納
            ReDim DayData_35Day(1679)
            AddtionAmount_DayBefore.Initialize()
            ReDim AddtionAmount_13Mon(399)
            AddtionAmount_MonthBefore.Initialize()
            ReDim AddtionAmount_5Year(59)
            Latest30minDate.Initialize()


        End Sub
        ''' <summary>
        ''' Converts every member through its Update, copies EEPROMAddress and Latest30minDate
        ''' unchanged, and zeroes the fields this layout lacks. BeforeAddtionAmount and Total30Delta
        ''' are not carried into the result.
        ''' </summary>
        Function Update() As NewMiddleFile1_tbl
            Dim ret As New NewMiddleFile1_tbl
            Call ret.Initialize()
            With ret
                .LatestSetting = LatestSetting.Update
                .LatestValue = LatestValue.Update
                '３１日前～３５日前までの３０分ベースのデータを格納
                .EEPROMAddress = EEPROMAddress
                Dim i As Integer
                For i = 0 To 1679
                    .DayData_35Day(i) = DayData_35Day(i).Update
                Next i

                .AddtionAmount_DayBefore = AddtionAmount_DayBefore.Update()
                For i = 0 To 399
                    .AddtionAmount_13Mon(i) = AddtionAmount_13Mon(i).Update()
                Next
                .AddtionAmount_MonthBefore = AddtionAmount_MonthBefore.Update()
                For i = 0 To 59
                    .AddtionAmount_5Year(i) = AddtionAmount_5Year(i).Update()
                Next
                .Latest30minDate = Latest30minDate.Copy()
                .TotalDeltaDay = TotalDeltaDay.Update()
                .ToataDeltaMonth = ToataDeltaMonth.Update()
                Dim j As Integer
                ' ret.Initialize already made PanId and LanMacAddr zero-filled; these loops write
                ' the zeros explicitly.
                For j = 0 To 15
                    .PanId(j) = 0
                Next j
                .Fw = 0
                .Ch = 0
                .LcdCalibVal = 0
                .LcdContrast = 0
                For j = 0 To 3
                    .LanMacAddr(j) = 0
                Next
            End With

            Return ret
        End Function
    End Structure
#End Region
#Region "   リニューアル後の中間ファイル２構造体   "
    ''' <summary>
    ''' Per-year Veltalor2_ record: fifty-one entries each of half-hour years, day years and month
    ''' years, plus BeforeAddtionAmount and Total30Delta.
    ''' </summary>
    Public Structure Veltalor2_NewMiddleFile2_tbl
        Dim LatestSetting As Veltalor2_LatestSetting_tbl
        Dim LatestValue As Veltalor2_LatestValue_table
        Dim BeforeAddtionAmount As Veltalor2_BeforeAddtionAmount_tbl
        '登録年～登録年のの３０分ベースのデータを格納
        Dim EEPROMAddress As Integer
        <VBFixedArray(50)> Dim Data30min As Veltalor2_YearData30min_tbl()
        Dim AddtionAmount_DayBefore As Veltalor2_AddtionAmount_DayBefore_tbl
        <VBFixedArray(50)> Dim YearData1day As Veltalor2_YearData1day_tbl()
        Dim AddtionAmount_MonthBefore As Veltalor2_AddtionAmount_MonthBefore_tbl
        <VBFixedArray(50)> Dim YearData1year As Veltalor2_YearData1year_tbl()
        Dim Latest30minDate As DateTimeRese_tbl

        Dim Total30Delta As Veltalor2_Total30Delta_tbl

        Dim TotalDeltaDay As Veltalor2_TotalDelta_tbl
        Dim ToataDeltaMonth As Veltalor2_TotalDelta_tbl

        ''' <summary>
        ''' Every year entry's Initialize runs, so each Veltalor2_ day gets its forty-eight slots.
        ''' That is 51 × 366 × 48 = 895,968 slots, none with an array of its own.
        ''' </summary>
        Sub Initialize()
            LatestSetting.Initialize()
            LatestValue.Initialize()
            BeforeAddtionAmount.Initialize()
            '登録年～登録年のの３０分ベースのデータを格納
            '３０分ベースのデータを格納
            ReDim Data30min(50)
            Dim i As Integer
            For i = 0 To 50
                Data30min(i).Initialize()
            Next i
            AddtionAmount_DayBefore.Initialize()
            ReDim YearData1day(50)
            For i = 0 To 50
                YearData1day(i).Initialize()
            Next
            AddtionAmount_MonthBefore.Initialize()
            ReDim YearData1year(50)
            For i = 0 To 50
                YearData1year(i).Initialize()
            Next
            Latest30minDate.Initialize()
        End Sub
        ''' <summary>
        ''' The target's Initialize allocates about 896 thousand slots, each with a two-byte array,
        ''' before conversion starts. Conversion then replaces each with a slot from
        ''' Veltalor2_Data30min_tbl.Update, so both records are in memory at once.
        ''' </summary>
        Function Update() As NewMiddleFile2_tbl
            Dim ret As New NewMiddleFile2_tbl
            Call ret.Initialize()
            With ret
                .LatestSetting = LatestSetting.Update
                .LatestValue = LatestValue.Update
                .EEPROMAddress = EEPROMAddress
                Dim i As Integer
                For i = 0 To 50
                    .Data30min(i) = Data30min(i).Update
                Next i

                .AddtionAmount_DayBefore = AddtionAmount_DayBefore.Update()
                For i = 0 To 50
                    .YearData1day(i) = YearData1day(i).Update()
                Next
                .AddtionAmount_MonthBefore = AddtionAmount_MonthBefore.Update()
                For i = 0 To 50
                    .YearData1year(i) = YearData1year(i).Update()
                Next
                .Latest30minDate = Latest30minDate.Copy()
                .TotalDeltaDay = TotalDeltaDay.Update()
                .ToataDeltaMonth = ToataDeltaMonth.Update()
                Dim j As Integer
                For j = 0 To 15
                    .PanId(j) = 0
                Next j
                .Fw = 0
                .Ch = 0
                .LcdCalibVal = 0
                .LcdContrast = 0
                For j = 0 To 3
                    .LanMacAddr(j) = 0
                Next
            End With

            Return ret
        End Function
    End Structure
#End Region
#End Region
    ''' <summary>
    ''' Water and gas differences only. No Update exists, and the NewMiddleFile Update methods do
    ''' not pass it on.
    ''' </summary>
    Public Structure Veltalor2_Total30Delta_tbl
        Dim WaterDeff As Integer
        Dim GasDeff As Integer
    End Structure
    ''' <summary>
    ''' Eight byte settings without arrays. Veltalor2_LatestSetting_tbl.Update does not carry them
    ''' into LatestSetting_tbl.
    ''' </summary>
    Public Structure Veltalor2_VertualNaviSetting_tbl
        Dim VertualNavi_Flag As Byte
        Dim PseudoSolarbattery_Azimuth As Byte
        Dim PseudoSolarbattery_Angle As Byte
        Dim VirtualRoof_Azimuth As Byte
        Dim VirtualRoof_Angle As Byte
        Dim SidesArrangement_Flag As Byte
        Dim CurrentValue As Byte
        Dim BasicOffset As Byte
    End Structure
#End Region

End Module
