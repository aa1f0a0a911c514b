''' <summary>
''' Exports the data held in a NewMiddleFile1_tbl to a CSV file through VeltalorTextWriter, either
''' in a maintenance layout that adds device settings and diagnostic rows or in a plainer layout
''' that starts with a title line. SaveCSVFile is the only public entry point. It checks the stored
''' operating dates, then writes sections in a fixed order, each switched by its own flag: a
''' settings header, a grid of half-hour values over 35 days, per-day totals, per-month totals and a
''' closing diagnostic block. The private Delta and MonthDelta classes each hold one day or one
''' month of totals, so stored records and a figure computed for the current day or month can be
''' merged by date and sorted. mf1 is passed ByRef and some of its fields are normalized while
''' writing, so the caller sees those changes; failures during writing end in a message box and a
''' False result.
''' </summary>
Public Module basCreateCSV
    ''' <summary>
    ''' One day of totals: four raw counters plus peak data. Instances come from each stored
    ''' mf1.AddtionAmount_13Mon record and from the figures computed for today, and are then merged
    ''' by Date. Sorting relies on the comparison members below, which order by Date alone.
    ''' </summary>
    Private Class Delta
        Implements IComparable(Of Delta)
        Implements IComparable

        Public [Date] As Date
        Public Generated As Integer
        Public Sold As Integer
        Public Buyed As Integer
        Public OutsideGenerated As Integer
        ''' <summary>
        ''' Derived on every read, so it reflects any counters added in later by the merge loop. For
        ''' example, Generated 100, Sold 40, Buyed 30 and OutsideGenerated 5 give 100 - 40 + 30 + 5
        ''' = 95.
        ''' </summary>
        Public ReadOnly Property Used As Integer
            Get
                Return Me.Generated - Me.Sold + Me.Buyed + Me.OutsideGenerated
            End Get
        End Property
        Public PeakHatuden As Integer
        Public PeakHatudenTime As Time_tbl
        ''' <summary>
        ''' Kept as a raw byte; the per-day writer reinterprets it as signed, so a stored 200 prints
        ''' as -56.
        ''' </summary>
        Public Syoene As Byte
        Public PeakSyouhi As Integer
        Public PeakSyouhiTime As Time_tbl

        ''' <summary>
        ''' Copies each argument into its field with no validation or scaling; raw units are kept,
        ''' and division into display units happens only when the row is written.
        ''' </summary>
        Public Sub New(ByVal [date] As Date, ByVal generated As Integer, ByVal sold As Integer, ByVal buyed As Integer, ByVal outsideGenerated As Integer, ByVal peakhatuden As Integer, _
                        ByVal peakhatudentime As Time_tbl, ByVal syoene As Byte, ByVal peaksyouhi As Integer, ByVal peaksyouhitime As Time_tbl)

            Me.Date = [date]
            Me.Generated = generated
            Me.Sold = sold
            Me.Buyed = buyed
            Me.OutsideGenerated = outsideGenerated
            Me.PeakHatuden = peakhatuden
            Me.PeakHatudenTime = peakhatudentime
            Me.Syoene = syoene
            Me.PeakSyouhi = peaksyouhi
            Me.PeakSyouhiTime = peaksyouhitime
        End Sub
        ''' <summary>
        ''' Field-by-field copy, so the merge loop can add into the copy without touching the entry
        ''' in the source list. baseObject must not be Nothing, because every field is read from it.
        ''' </summary>
        Public Sub New(ByVal baseObject As Delta)
            Me.Date = baseObject.Date
            Me.Generated = baseObject.Generated
            Me.Sold = baseObject.Sold
            Me.Buyed = baseObject.Buyed
            Me.OutsideGenerated = baseObject.OutsideGenerated
            Me.PeakHatuden = baseObject.PeakHatuden
            Me.PeakHatudenTime = baseObject.PeakHatudenTime
            Me.Syoene = baseObject.Syoene
            Me.PeakSyouhi = baseObject.PeakSyouhi
            Me.PeakSyouhiTime = baseObject.PeakSyouhiTime
        End Sub

        ''' <summary>
        ''' Any argument that is not a Delta throws ArgumentException. Nothing throws as well,
        ''' because TypeOf Nothing Is Delta is False, whereas the typed overload ranks Nothing below
        ''' this instance instead.
        ''' </summary>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
            If (TypeOf obj Is Delta) Then
                Return CompareTo(CType(obj, Delta))
            End If
            Throw New ArgumentException()
        End Function
        ''' <summary>
        ''' Orders by Date only, so List.Sort puts rows oldest first. Two rows with the same Date
        ''' compare equal, and merging one row per date before sorting leaves no such ties.
        ''' </summary>
        Public Function CompareTo(ByVal other As Delta) As Integer Implements System.IComparable(Of Delta).CompareTo
            If other Is Nothing Then
                Return 1
            End If
            Return Me.Date.CompareTo(other.Date)
        End Function
    End Class

    ''' <summary>
    ''' Month counterpart of Delta, with the same four counters and the same derived Used. Its peak
    ''' positions are MonthDay_tbl values, and an integer SyoeneMokuhyou takes the place of the
    ''' Syoene byte. Every construction in this module passes day 1, so each Date is the first of
    ''' its month.
    ''' </summary>
    Private Class MonthDelta
        Implements IComparable(Of MonthDelta)
        Implements IComparable

        Public [Date] As Date
        Public Generated As Integer
        Public Sold As Integer
        Public Buyed As Integer
        Public OutsideGenerated As Integer
        ''' <summary>
        ''' Same formula as Delta.Used, applied to monthly totals: for example 3000 - 1200 + 800 + 0
        ''' gives 2600.
        ''' </summary>
        Public ReadOnly Property Used As Integer
            Get
                Return Me.Generated - Me.Sold + Me.Buyed + Me.OutsideGenerated
            End Get
        End Property
        Public PeakHatuden As Integer
        Public PeakHatudenTime As MonthDay_tbl
        Public SyoeneMokuhyou As Integer
        Public PeakSyouhi As Integer
        Public PeakSyouhiDate As MonthDay_tbl

        ''' <summary>
        ''' Stores raw values only; when written, PeakHatuden is divided by 10 and PeakSyouhi by
        ''' 100.
        ''' </summary>
        Public Sub New(ByVal [date] As Date, ByVal generated As Integer, ByVal sold As Integer, ByVal buyed As Integer, ByVal outsideGenerated As Integer, ByVal peakhatuden As Integer, _
                        ByVal peakhatudentime As MonthDay_tbl, ByVal syoenemokuhyou As Integer, ByVal peaksyouhi As Integer, ByVal peaksyouhidate As MonthDay_tbl)

            Me.Date = [date]
            Me.Generated = generated
            Me.Sold = sold
            Me.Buyed = buyed
            Me.OutsideGenerated = outsideGenerated
            Me.PeakHatuden = peakhatuden
            Me.PeakHatudenTime = peakhatudentime
            Me.SyoeneMokuhyou = syoenemokuhyou
            Me.PeakSyouhi = peaksyouhi
            Me.PeakSyouhiDate = peaksyouhidate
        End Sub
        ''' <summary>
        ''' Gives the merge loop its own object to add into, leaving the source list entry
        ''' unchanged; baseObject must not be Nothing.
        ''' </summary>
        Public Sub New(ByVal baseObject As MonthDelta)
            Me.Date = baseObject.Date
            Me.Generated = baseObject.Generated
            Me.Sold = baseObject.Sold
            Me.Buyed = baseObject.Buyed
            Me.OutsideGenerated = baseObject.OutsideGenerated
            Me.PeakHatuden = baseObject.PeakHatuden
            Me.PeakHatudenTime = baseObject.PeakHatudenTime
            Me.SyoeneMokuhyou = baseObject.SyoeneMokuhyou
            Me.PeakSyouhi = baseObject.PeakSyouhi
            Me.PeakSyouhiDate = baseObject.PeakSyouhiDate
        End Sub

        ''' <summary>
        ''' Only MonthDelta can be compared; any other object raises ArgumentException.
        ''' </summary>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
            ' Nothing also falls through to the throw, because it is not a MonthDelta.
            If (TypeOf obj Is MonthDelta) Then
                Return CompareTo(CType(obj, MonthDelta))
            End If
            Throw New ArgumentException()
        End Function
        Public Function CompareTo(ByVal other As MonthDelta) As Integer Implements System.IComparable(Of MonthDelta).CompareTo
            ' Nothing sorts before every MonthDelta.
            If other Is Nothing Then
                Return 1
            End If
            ' Equal months compare as 0; the merge loop keeps one row per month before Sort, so no
            ' ties reach it.
            Return Me.Date.CompareTo(other.Date)
        End Function
    End Class

    ''' <summary>
    ''' Writes the export to savePath and returns True on success. It returns False without opening
    ''' a file when a stored operating date has a zero month or day, and returns False after showing
    ''' the exception message when anything fails during writing. mf1 is ByRef because the method
    ''' may overwrite its start date, ElectricPowerOffset and ReceiveCount entries. Each of the
    ''' three optional flags drops one data section. forMaintenance adds the settings header, the
    ''' flag rows and the closing diagnostics, and leaves out the title line.
    ''' </summary>
    Public Function SaveCSVFile(ByVal savePath As String, _
                                ByRef mf1 As NewMiddleFile1_tbl, _
                                ByVal forMaintenance As Boolean, _
                                Optional ByVal outputDailyData As Boolean = True, _
                                Optional ByVal outputMonthlyData As Boolean = True, _
                                Optional ByVal outputYearlyData As Boolean = True) As Boolean

        ' Scratch text shared by every Select Case below; each branch sets it before the
        ' WriteLinePair call that reads it.
        Dim strDisp As String = ""

        ' A zero month or day marks an unset date and would make New Date throw, so the export
        ' stops here with a message before any file is opened.
        If mf1.LatestSetting.OperateState.OparateStartDate.Month = 0 OrElse _
            mf1.LatestSetting.OperateState.OparateStartDate.Day = 0 OrElse _
            mf1.LatestSetting.OperateState.LastOperateDate.Month = 0 OrElse _
            mf1.LatestSetting.OperateState.LastOperateDate.Day = 0 Then

            MessageBox.Show(My.Resources.ID_ERROR_MSG_CREATE_CSV, My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        ' The code adds 1995 to the stored year, so a stored 25 becomes 2020. These constructions
        ' sit outside the Try, so a month above 12 or a day past the end of its month throws to
        ' the caller instead of reaching the message box.
        Dim optStartDay As Date = New Date(mf1.LatestSetting.OperateState.OparateStartDate.Year + 1995, _
                                           mf1.LatestSetting.OperateState.OparateStartDate.Month, _
                                           mf1.LatestSetting.OperateState.OparateStartDate.Day)
        Dim optLastDay As Date = New Date(mf1.LatestSetting.OperateState.LastOperateDate.Year + 1995, _
                                          mf1.LatestSetting.OperateState.LastOperateDate.Month, _
                                          mf1.LatestSetting.OperateState.LastOperateDate.Day)

        ' A start date later than the last date is not fatal: a warning is shown, the start is
        ' clamped to the last date and the export goes on.
        If optStartDay > optLastDay Then
            MessageBox.Show("表示機内にメモリされている運転開始年月日が最終運転年月日と逆転しているため、電力データを完全に保存できません。", My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' The start date inside mf1 is overwritten as well, and since mf1 is ByRef the caller
            ' keeps the corrected value; the maintenance header below prints that corrected date.
            optStartDay = optLastDay

            '運転開始日も、運転最後日に置き換え
            mf1.LatestSetting.OperateState.OparateStartDate = mf1.LatestSetting.OperateState.LastOperateDate
        End If

        ' Declared outside the Try so the Finally block can close it when a write throws; Nothing
        ' means either that no file was opened or that it was already closed.
        Dim object_CSV As VeltalorTextWriter = Nothing
        Try
            ' Opening the writer inside the Try means a bad path or a locked file ends in the
            ' Catch message and a False result.
            object_CSV = New VeltalorTextWriter(savePath)

            'ヘッダ出力
            If (forMaintenance) Then
                ' Maintenance header. Each WriteLinePair call pairs a resource label with a value,
                ' here passed through a composite format whose {1:00} pads the second version byte
                ' to two digits, so bytes 1 and 5 read Ver.1.05.
                object_CSV.WriteLinePair(My.Resources.ID_CSV_EEPROMVER, "Ver.{0}.{1:00}", mf1.LatestSetting.ManagementData.EEPROMVersion(0), mf1.LatestSetting.ManagementData.EEPROMVersion(1))
                ' Each CheckCoad byte is turned into a character with Chr, and the two characters
                ' are written side by side.
                object_CSV.WriteLinePair(My.Resources.ID_CSV_CHECKCOAD, "{0}{1}", Chr(mf1.LatestSetting.OperateState.CheckCoad(0)), Chr(mf1.LatestSetting.OperateState.CheckCoad(1)))
                ' Written after the inversion check, so when the stored pair was reversed this
                ' shows the replaced start date.
                object_CSV.WriteLinePair(My.Resources.ID_CSV_OPERATESTART_DAY, mf1.LatestSetting.OperateState.OparateStartDate)
                object_CSV.WriteLinePair(My.Resources.ID_CSV_LASTOPERATION_DAY, mf1.LatestSetting.OperateState.LastOperateDate)
                object_CSV.WriteLinePair(My.Resources.ID_CSV_RECV_PROBABILITY, "{0}%", mf1.LatestSetting.OperateState.ReceptionProbability)
                ' WriteLinePairAlt receives a field followed by two resource texts and picks one
                ' of them by that field's value; the same call shape repeats for each on/off style
                ' setting below.
                object_CSV.WriteLinePairAlt(My.Resources.ID_CSV_DEMODATA, mf1.LatestSetting.OperateState.Demo, My.Resources.ID_CSV_OFF, My.Resources.ID_CSV_ON)
                object_CSV.WriteLinePairAlt(My.Resources.ID_CSV_PARENTS_SELECT, mf1.LatestSetting.OperateState.Parents, My.Resources.ID_CSV_PARENTS, My.Resources.ID_CSV_CHILD)
                object_CSV.WriteLinePairAlt(My.Resources.ID_CSV_CHILD_DISPLAY, mf1.LatestSetting.OperateState.IndicateRelay, My.Resources.ID_CSV_RERAY_EXIST, My.Resources.ID_CSV_RERAY_NONE)
                object_CSV.WriteLinePairAlt(My.Resources.ID_CSV_GENESTART_EVENT_FLAG, mf1.LatestSetting.OperateState.GenerateStart_Record, My.Resources.ID_CSV_NO_BIGINING, My.Resources.ID_CSV_BIGINING)
                object_CSV.WriteLinePairAlt(My.Resources.ID_CSV_GENEEND_EVENT_FLAG, mf1.LatestSetting.OperateState.GenerateEnd_Record, My.Resources.ID_CSV_NO_BIGINING, My.Resources.ID_CSV_BIGINING)
                object_CSV.WriteLinePairAlt(My.Resources.ID_CSV_GENEANNI_EVENT_FLAG, mf1.LatestSetting.OperateState.GenerateAnniversary_Record, My.Resources.ID_CSV_NO_BIGINING, My.Resources.ID_CSV_BIGINING)
                object_CSV.WriteLinePairAlt(My.Resources.ID_CSV_ADDTION_CONG, mf1.LatestSetting.OperateState.AdditionGenerateArrive_Record, My.Resources.ID_CSV_NO_BIGINING, My.Resources.ID_CSV_BIGINING)
                object_CSV.WriteLinePairAlt(My.Resources.ID_CSV_CHILD_INIT_FLAG, mf1.LatestSetting.OperateState.ChildInitEndFlag, My.Resources.ID_CSV_OFF, My.Resources.ID_CSV_ON)
                object_CSV.WriteLine()

                ' Calibration block: the four touch-panel adjustment values are written exactly as
                ' stored.
                object_CSV.WriteLine(My.Resources.ID_CSV_CALIBRATION)
                object_CSV.WriteLinePair(My.Resources.ID_CSV_TOUCHPANEL_1, mf1.LatestSetting.CalibrationValue.TPanelAdjustment_1)
                object_CSV.WriteLinePair(My.Resources.ID_CSV_TOUCHPANEL_2, mf1.LatestSetting.CalibrationValue.TPanelAdjustment_2)
                object_CSV.WriteLinePair(My.Resources.ID_CSV_TOUCHPANEL_3, mf1.LatestSetting.CalibrationValue.TPanelAdjustment_3)
                object_CSV.WriteLinePair(My.Resources.ID_CSV_TOUCHPANEL_4, mf1.LatestSetting.CalibrationValue.TPanelAdjustment_4)
                object_CSV.WriteLine()

                object_CSV.WriteLine(My.Resources.ID_CSV_PASTERROR)
                object_CSV.WriteLinePair(My.Resources.ID_CSV_LATESTERROR_NO, mf1.LatestSetting.PastError.LatestErrorNo, True)
                ' The 50 error slots are read from index 0, and the scan stops at the first slot
                ' whose month is 0, which ends the recorded list. Only the first entry written
                ' carries the section label; later entries get an empty label.
                For idx As Integer = 0 To 49
                    If mf1.LatestSetting.PastError.ErrorDate(idx).ErrorDate.Month = 0 Then
                        Exit For

                    ElseIf idx = 0 Then
                        object_CSV.WriteLinePastError(My.Resources.ID_CSV_PASTERROR, mf1.LatestSetting.PastError.ErrorDate(idx))

                    Else
                        object_CSV.WriteLinePastError("", mf1.LatestSetting.PastError.ErrorDate(idx))

                    End If

                Next
                object_CSV.WriteLine()

                object_CSV.WriteLine(My.Resources.ID_CSV_INITIAL_SETTING)
                ' Only 0 and 1 have their own texts; every other value, including out-of-range
                ' data, gets the third text rather than the data-error text.
                Select Case mf1.LatestSetting.InitialSetting.SensorCapacity
                    Case 0 : strDisp = "未接続"

                    Case 1 : strDisp = "有線接続"

                    Case Else : strDisp = "無線接続"

                End Select
                object_CSV.WriteLinePair("送信機接続", strDisp)
                ' Capacity is stored in tenths and divided as Decimal, so the exact digits are
                ' kept: a stored 45 is written as 4.5.
                object_CSV.WriteLinePair(My.Resources.ID_CSV_SOLAR_CAPA, New Decimal(mf1.LatestSetting.InitialSetting.SolarBattelyCapa) / New Decimal(10))
                object_CSV.WriteLinePair(My.Resources.ID_CSV_SETTING_DAY, mf1.LatestSetting.InitialSetting.SettingDay)
                object_CSV.WriteLinePairAlt(My.Resources.ID_CSV_OUTSIDE_GENEFLAG, mf1.LatestSetting.InitialSetting.OutsideGenerate_Flag, My.Resources.ID_CSV_INVALIDITY, My.Resources.ID_CSV_AVAILABLE)
                ' Also stored in tenths, so a stored 30 is written as 3.
                object_CSV.WriteLinePair(My.Resources.ID_CSV_OUTSIDDE_GENE_CAPA, New Decimal(mf1.LatestSetting.InitialSetting.OutSideGenerate_Capa) / New Decimal(10))
                object_CSV.WriteLinePairAlt(My.Resources.ID_CSV_REGULARCHECK_FLAG, mf1.LatestSetting.InitialSetting.RegularCheckDisp_Flag, My.Resources.ID_CSV_INVALIDITY, My.Resources.ID_CSV_AVAILABLE)
                object_CSV.WriteLine()

                object_CSV.WriteLine(My.Resources.ID_CSV_TERM_VERSION)
                ' Three TermVersion entries are written in turn, each as an end flag, a kind and a
                ' firmware version.
                For idx As Integer = 0 To 2
                    object_CSV.WriteLinePairAlt(My.Resources.ID_CSV_TERMEND_FLAG, mf1.LatestSetting.TermVersion(idx).TermEnd, My.Resources.ID_CSV_REALY, My.Resources.ID_CSV_TERMEND)

                    ' Kinds 0 and 2 have texts; any other kind prints the data-error text.
                    Select Case mf1.LatestSetting.TermVersion(idx).TermKind
                        Case 0 : strDisp = My.Resources.ID_CSV_STANDARD_SEND
                        Case 2 : strDisp = My.Resources.ID_CSV_RELAY_MACHINE
                        Case Else : strDisp = My.Resources.ID_CSV_DATA_ERROR
                    End Select
                    object_CSV.WriteLinePair(My.Resources.ID_CSV_TERM, strDisp)
                    object_CSV.WriteLinePair(My.Resources.ID_CSV_VERSION, "Ver.{1}.{0:00}", mf1.LatestSetting.TermVersion(idx).FrmVersion(0), mf1.LatestSetting.TermVersion(idx).FrmVersion(1))
                Next

                object_CSV.WriteLine()

                object_CSV.WriteLine(My.Resources.ID_CSV_SEND_ATTRIBUTE)

                ' The range 0 To 0 means only the first Trancemit entry is written.
                For idx2 As Integer = 0 To 0

                    Select Case mf1.LatestSetting.Trancemit(idx2).Model
                        Case 0 : strDisp = My.Resources.ID_CSV_STANDARD_SEND
                        Case 2 : strDisp = My.Resources.ID_CSV_RELAY_MACHINE
                        Case Else : strDisp = My.Resources.ID_CSV_DATA_ERROR
                    End Select
                    object_CSV.WriteLinePair(My.Resources.ID_CSV_MODEL, strDisp)

                    ' Only the low two bits of SetiingState are tested, so higher bits are
                    ' ignored; a stored 6 is read as 2.
                    Select Case (mf1.LatestSetting.Trancemit(idx2).SetiingState And 3)
                        Case 0 : strDisp = My.Resources.ID_CSV_GENE_INPUT_NONE
                        Case 1 : strDisp = My.Resources.ID_CSV_INPUT_NONE
                        Case 2 : strDisp = My.Resources.ID_CSV_SET_END
                        Case 3 : strDisp = "両方ともに完了"
                        Case Else : strDisp = My.Resources.ID_CSV_DATA_ERROR
                    End Select
                    object_CSV.WriteLinePair(My.Resources.ID_CSV_SETTING_STATE, strDisp)
                    ' ShortAddress is written as four uppercase hex digits, so 26 becomes 001A.
                    object_CSV.WriteLinePair(My.Resources.ID_CSV_SHORT_ADDRESS, mf1.LatestSetting.Trancemit(idx2).ShortAddress.ToString("X4"))
                    strDisp = ""

                    ' AttachDevice is a bit set in which bits 0, 1 and 2 each add one device text,
                    ' joined with the ideographic comma. A value of 5 lists the first and third
                    ' devices, and 0 writes the none text.
                    Dim attachFlag As Byte = mf1.LatestSetting.Trancemit(idx2).AttachDevice
                    Dim works As New List(Of String)
                    If (attachFlag And 1) = 1 Then
                        works.Add(My.Resources.ID_CSV_PAWACON_1)
                    End If
                    If (attachFlag And 2) = 2 Then
                        works.Add(My.Resources.ID_CSV_PAWACON_2)
                    End If
                    If (attachFlag And 4) = 4 Then
                        works.Add(My.Resources.ID_CSV_ENCHANT_2)
                    End If

                    If works.Count = 0 Then
                        strDisp = My.Resources.ID_CSV_NONE

                    Else
                        strDisp = String.Join("、", works.ToArray())

                    End If
                    object_CSV.WriteLinePair(My.Resources.ID_CSV_ATTACH_EQUIP, strDisp)
                Next
                object_CSV.WriteLine()

                object_CSV.WriteLine(My.Resources.ID_CSV_CONN_MACHINE)
                ' Pawacon1 and Pawacon2 share one mapping: codes 0, 3 and 4 have texts, and all
                ' other codes print the data-error text.
                Select Case mf1.LatestSetting.InputAttributeSetting.Pawacon1
                    Case 0 : strDisp = "未接続"
                    Case 3 : strDisp = My.Resources.ID_CSV_STANDARD
                    Case 4 : strDisp = "異常警報対応"
                    Case Else : strDisp = My.Resources.ID_CSV_DATA_ERROR
                End Select
                object_CSV.WriteLinePair(My.Resources.ID_CSV_PAWACON_1, strDisp)

                Select Case mf1.LatestSetting.InputAttributeSetting.Pawacon2
                    Case 0 : strDisp = "未接続"
                    Case 3 : strDisp = My.Resources.ID_CSV_STANDARD
                    Case 4 : strDisp = "異常警報対応"
                    Case Else : strDisp = My.Resources.ID_CSV_DATA_ERROR
                End Select
                object_CSV.WriteLinePair(My.Resources.ID_CSV_PAWACON_2, strDisp)

                ' EnhancingCT codes 0 to 3 each have a text; anything else prints the data-error
                ' text.
                Select Case mf1.LatestSetting.InputAttributeSetting.EnhancingCT
                    Case 0 : strDisp = "未接続"
                    Case 1 : strDisp = My.Resources.ID_CSV_PAWACON
                    Case 2 : strDisp = My.Resources.ID_CSV_OUTSIDE_GENERATE
                    Case 3 : strDisp = "消費計測"
                    Case Else : strDisp = My.Resources.ID_CSV_DATA_ERROR
                End Select
                object_CSV.WriteLinePair("電流センサ2", strDisp)
                object_CSV.WriteLine()

                object_CSV.WriteLine(My.Resources.ID_CSV_SYSTEM_SETTING)
                ' System settings follow one pattern: each code passes through a Select Case whose
                ' Case Else prints the data-error text, so an unexpected stored value still yields
                ' a line instead of stopping the export.
                Select Case mf1.LatestSetting.SystemSetting.DispStyle
                    Case 0 : strDisp = My.Resources.ID_CSV_GENERATE_GRAPH
                    Case 1 : strDisp = My.Resources.ID_CSV_GENERATE_MECHANISM
                    Case 2 : strDisp = "でか文字表示"
                    Case Else : strDisp = My.Resources.ID_CSV_DATA_ERROR
                End Select
                object_CSV.WriteLinePair(My.Resources.ID_CSV_DISP_STYLE, strDisp)

                Select Case mf1.LatestSetting.SystemSetting.WallPaper
                    Case 1 : strDisp = My.Resources.ID_CSV_WALLPAPER_1
                    Case 2 : strDisp = My.Resources.ID_CSV_WALLPAPER_2
                    Case 3 : strDisp = My.Resources.ID_CSV_WALLPAPER_3
                    Case 4 : strDisp = My.Resources.ID_CSV_WALLPAPER_4
                    Case 5 : strDisp = My.Resources.ID_CSV_WALLPAPER_5
                    Case Else : strDisp = My.Resources.ID_CSV_DATA_ERROR
                End Select
                object_CSV.WriteLinePair(My.Resources.ID_CSV_WALLPAPER_SELECT, strDisp)

                ' Scale values are written as plain numbers, with False passed as the third
                ' argument like the other scale lines in this block.
                object_CSV.WriteLinePair(My.Resources.ID_CSV_GENERATE_SCALL, mf1.LatestSetting.SystemSetting.GenarateScall, False)

                object_CSV.WriteLinePair(My.Resources.ID_CSV_CONSUME_SCALE, mf1.LatestSetting.SystemSetting.ConsumptionScall, False)

                Select Case mf1.LatestSetting.SystemSetting.GraphDisplay
                    Case 0 : strDisp = My.Resources.ID_CSV_TOTAL
                    Case 1 : strDisp = My.Resources.ID_CSV_INDEIVIDUAL
                    Case Else : strDisp = My.Resources.ID_CSV_DATA_ERROR
                End Select
                object_CSV.WriteLinePair(My.Resources.ID_CSV_GRAPH_DISP_FLAG, strDisp)

                Select Case mf1.LatestSetting.SystemSetting.Contrast
                    Case 0 : strDisp = My.Resources.ID_CSV_BRIGHT_REGULATION_DARK
                    Case 1 : strDisp = My.Resources.ID_CSV_BRIGHT_REGULATION_NORMAL
                    Case 2 : strDisp = My.Resources.ID_CSV_BRIGHT_REGULATION_BRIGHT
                    Case Else : strDisp = My.Resources.ID_CSV_DATA_ERROR
                End Select
                object_CSV.WriteLinePair(My.Resources.ID_CSV_BRIGHT_REGULATION, strDisp)

                Select Case mf1.LatestSetting.SystemSetting.BackRight_Action
                    Case 0 : strDisp = My.Resources.ID_CSV_DURRING_DAY
                    Case 1 : strDisp = My.Resources.ID_CSV_OPERATE
                    Case Else : strDisp = My.Resources.ID_CSV_DATA_ERROR
                End Select
                object_CSV.WriteLinePair(My.Resources.ID_CSV_BACKRIGHT_TIME, strDisp)

                Select Case mf1.LatestSetting.SystemSetting.BackRight_Time
                    Case 0 : strDisp = My.Resources.ID_CSV_10SECOND
                    Case 1 : strDisp = My.Resources.ID_CSV_1MINUTE
                    Case 2 : strDisp = My.Resources.ID_CSV_10MINUTES
                    Case Else : strDisp = My.Resources.ID_CSV_DATA_ERROR
                End Select
                object_CSV.WriteLinePair(My.Resources.ID_CSV_BACKRIGHT_STATE, strDisp)

                Select Case mf1.LatestSetting.SystemSetting.Illumination
                    Case 0 : strDisp = My.Resources.ID_CSV_OPERATE
                    Case 1 : strDisp = My.Resources.ID_CSV_ALLWAYS
                    Case Else : strDisp = My.Resources.ID_CSV_DATA_ERROR
                End Select
                object_CSV.WriteLinePair(My.Resources.ID_CSV_ILLUMINATE, strDisp)

                object_CSV.WriteLinePair(My.Resources.ID_CSV_SELL_GENE_SCALL, mf1.LatestSetting.SystemSetting.SellElectric_Scall, False)

                object_CSV.WriteLinePair(My.Resources.ID_CSV_BUY_GENE_SCALL, mf1.LatestSetting.SystemSetting.BuyElectric_Scall, False)

                Select Case mf1.LatestSetting.SystemSetting.Volume
                    Case 0 : strDisp = My.Resources.ID_CSV_LARGE_VOLUME
                    Case 1 : strDisp = My.Resources.ID_CSV_MIDDLE_VOLUME
                    Case 2 : strDisp = My.Resources.ID_CSV_SMALL_VOLUME
                    Case 3 : strDisp = My.Resources.ID_CSV_MUFFLER
                    Case Else : strDisp = My.Resources.ID_CSV_DATA_ERROR
                End Select
                object_CSV.WriteLinePair(My.Resources.ID_CSV_VOLUME, strDisp)

                ' Codes 0 to 6 map one to one onto -3 through +3, so code 3 prints as 0 and code 6
                ' as +3.
                Select Case mf1.LatestSetting.SystemSetting.BrightRegulation
                    Case 0 : strDisp = "-3"
                    Case 1 : strDisp = "-2"
                    Case 2 : strDisp = "-1"
                    Case 3 : strDisp = "0"
                    Case 4 : strDisp = "+1"
                    Case 5 : strDisp = "+2"
                    Case 6 : strDisp = "+3"
                    Case Else : strDisp = My.Resources.ID_CSV_DATA_ERROR
                End Select
                object_CSV.WriteLinePair("コントラスト", strDisp)

                ' Codes 0, 1 and 2 select generation plus consumption, generation only and
                ' consumption only.
                Select Case (mf1.LatestSetting.SystemSetting.showMode)
                    Case 0 : strDisp = "発電 + 消費"
                    Case 1 : strDisp = "発電のみ"
                    Case 2 : strDisp = "消費のみ"
                    Case Else : strDisp = My.Resources.ID_CSV_DATA_ERROR
                End Select
                object_CSV.WriteLinePair("表示モード", strDisp)

                ' An ElectricPowerOffset of -1 is replaced by 0 before writing, and the
                ' replacement is stored back into the ByRef mf1.
                If mf1.LatestSetting.SystemSetting.ElectricPowerOffset = -1 Then mf1.LatestSetting.SystemSetting.ElectricPowerOffset = 0
                object_CSV.WriteLinePair("積算発電量表示オフセット値", basUtil.Unsigned(mf1.LatestSetting.SystemSetting.ElectricPowerOffset))

                object_CSV.WriteLine()

                ' Energy-saving block: a target value, then two coded settings, each with its own
                ' error fallback, and a counter written with False.
                object_CSV.WriteLine(My.Resources.ID_CSV_ENE_CONSERVATION)
                object_CSV.WriteLinePair(My.Resources.ID_CSV_ELE_TARGETVALUE, basUtil.Unsigned(mf1.LatestSetting.EnergyConservationSetting.EleTargetValue))
                Select Case mf1.LatestSetting.EnergyConservationSetting.EleEventRecord
                    Case 0 : strDisp = My.Resources.ID_CSV_NO_BIGINING
                    Case 1 : strDisp = My.Resources.ID_CSV_BIGINING
                    Case Else : strDisp = My.Resources.ID_CSV_DATA_ERROR
                End Select
                object_CSV.WriteLinePair(My.Resources.ID_CSV_GENE_EVENT_RECORD, strDisp)
                object_CSV.WriteLinePair(My.Resources.ID_CSV_GENE_IDEA_COUNTER, mf1.LatestSetting.EnergyConservationSetting.EleIdeaCount, False)
                Select Case mf1.LatestSetting.EnergyConservationSetting.EleInfoDisp_Flag
                    Case 0 : strDisp = My.Resources.ID_CSV_NODISP
                    Case 1 : strDisp = My.Resources.ID_CSV_DISP
                    Case Else : strDisp = My.Resources.ID_CSV_DATA_ERROR
                End Select
                object_CSV.WriteLinePair(My.Resources.ID_CSV_GENE_INFO_FLAG, strDisp)
                object_CSV.WriteLine()

                ' Latest cumulative counters, written as stored. The per-day and per-month tables
                ' below subtract the day-before and month-before snapshots from these same fields.
                object_CSV.WriteLine(My.Resources.ID_CSV_LATEST_ADDTION_VALUE)
                object_CSV.WriteLinePair(My.Resources.ID_CSV_ADDTION_GENE, mf1.LatestValue.LatestAdditionValue.AdditionGenerate)
                object_CSV.WriteLinePair(My.Resources.ID_CSV_ADDTION_SELL_GENE, mf1.LatestValue.LatestAdditionValue.AdditionSellEle)
                object_CSV.WriteLinePair(My.Resources.ID_CSV_ADDTION_BUY_GENE, mf1.LatestValue.LatestAdditionValue.AdditionBuyEle)
                object_CSV.WriteLinePair(My.Resources.ID_CSV_ADDTION_OUTSIDE_GENE, mf1.LatestValue.LatestAdditionValue.AdditionOutSide_Generate)
                object_CSV.WriteLine()

                object_CSV.WriteLine(My.Resources.ID_CSV_LATEST_DAY_VALUE)
                ' Peak values use different scales: the daily peak generation is divided by 100,
                ' the monthly and yearly peak generation by 10, and every peak consumption by 100.
                ' A stored 1234 therefore prints as 12.34 here but as 123.4 for the monthly peak.
                object_CSV.WriteLinePair(My.Resources.ID_CSV_PEAK_GENERATE, New Decimal(basUtil.Unsigned(mf1.LatestValue.LatestValueDay.PeakGenerate_Day)) / New Decimal(100))
                object_CSV.WriteLinePair(My.Resources.ID_CSV_PEAK_TIME, mf1.LatestValue.LatestValueDay.PeakTime_Day)
                object_CSV.WriteLinePair("ピーク消費電力", New Decimal(basUtil.Unsigned(mf1.LatestValue.LatestValueDay.PeakConsumption_Day)) / New Decimal(100))
                object_CSV.WriteLinePair("ピーク消費時刻", mf1.LatestValue.LatestValueDay.PeakConsumptionTime)
                object_CSV.WriteLine()

                object_CSV.WriteLine(My.Resources.ID_CSV_LATEST_MONTH_VALUE)
                object_CSV.WriteLinePair(My.Resources.ID_CSV_PEAK_GENERATE, New Decimal(basUtil.Unsigned(mf1.LatestValue.LatestValueMonth.PeakGenerate_Month)) / New Decimal(10))
                object_CSV.WriteLinePair(My.Resources.ID_CSV_PEAK_MONTH_DAY, mf1.LatestValue.LatestValueMonth.PeakTime_Month, True)
                object_CSV.WriteLinePair("ピーク消費電力", New Decimal(basUtil.Unsigned(mf1.LatestValue.LatestValueMonth.PeakConsumption_Month)) / New Decimal(100))
                object_CSV.WriteLinePair("ピーク消費月日", mf1.LatestValue.LatestValueMonth.PeakConsumptionDate, False)
                object_CSV.WriteLine()

                object_CSV.WriteLine(My.Resources.ID_CSV_LATEST_YEAR_VALUE)
                object_CSV.WriteLinePair(My.Resources.ID_CSV_PEAK_GENERATE, New Decimal(basUtil.Unsigned(mf1.LatestValue.LatestValueYear.PeakGenerate_Year)) / New Decimal(10))
                object_CSV.WriteLinePair(My.Resources.ID_CSV_PEAK_YEAR_MONTH, mf1.LatestValue.LatestValueYear.PeakTime_Year, True)
                object_CSV.WriteLinePair("ピーク消費電力", New Decimal(basUtil.Unsigned(mf1.LatestValue.LatestValueYear.PeakConsumption_Month)) / New Decimal(100))
                object_CSV.WriteLinePair("ピーク消費年月", mf1.LatestValue.LatestValueYear.PeakConsumptionDate, False)
                object_CSV.WriteLine()

                ' The EEPROM address is written through its own ToString, followed by a blank line
                ' that ends the header.
                object_CSV.WriteLinePair(My.Resources.ID_CSV_EEPROM_ADDRESS, mf1.EEPROMAddress.ToString())
                object_CSV.WriteLine()

            End If

            ' The title line is written only in the non-maintenance layout, where it takes the
            ' place of the settings header.
            If forMaintenance = False Then
                object_CSV.WriteLine(My.Resources.ID_TITLE)
            End If

            '******************************
            ' 1.日モニターのデータの書き込み
            '******************************
            If outputDailyData Then
                ' The grid below is written only when Latest30minDate has a nonzero month and day;
                ' otherwise this section holds just its heading and a blank line.
                object_CSV.WriteLine(My.Resources.ID_CSV_DAY_MONITOR_GRAPH)

                If mf1.Latest30minDate.Month <> 0 AndAlso mf1.Latest30minDate.Day <> 0 Then

                    '1行目
                    object_CSV.Write(My.Resources.ID_DATE_DAY)
                    ' Header row: the date label, an empty row-label column, then 48 times each
                    ' preceded by a comma. Header and data rows therefore line up as date, row
                    ' label and 48 half-hour columns.
                    object_CSV.WriteComma()
                    ' A default DateTime starts at midnight, so adding 30 minutes after each of
                    ' the 48 labels runs from 0:00 to 23:30.
                    Dim startTime As New DateTime
                    For index As Integer = 0 To 47
                        object_CSV.WriteComma()
                        object_CSV.Write(startTime.ToString("H:mm"))
                        startTime = startTime.AddMinutes(30)
                    Next
                    object_CSV.WriteLine()

                    ' Time of the newest half-hour record, with 1995 added to the stored year. An
                    ' invalid stored time throws here, inside the Try, and ends in the Catch
                    ' message.
                    Dim lastDate As New Date(mf1.Latest30minDate.Year + 1995, mf1.Latest30minDate.Month, mf1.Latest30minDate.Day, mf1.Latest30minDate.Hour, mf1.Latest30minDate.Minutes, 0)
                    ' The window reaches back 35 days, matching the 35 * 48 slots read from
                    ' DayData_35Day.
                    Dim startDate As Date = lastDate.AddDays(-35)
                    ' The first slot of the window is the half hour after startDate, and its date
                    ' is the date of the first row written.
                    Dim lastHalfHour As Date = startDate.AddMinutes(30)
                    ' shiftCount is how many half-hour columns come before lastHalfHour on its
                    ' day. For example, if lastDate is 13:30, then startDate is 13:30 thirty-five
                    ' days earlier, lastHalfHour is 14:00, shiftCount is 28 and padLength is 20.
                    ' Minutes that are not a multiple of 30 round down through integer division.
                    Dim shiftCount As Integer = 2 * lastHalfHour.Hour + lastHalfHour.Minute \ 30
                    ' At 23:30 the last row is a whole day, so it gets no padding.
                    Dim padLength As Integer = (48 - shiftCount) Mod 48
                    ' addDay moves one calendar day per loop pass, from the first slot's date to
                    ' lastDate's date. That is 36 rows normally, and 35 when lastDate is 23:30 and
                    ' the first slot falls at midnight.
                    Dim addDay As Date = lastHalfHour.Date
                    ' Index 1679 is the oldest slot and 0 the newest, and each row reads downward.
                    ' The first row covers 1679 down to 1632 + shiftCount, which is 48 -
                    ' shiftCount values; with shiftCount 28 that is 1679 to 1660, 20 values.
                    Dim shiftStartIndex As Integer = 48 * 35 - 1
                    Dim shiftEndIndex As Integer = 48 * 34 + shiftCount
                    ' All category rows of one day share the same index range and the same left
                    ' and right padding, so their columns stay aligned under the time header.
                    Do
                        object_CSV.Write(addDay.ToString("yyyy/MM/dd"))

                        '発電
                        object_CSV.WriteComma()
                        object_CSV.Write(My.Resources.ID_CSV_GENE_MOMENT)
                        ' Only the first day is padded on the left, so its first value lands in
                        ' the column of the first slot's time; with shiftCount 28 the first value
                        ' sits under 14:00.
                        If addDay.Date = lastHalfHour.Date Then
                            For i As Integer = 1 To shiftCount
                                object_CSV.WriteComma()
                            Next
                        End If
                        ' Values are stored in hundredths and written as Decimal, so a stored 1234
                        ' prints as 12.34.
                        For indexWork = shiftStartIndex To shiftEndIndex Step -1
                            object_CSV.WriteComma()
                            object_CSV.Write(New Decimal(mf1.DayData_35Day(indexWork).GenerateEle_HalfHour) / New Decimal(100))
                        Next
                        ' Only the row for lastDate is padded on the right with padLength commas,
                        ' so every row keeps 48 value columns after the label. With shiftCount 28
                        ' that is 28 values plus 20 empty columns.
                        If addDay.Date = lastDate.Date Then
                            For i As Integer = 1 To padLength
                                object_CSV.WriteComma()
                            Next
                        End If
                        object_CSV.WriteLine()


                        '売電
                        object_CSV.WriteComma()
                        ' Each category row after the first begins with a comma, which leaves its
                        ' date column empty.
                        object_CSV.Write(My.Resources.ID_CSV_SELL_MOMENT)
                        If addDay.Date = lastHalfHour.Date Then
                            For i As Integer = 1 To shiftCount
                                object_CSV.WriteComma()
                            Next
                        End If
                        For indexWork = shiftStartIndex To shiftEndIndex Step -1
                            object_CSV.WriteComma()
                            object_CSV.Write(New Decimal(mf1.DayData_35Day(indexWork).SellEle_HalfHour) / New Decimal(100))
                        Next
                        If addDay.Date = lastDate.Date Then
                            For i As Integer = 1 To padLength
                                object_CSV.WriteComma()
                            Next
                        End If
                        object_CSV.WriteLine()

                        '買電
                        object_CSV.WriteComma()
                        object_CSV.Write(My.Resources.ID_CSV_BUY_MOMENT)
                        If addDay.Date = lastHalfHour.Date Then
                            For i As Integer = 1 To shiftCount
                                object_CSV.WriteComma()
                            Next
                        End If
                        For indexWork = shiftStartIndex To shiftEndIndex Step -1
                            object_CSV.WriteComma()
                            object_CSV.Write(New Decimal(mf1.DayData_35Day(indexWork).BuyEle_HalfHour) / New Decimal(100))
                        Next
                        If addDay.Date = lastDate.Date Then
                            For i As Integer = 1 To padLength
                                object_CSV.WriteComma()
                            Next
                        End If
                        object_CSV.WriteLine()

                        '外部発電
                        object_CSV.WriteComma()
                        object_CSV.Write(My.Resources.ID_CSV_OUTGENE_MOMENT)
                        If addDay.Date = lastHalfHour.Date Then
                            For i As Integer = 1 To shiftCount
                                object_CSV.WriteComma()
                            Next
                        End If
                        For indexWork = shiftStartIndex To shiftEndIndex Step -1
                            object_CSV.WriteComma()
                            Dim index As Integer = indexWork
                            object_CSV.Write(New Decimal(mf1.DayData_35Day(index).OutSide_Generate_Day) / New Decimal(100))
                        Next
                        If addDay.Date = lastDate.Date Then
                            For i As Integer = 1 To padLength
                                object_CSV.WriteComma()
                            Next
                        End If
                        object_CSV.WriteLine()

                        '消費電力
                        object_CSV.WriteComma()
                        object_CSV.Write("消費電力")
                        If addDay.Date = lastHalfHour.Date Then
                            For i As Integer = 1 To shiftCount
                                object_CSV.WriteComma()
                            Next
                        End If
                        For indexWork = shiftStartIndex To shiftEndIndex Step -1
                            object_CSV.WriteComma()
                            Dim index As Integer = indexWork
                            ' Consumption is derived per slot as generated plus bought minus sold
                            ' plus outside generation, converted to Short and then scaled. For
                            ' 500, 200, 300 and 0 this gives 400, printed as 4.
                            object_CSV.Write(New Decimal(CType(mf1.DayData_35Day(index).GenerateEle_HalfHour + mf1.DayData_35Day(index).BuyEle_HalfHour - mf1.DayData_35Day(index).SellEle_HalfHour + mf1.DayData_35Day(index).OutSide_Generate_Day, Short)) / New Decimal(100))
                        Next
                        If addDay.Date = lastDate.Date Then
                            For i As Integer = 1 To padLength
                                object_CSV.WriteComma()
                            Next
                        End If
                        object_CSV.WriteLine()

                        ' The maintenance layout adds seven flag rows and a receive-count row for
                        ' each day, using the same padding rules.
                        If forMaintenance Then
                            Dim rowNames As String() = {
                                    "タッチパネル操作",
                                    "受信圏外表示",
                                    "日付設定変更(過去)フラグ変更",
                                    "日付設定変更(未来)フラグ変更",
                                    "USB接続サムネイル表示",
                                    "USB接続壁紙書き換え",
                                    "USB接続EEPROM読み出し"
                                    }
                            For rowIndex As Integer = 0 To 6
                                ' Row 0 tests bit 7 (value 128) of Operetion and row 6 tests bit 1
                                ' (value 2); bit 0 is not written. A set bit prints the possible
                                ' text and a clear bit the none text.
                                Dim rowFlag As Byte = CByte(1 << (7 - rowIndex))

                                object_CSV.WriteComma()
                                object_CSV.Write(rowNames(rowIndex))
                                If addDay.Date = lastHalfHour.Date Then
                                    For i As Integer = 1 To shiftCount
                                        object_CSV.WriteComma()
                                    Next
                                End If
                                For indexWork = shiftStartIndex To shiftEndIndex Step -1
                                    object_CSV.WriteComma()
                                    If (mf1.DayData_35Day(indexWork).Operetion And rowFlag) = rowFlag Then
                                        object_CSV.Write(My.Resources.ID_CSV_POSSIBLE)
                                    Else
                                        object_CSV.Write(My.Resources.ID_CSV_NONE)
                                    End If
                                Next
                                If addDay.Date = lastDate.Date Then
                                    For i As Integer = 1 To padLength
                                        object_CSV.WriteComma()
                                    Next
                                End If
                                object_CSV.WriteLine()
                            Next


                            object_CSV.WriteComma()
                            object_CSV.Write("無線受信個数")
                            If addDay.Date = lastHalfHour.Date Then
                                For i As Integer = 1 To shiftCount
                                    object_CSV.WriteComma()
                                Next
                            End If
                            ' Receive counts are written as plain integers, without the hundredths
                            ' scaling used by the power rows.
                            For indexWork = shiftStartIndex To shiftEndIndex Step -1
                                object_CSV.WriteComma()
                                Dim index As Integer = indexWork
                                ' An erased count (&HFF) is written as 0. The replacement is also
                                ' stored back into mf1.DayData_35Day, so the caller sees the change.
                                If mf1.DayData_35Day(index).ReceiveCount = &HFF Then mf1.DayData_35Day(index).ReceiveCount = 0
                                object_CSV.Write(mf1.DayData_35Day(index).ReceiveCount)
                            Next
                            If addDay.Date = lastDate.Date Then
                                For i As Integer = 1 To padLength
                                    object_CSV.WriteComma()
                                Next
                            End If
                            object_CSV.WriteLine()
                        End If

                        ' Next day: the new range starts one below the last index written and
                        ' spans 48 slots, clamped at 0 so the final row stops at the newest slot.
                        ' In the 13:30 example the last row reads 27 down to 0, which is 28
                        ' values.
                        addDay = addDay.AddDays(1)
                        shiftStartIndex = shiftEndIndex - 1
                        shiftEndIndex = Math.Max(shiftStartIndex - 47, 0)

                    Loop While addDay.Date <= lastDate.Date

                End If
                ' Blank line ending the daily section, written whether or not the grid was
                ' present.
                object_CSV.WriteLine()
            End If

            '**************************************
            ' 2.日モニター積算加算値の書き込み
            '**************************************
            If forMaintenance Then
                ' Day-before snapshot of the cumulative counters; the per-day table subtracts it
                ' from the latest values to build today's row.
                object_CSV.WriteLine(My.Resources.ID_CSV_BEFOR_DAY_ADDTION)
                object_CSV.WriteLinePair(My.Resources.ID_CSV_ADDTION_GENE, mf1.AddtionAmount_DayBefore.AdditionGenerate_Day)
                object_CSV.WriteLinePair(My.Resources.ID_CSV_ADDTION_SELL_GENE, mf1.AddtionAmount_DayBefore.AdditionSellEle_Day)
                object_CSV.WriteLinePair(My.Resources.ID_CSV_ADDTION_BUY_GENE, mf1.AddtionAmount_DayBefore.AdditionBuyEle_Day)
                object_CSV.WriteLinePair(My.Resources.ID_CSV_ADDTION_OUTSIDE_GENE, mf1.AddtionAmount_DayBefore.AdditionOutSide_Generate_Day)
                object_CSV.WriteLine()
                object_CSV.WriteLine()
            End If

            '*********************************
            ' 3.月モニターデータの書き込み
            '*********************************
            If outputMonthlyData Then
                ' Per-day table. The maintenance layout adds five columns, for peaks and the
                ' accumulated difference, both to this header and to every row, in the order they
                ' are written below.
                object_CSV.WriteLine(My.Resources.ID_CSV_MONTH_MONITOR_GRAPH)
                'タイトル行(期間月、運転開始年月)
                object_CSV.Write(My.Resources.ID_DATE_DAY)
                object_CSV.WriteComma()
                object_CSV.Write(My.Resources.ID_CSV_ADDTION_GENE)
                object_CSV.WriteComma()
                object_CSV.Write(My.Resources.ID_CSV_ADDTION_SELL_GENE)
                object_CSV.WriteComma()
                object_CSV.Write(My.Resources.ID_CSV_ADDTION_BUY_GENE)
                object_CSV.WriteComma()
                object_CSV.Write(My.Resources.ID_CSV_ADDTION_OUTSIDE_GENE)
                object_CSV.WriteComma()
                object_CSV.Write("積算消費電力量")
                If forMaintenance Then
                    object_CSV.WriteComma()
                    object_CSV.Write("ピーク発電電力")
                    object_CSV.WriteComma()
                    object_CSV.Write("ピーク時刻")
                    object_CSV.WriteComma()
                    object_CSV.Write("省エネ生活電力累積差分")
                    object_CSV.WriteComma()
                    object_CSV.Write("ピーク消費電力")
                    object_CSV.WriteComma()
                    object_CSV.Write("ピーク消費時刻")
                End If

                object_CSV.WriteLine()


                Dim deltaList As New List(Of Delta)
                For Each val As AddtionAmountDay_tbl In mf1.AddtionAmount_13Mon
                    ' Stored days whose year, month or day is 0 are treated as unset and skipped.
                    If val.Year <> 0 AndAlso val.Month <> 0 AndAlso val.Day <> 0 Then
                        deltaList.Add(New Delta(New Date(val.Year + 1995, val.Month, val.Day),
                                                val.AdditionGenerate,
                                                val.AdditionSellEle,
                                                val.AdditionBuyEle,
                                                val.AdditionOutSide_Generate,
                                                val.PeakGenerate,
                                                val.PeakTime,
                                                val.EleAccumulationDiff,
                                                val.PeakConsumption_Day,
                                                val.PeakConsumptionTime))
                    End If
                Next

                ' Today's row is added only when the latest cumulative generation has not fallen
                ' below the day-before snapshot; otherwise the table holds only stored days.
                If mf1.LatestValue.LatestAdditionValue.AdditionGenerate >= mf1.AddtionAmount_DayBefore.AdditionGenerate_Day Then
                    Dim generated As Integer = 0
                    Dim sold As Integer = 0
                    Dim buyed As Integer = 0
                    Dim outSideGenerate As Integer = 0
                    ' Syoene is never assigned below, so today's row always shows 0 in that
                    ' column.
                    Dim Syoene As Byte = 0

                    Dim peakHatuden As Integer = 0
                    Dim peakHatudenTime As New Time_tbl
                    Dim peakSyouhi As Integer = 0
                    Dim peakSyouhiTime As New Time_tbl

                    ' Each of today's counters is the latest cumulative value minus the day-before
                    ' snapshot plus the matching TotalDeltaDay correction; for example 12500 -
                    ' 12000 + 30 gives 530.
                    generated = mf1.LatestValue.LatestAdditionValue.AdditionGenerate - mf1.AddtionAmount_DayBefore.AdditionGenerate_Day + mf1.TotalDeltaDay.GenerateDeff
                    sold = mf1.LatestValue.LatestAdditionValue.AdditionSellEle - mf1.AddtionAmount_DayBefore.AdditionSellEle_Day + mf1.TotalDeltaDay.SellEleDeff
                    buyed = mf1.LatestValue.LatestAdditionValue.AdditionBuyEle - mf1.AddtionAmount_DayBefore.AdditionBuyEle_Day + mf1.TotalDeltaDay.BuyEleDeff
                    outSideGenerate = mf1.LatestValue.LatestAdditionValue.AdditionOutSide_Generate - mf1.AddtionAmount_DayBefore.AdditionOutSide_Generate_Day + mf1.TotalDeltaDay.OutSideEleDeff

                    peakHatuden = mf1.LatestValue.LatestValueDay.PeakGenerate_Day
                    peakHatudenTime = mf1.LatestValue.LatestValueDay.PeakTime_Day
                    peakSyouhi = mf1.LatestValue.LatestValueDay.PeakConsumption_Day
                    peakSyouhiTime = mf1.LatestValue.LatestValueDay.PeakConsumptionTime

                    ' Dated Date.Today from the local clock, with no time part, so it merges with
                    ' any stored record for the same date.
                    deltaList.Add(New Delta(Date.Today, generated, sold, buyed, outSideGenerate, peakHatuden, peakHatudenTime, Syoene, peakSyouhi, peakSyouhiTime))
                End If

                ' Merge by date: the first row for a date is copied in, and later rows for that
                ' date add their four counters into the copy while the copy's peak fields stay
                ' unchanged. Afterwards each date appears only once.
                Dim deltaListLatest As New List(Of Delta)
                For Each day As Delta In deltaList
                    Dim existing As Delta = Nothing
                    For Each val As Delta In deltaListLatest
                        ' The inner scan covers the whole list; because dates in deltaListLatest
                        ' are already unique, at most one row can match.
                        If val.Date = day.Date Then existing = val
                    Next

                    If existing Is Nothing Then
                        deltaListLatest.Add(New Delta(day))
                    Else
                        With existing
                            .Generated += day.Generated
                            .Sold += day.Sold
                            .Buyed += day.Buyed
                            .OutsideGenerated += day.OutsideGenerated
                        End With
                    End If
                Next
                ' Sort uses Delta's typed CompareTo, so rows come out oldest first.
                deltaListLatest.Sort()

                For Each day As Delta In deltaListLatest
                    ' Counters are written raw, with no scaling, unlike the peak columns that
                    ' follow.
                    object_CSV.Write(day.Date.ToString("yyyy/MM/dd"))
                    object_CSV.WriteComma()
                    object_CSV.Write(day.Generated)
                    object_CSV.WriteComma()
                    object_CSV.Write(day.Sold)
                    object_CSV.WriteComma()
                    object_CSV.Write(day.Buyed)
                    object_CSV.WriteComma()
                    object_CSV.Write(day.OutsideGenerated)
                    object_CSV.WriteComma()
                    object_CSV.Write(day.Used)
                    If forMaintenance Then
                        object_CSV.WriteComma()
                        ' Daily peak generation is divided by 100, so a stored 250 prints as 2.5.
                        object_CSV.Write(New Decimal(day.PeakHatuden) / New Decimal(100))
                        object_CSV.WriteComma()
                        object_CSV.Write(day.PeakHatudenTime)
                        object_CSV.WriteComma()
                        ' Syoene is reinterpreted as a signed byte: values above 127 wrap to
                        ' negative, so 255 prints as -1 while 127 stays 127.
                        Dim syoene As Short = day.Syoene
                        If syoene > 127 Then syoene -= 256
                        object_CSV.Write(syoene)
                        object_CSV.WriteComma()
                        object_CSV.Write(New Decimal(day.PeakSyouhi) / New Decimal(100))
                        object_CSV.WriteComma()
                        object_CSV.Write(day.PeakSyouhiTime)
                    End If
                    object_CSV.WriteLine()
                Next
                object_CSV.WriteLine()
            End If

            ' Month-before snapshot; the per-month table subtracts it from the latest values to
            ' build the current month's row.
            If forMaintenance Then
                object_CSV.WriteLine(My.Resources.ID_CSV_BEFORE_MONTH_ADDTION)
                object_CSV.WriteLinePair(My.Resources.ID_CSV_ADDTION_GENE, mf1.AddtionAmount_MonthBefore.AdditionGenerate_Day)
                object_CSV.WriteLinePair(My.Resources.ID_CSV_ADDTION_SELL_GENE, mf1.AddtionAmount_MonthBefore.AdditionSellEle_Day)
                object_CSV.WriteLinePair(My.Resources.ID_CSV_ADDTION_BUY_GENE, mf1.AddtionAmount_MonthBefore.AdditionBuyEle_Day)
                object_CSV.WriteLinePair(My.Resources.ID_CSV_ADDTION_OUTSIDE_GENE, mf1.AddtionAmount_MonthBefore.AdditionOutSide_Generate_Day)
                object_CSV.WriteLine()
                object_CSV.WriteLine()
            End If

            '******************************************************************
            ' 4.年モニター 年間表示（過去１２ヶ月＋当月のデータ）の書き込み
            '******************************************************************
            If outputYearlyData Then
                ' Per-month table, with the same column scheme as the per-day table and
                ' maintenance columns for peaks and the target value.
                object_CSV.WriteLine(My.Resources.ID_CSV_YEAR_MONITOR_GRAPH)
                object_CSV.Write(My.Resources.ID_DATE)
                object_CSV.WriteComma()
                object_CSV.Write(My.Resources.ID_CSV_ADDTION_GENE)
                object_CSV.WriteComma()
                object_CSV.Write(My.Resources.ID_CSV_ADDTION_SELL_GENE)
                object_CSV.WriteComma()
                object_CSV.Write(My.Resources.ID_CSV_ADDTION_BUY_GENE)
                object_CSV.WriteComma()
                object_CSV.Write(My.Resources.ID_CSV_ADDTION_OUTSIDE_GENE)
                object_CSV.WriteComma()
                object_CSV.Write("積算消費電力量")
                If forMaintenance Then
                    object_CSV.WriteComma()
                    object_CSV.Write("ピーク発電電力")
                    object_CSV.WriteComma()
                    object_CSV.Write("ピーク月日")
                    object_CSV.WriteComma()
                    object_CSV.Write("省エネ生活電力目標値")
                    object_CSV.WriteComma()
                    object_CSV.Write("ピーク消費電力")
                    object_CSV.WriteComma()
                    object_CSV.Write("ピーク消費日付")
                End If
                object_CSV.WriteLine()

                Dim deltaList As New List(Of MonthDelta)
                For Each val As AddtionAmountMonth_tbl In mf1.AddtionAmount_5Year
                    ' Stored months whose year or month is 0 are skipped; each kept month is dated
                    ' on its first day.
                    If val.Year <> 0 AndAlso val.Month <> 0 Then
                        deltaList.Add(New MonthDelta(New Date(val.Year + 1995, val.Month, 1),
                                                 val.AddtionGenerate,
                                                 val.AddtionSellEle,
                                                 val.AddtionBuyEle,
                                                 val.AdditionOutSide_Generate,
                                                 val.PeakGenerate,
                                                 val.PeakDays,
                                                 val.EleAccumulation,
                                                 val.PeakConsumption,
                                                 val.PeakConsumptionDays))
                    End If
                Next

                ' The current month's row is built like today's row, against the month-before
                ' snapshot and the ToataDeltaMonth corrections, and only when latest generation
                ' has not fallen below that snapshot.
                If mf1.LatestValue.LatestAdditionValue.AdditionGenerate >= mf1.AddtionAmount_MonthBefore.AdditionGenerate_Day Then
                    Dim generated As Integer = 0
                    Dim sold As Integer = 0
                    Dim buyed As Integer = 0
                    Dim outSideGenerate As Integer = 0

                    Dim peakHatuden_Month As Integer = 0
                    Dim peakHatudenDate As New MonthDay_tbl
                    ' syoeneMokuhyou is never assigned, so the current month's row always shows 0
                    ' in that column.
                    Dim syoeneMokuhyou As Integer = 0
                    Dim peakSyouhi_Month As Integer = 0
                    Dim peakSyouhiDate As New MonthDay_tbl

                    generated = mf1.LatestValue.LatestAdditionValue.AdditionGenerate - mf1.AddtionAmount_MonthBefore.AdditionGenerate_Day + mf1.ToataDeltaMonth.GenerateDeff
                    sold = mf1.LatestValue.LatestAdditionValue.AdditionSellEle - mf1.AddtionAmount_MonthBefore.AdditionSellEle_Day + mf1.ToataDeltaMonth.SellEleDeff
                    buyed = mf1.LatestValue.LatestAdditionValue.AdditionBuyEle - mf1.AddtionAmount_MonthBefore.AdditionBuyEle_Day + mf1.ToataDeltaMonth.BuyEleDeff
                    outSideGenerate = mf1.LatestValue.LatestAdditionValue.AdditionOutSide_Generate - mf1.AddtionAmount_MonthBefore.AdditionOutSide_Generate_Day + mf1.ToataDeltaMonth.OutSideEleDeff

                    peakHatuden_Month = mf1.LatestValue.LatestValueMonth.PeakGenerate_Month
                    peakHatudenDate = mf1.LatestValue.LatestValueMonth.PeakTime_Month
                    peakSyouhi_Month = mf1.LatestValue.LatestValueMonth.PeakConsumption_Month
                    peakSyouhiDate = mf1.LatestValue.LatestValueMonth.PeakConsumptionDate

                    ' Dated on the first of the current month, so it merges with any stored record
                    ' for the same month.
                    deltaList.Add(New MonthDelta(New Date(Date.Today.Year, Date.Today.Month, 1), generated, sold, buyed, outSideGenerate, peakHatuden_Month, peakHatudenDate, syoeneMokuhyou, peakSyouhi_Month, peakSyouhiDate))
                End If

                ' Same merge as the per-day table: one row per month, with counters summed and the
                ' first row's peak fields kept.
                Dim deltaListLatest As New List(Of MonthDelta)
                For Each day As MonthDelta In deltaList
                    Dim existing As MonthDelta = Nothing
                    For Each val As MonthDelta In deltaListLatest
                        If val.Date = day.Date Then existing = val
                    Next

                    If existing Is Nothing Then
                        deltaListLatest.Add(New MonthDelta(day))
                    Else
                        With existing
                            .Generated += day.Generated
                            .Sold += day.Sold
                            .Buyed += day.Buyed
                            .OutsideGenerated += day.OutsideGenerated
                        End With
                    End If
                Next
                ' Oldest month first, through MonthDelta's typed CompareTo.
                deltaListLatest.Sort()

                For Each day As MonthDelta In deltaListLatest
                    ' The quoted characters in the format are literal, so March 2020 prints as
                    ' 2020年03月.
                    object_CSV.Write(day.Date.ToString("yyyy'年'MM'月'"))
                    object_CSV.WriteComma()
                    object_CSV.Write(day.Generated)
                    object_CSV.WriteComma()
                    object_CSV.Write(day.Sold)
                    object_CSV.WriteComma()
                    object_CSV.Write(day.Buyed)
                    object_CSV.WriteComma()
                    object_CSV.Write(day.OutsideGenerated)
                    object_CSV.WriteComma()
                    object_CSV.Write(day.Used)
                    If forMaintenance Then
                        object_CSV.WriteComma()
                        ' Monthly peak generation is divided by 10, but peak consumption two
                        ' columns later by 100.
                        object_CSV.Write(New Decimal(day.PeakHatuden) / New Decimal(10))
                        object_CSV.WriteComma()
                        object_CSV.Write(day.PeakHatudenTime)
                        object_CSV.WriteComma()
                        object_CSV.Write(day.SyoeneMokuhyou)
                        object_CSV.WriteComma()
                        object_CSV.Write(New Decimal(day.PeakSyouhi) / New Decimal(100))
                        object_CSV.WriteComma()
                        object_CSV.Write(day.PeakSyouhiDate)
                    End If
                    object_CSV.WriteLine()
                Next
                object_CSV.WriteLine()
            End If

            ' Closing maintenance block: the latest half-hour date, or the data-error text when
            ' its month or day is 0, then both correction sets, the PAN-ID and the radio and LCD
            ' details.
            If forMaintenance Then
                If mf1.Latest30minDate.Month = 0 OrElse mf1.Latest30minDate.Day = 0 Then
                    object_CSV.WriteLinePair(My.Resources.ID_CSV_LATEST30MIN_DATE, My.Resources.ID_CSV_DATA_ERROR)
                Else
                    object_CSV.WriteLinePair(My.Resources.ID_CSV_LATEST30MIN_DATE, mf1.Latest30minDate)
                End If
                object_CSV.WriteLine()

                object_CSV.WriteLine(My.Resources.ID_CSV_TOTALDIFF_DAY)
                ' These are the same corrections that were added into today's row and the current
                ' month's row above.
                object_CSV.WriteLinePair(My.Resources.ID_CSV_GENE_MOMENT, mf1.TotalDeltaDay.GenerateDeff)
                object_CSV.WriteLinePair(My.Resources.ID_CSV_SELL_MOMENT, mf1.TotalDeltaDay.SellEleDeff)
                object_CSV.WriteLinePair(My.Resources.ID_CSV_BUY_MOMENT, mf1.TotalDeltaDay.BuyEleDeff)
                object_CSV.WriteLinePair(My.Resources.ID_CSV_OUTGENE_MOMENT, mf1.TotalDeltaDay.OutSideEleDeff)
                object_CSV.WriteLine()

                object_CSV.WriteLine(My.Resources.ID_CSV_TOTALDIFF_MONTH)
                object_CSV.WriteLinePair(My.Resources.ID_CSV_GENE_MOMENT, mf1.ToataDeltaMonth.GenerateDeff)
                object_CSV.WriteLinePair(My.Resources.ID_CSV_SELL_MOMENT, mf1.ToataDeltaMonth.SellEleDeff)
                object_CSV.WriteLinePair(My.Resources.ID_CSV_BUY_MOMENT, mf1.ToataDeltaMonth.BuyEleDeff)
                object_CSV.WriteLinePair(My.Resources.ID_CSV_OUTGENE_MOMENT, mf1.ToataDeltaMonth.OutSideEleDeff)
                object_CSV.WriteLine()

                Dim panId As String = ""
                ' The 16 PanId bytes are converted one at a time with Chr and concatenated into
                ' one text.
                For working As Integer = 0 To 15
                    panId &= Chr(mf1.PanId(working))
                Next
                object_CSV.WriteLinePair("PAN-ID", panId)

                ' Fw 0 and 1 reuse the parent and child texts of the header; any other value
                ' prints the data-error text.
                Select Case mf1.Fw
                    Case 0 : strDisp = My.Resources.ID_CSV_PARENTS
                    Case 1 : strDisp = My.Resources.ID_CSV_CHILD
                    Case Else : strDisp = My.Resources.ID_CSV_DATA_ERROR
                End Select
                object_CSV.WriteLinePair("F/W", strDisp)

                object_CSV.WriteLinePair("CH", mf1.Ch, False)
                object_CSV.WriteLine()

                object_CSV.WriteLinePair("LCD明るさ調整値", mf1.LcdCalibVal, False)
                object_CSV.WriteLinePair("LCDコントラスト調整値", mf1.LcdContrast, False)
                ' Only the first four LanMacAddr bytes are written, each as two uppercase hex
                ' digits separated by spaces.
                object_CSV.WriteLinePair("MACアドレス", "{0:X2} {1:X2} {2:X2} {3:X2}", mf1.LanMacAddr(0), mf1.LanMacAddr(1), mf1.LanMacAddr(2), mf1.LanMacAddr(3))
            End If

            ' Closing on the success path and then setting the variable to Nothing keeps the
            ' Finally block from closing the writer a second time.
            object_CSV.Close()
            object_CSV = Nothing

            Return True

        Catch ex As Exception
            ' Any exception raised while opening or writing, including an invalid stored date met
            ' inside the Try, is shown to the user and turned into False.
            MessageBox.Show(ex.Message, My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False

        Finally
            ' Runs after either Return statement, and closes the writer only when the Try did not
            ' reach its own Close.
            If object_CSV IsNot Nothing Then
                object_CSV.Close()
                object_CSV = Nothing
            End If

        End Try

    End Function

End Module
