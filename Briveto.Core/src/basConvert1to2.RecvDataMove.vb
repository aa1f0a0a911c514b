' Decodes one raw byte image, read at fixed offsets, into a new middle-file table handed back by
' reference. The image holds a settings header (0–639), a ring of 1,680 twelve-byte half-hour
' records (640–20799), a ring of 400 twenty-four-byte dated records, a ring of 60
' twenty-eight-byte monthly records and 4-byte totals ending at 32191. Counters are stored low
' byte first and packed dates high byte first. Each ring is unrolled newest first, from the stored
' address or from the slot holding the latest valid date, and m_blDataFlag decides whether the
' half-hour ring is read at all.
Partial Module basConvert1to2

    ''' <summary>
    ''' Fills bfMiddleFile1 from bytInput by absolute offsets, so the array must reach index 32191,
    ''' that is at least 32,192 bytes; a shorter array raises an index error that the handler
    ''' re-raises. The header is read first. After that, m_blDataFlag decides whether the half-hour
    ''' ring is unrolled; a zero month or day in either the last-update date or the half-hour time
    ''' stamp clears it. The blocks after the ring are read whatever the flag holds.
    ''' </summary>
    Public Sub RecvDataMove(ByRef bytInput() As Byte, ByRef bfMiddleFile1 As basMainTable.Veltalor2_NewMiddleFile1_tbl)
        Dim i As Short
        Dim x As Short
        ' y is the packing index used when ring records are copied out compactly, counting only
        ' the records actually written.
        Dim y As Short
        Dim strTmp As String
        Dim StrTmp2 As String
        ' Despite its name this holds the latest valid date found so far in each ring scan; it
        ' starts at 2000/1/1, so only later dates can set AddtionNum.
        Dim dtLast30min As Date
        Dim strHex As String
        ' These three bytes receive the first, middle and last fields of a packed ring date: the
        ' year offset from 1995, the month and the day.
        Dim bytDayFlag As Byte
        Dim bytWaterFlag As Byte
        Dim bytGasFlag As Byte
        ' Slot index of the record with the latest date in the ring being scanned; as a local
        ' Short it starts at 0, which is also the result when no slot beats 2000/1/1.
        Dim AddtionNum As Short
        Dim AddtionDate As Date
        ' Per-slot decoded year offset, month and day. ReDim sizes them to 400 slots for the dated
        ' ring and later to 60 for the monthly ring, and a zero month or day marks an empty or
        ' invalid slot.
        Dim YY1() As Byte
        Dim MM1() As Byte
        Dim DD1() As Byte
        Dim strTmpDay As String
        ' Holds the two date bytes of a slot combined into one 16-bit value; zero means the slot
        ' is empty.
        Dim num As Integer

        ' Any runtime error below, such as an index past the end of bytInput or a failed
        ' conversion, jumps to HandleError, which raises it again to the caller.
        On Error GoTo HandleError
        'データの有無・・・有り
        '初期設定
        m_blDataFlag = True


        ' A new table replaces the one the caller passed, so nothing from an earlier call survives
        ' into this result.
        bfMiddleFile1 = New basMainTable.Veltalor2_NewMiddleFile1_tbl
        ' Initialize runs before any field is written. Every field this routine skips keeps
        ' whatever Initialize set, for example the half-hour entries when m_blDataFlag is False
        ' and ring entries for invalid dates.
        bfMiddleFile1.Initialize()
        '管理情報
        '１	管理情報	A-1	EEPROMバージョン	10	2	0000h	0100h
        bfMiddleFile1.LatestSetting.ManagementData.EEPROMVersion(0) = CByte("&H" & Hex(bytInput(0)))
        bfMiddleFile1.LatestSetting.ManagementData.EEPROMVersion(1) = CByte("&H" & Hex(bytInput(1)))
        '２	管理情報	A-2	予備	12	2	0006h	00h
        bfMiddleFile1.LatestSetting.ManagementData.Reserve(0) = CByte("&H" & Hex(bytInput(2)))
        bfMiddleFile1.LatestSetting.ManagementData.Reserve(1) = CByte("&H" & Hex(bytInput(3)))

        '動作状態
        '３	動作状態	B-1	チェックコード	14	2	0000h	0800h
        bfMiddleFile1.LatestSetting.OperateState.CheckCoad(0) = CByte("&H" & Hex(bytInput(4)))
        bfMiddleFile1.LatestSetting.OperateState.CheckCoad(1) = CByte("&H" & Hex(bytInput(5)))
        '４	動作状態	B-２	動作開始日付　年月日	16	3	00000000h	00000000h
        bfMiddleFile1.LatestSetting.OperateState.OparateStartDate.Year = CByte("&H" & Hex(bytInput(6)))
        bfMiddleFile1.LatestSetting.OperateState.OparateStartDate.Month = CByte("&H" & Hex(bytInput(7)))
        bfMiddleFile1.LatestSetting.OperateState.OparateStartDate.Day = CByte("&H" & Hex(bytInput(8)))
        '５	動作状態	B-2	動作開始日付　時分秒	19	3	00000000h	00000000h
        bfMiddleFile1.LatestSetting.OperateState.OparateStartDate.Hour = CByte("&H" & Hex(bytInput(9)))
        bfMiddleFile1.LatestSetting.OperateState.OparateStartDate.Minutes = CByte("&H" & Hex(bytInput(10)))
        bfMiddleFile1.LatestSetting.OperateState.OparateStartDate.Second = CByte("&H" & Hex(bytInput(11)))
        '６	動作状態	B-3	最終更新日付　年月日	22	3	00000000h	00000000h
        bfMiddleFile1.LatestSetting.OperateState.LastOperateDate.Year = CByte("&H" & Hex(bytInput(12)))
        ' Bytes 12 to 17 hold the last-update date in the same six-byte order; its month and day
        ' are tested below to set m_blDataFlag.
        bfMiddleFile1.LatestSetting.OperateState.LastOperateDate.Month = CByte("&H" & Hex(bytInput(13)))
        bfMiddleFile1.LatestSetting.OperateState.LastOperateDate.Day = CByte("&H" & Hex(bytInput(14)))
        '７	動作状態	B-3	最終更新日付　時分秒	25	3	00000000h	00000000h
        bfMiddleFile1.LatestSetting.OperateState.LastOperateDate.Hour = CByte("&H" & Hex(bytInput(15)))
        bfMiddleFile1.LatestSetting.OperateState.LastOperateDate.Minutes = CByte("&H" & Hex(bytInput(16)))
        bfMiddleFile1.LatestSetting.OperateState.LastOperateDate.Second = CByte("&H" & Hex(bytInput(17)))
        '８	動作状態	B-4	受信確率	28	1	00h	00h
        bfMiddleFile1.LatestSetting.OperateState.ReceptionProbability = CByte("&H" & Hex(bytInput(18)))
        '９	動作状態	B-4	デモフラグ	29	1	00h	02h
        bfMiddleFile1.LatestSetting.OperateState.Demo = CByte("&H" & Hex(bytInput(19)))
        '１０	動作状態	B-4	親機種	30	1	00h	40h
        bfMiddleFile1.LatestSetting.OperateState.Parents = CByte("&H" & Hex(bytInput(20)))
        '１１	動作状態	B-4	インジケータ中継器	31	1	00h	04h
        bfMiddleFile1.LatestSetting.OperateState.IndicateRelay = CByte("&H" & Hex(bytInput(21)))
        '１２	動作状態	B-5	発電起算	32	1	00h	00h
        bfMiddleFile1.LatestSetting.OperateState.GenerateStart_Record = CByte("&H" & Hex(bytInput(22)))
        '１３	動作状態	B-5	発電起算	33	1	00h	00h
        bfMiddleFile1.LatestSetting.OperateState.GenerateEnd_Record = CByte("&H" & Hex(bytInput(23)))
        '１４	動作状態	B-5	発電起算	34	1	00h	00h
        bfMiddleFile1.LatestSetting.OperateState.GenerateAnniversary_Record = CByte("&H" & Hex(bytInput(24)))
        '１５	動作状態	B-5	追加発電記録	35	1	00h	00h
        bfMiddleFile1.LatestSetting.OperateState.AdditionGenerateArrive_Record = CByte("&H" & Hex(bytInput(25)))
        '１６	動作状態	B-7	子機初期化終了フラグ	36	1	00h	00h
        bfMiddleFile1.LatestSetting.OperateState.ChildInitEndFlag = CByte("&H" & Hex(bytInput(26)))
        '１７	動作状態	B-7	予備	37	2	0000h	00h
        bfMiddleFile1.LatestSetting.OperateState.Reserve = bytInput(27)

        ' A zero month or day in the last-update date marks the image as having no usable data.
        ' Clearing m_blDataFlag here skips the half-hour ring later, but every other block is
        ' still read.
        If bfMiddleFile1.LatestSetting.OperateState.LastOperateDate.Month = 0 Or bfMiddleFile1.LatestSetting.OperateState.LastOperateDate.Day = 0 Then
            m_blDataFlag = False
        End If

        '１８	動作状態	B-6	温度１タッチパネル補正値	40	2	0000h	0000h
        strTmp = ""
        strHex = ""
        For i = 0 To 1
            ' The two-byte value is stored low byte first, so the loop reads the higher index
            ' first to put the high byte at the front. With byte 28 = 0x34 and byte 29 = 0x12 the
            ' text becomes "12" then "1234", that is &H1234 = 4660.
            strHex = Hex(bytInput(29 - i))
            ' Padding to two digits keeps each byte in its own place: without it, high 0x12 and
            ' low 0x05 would join as "125" (293) instead of "1205" (4613).
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next i
        ' The four-digit hex text is converted to a Short. The same reverse-and-pad pattern recurs
        ' for every two-byte field below, only with a different top index.
        bfMiddleFile1.LatestSetting.CalibrationValue.TPanelAdjustment_1 = CShort("&H" & strTmp)
        '１９	動作状態	B-6	温度２タッチパネル補正値	42	2	0000h	0000h
        strTmp = ""
        strHex = ""
        ' The second calibration value uses bytes 30–31, the third 32–33 and the fourth 34–35,
        ' each read high index first.
        For i = 0 To 1
            strHex = Hex(bytInput(31 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next i
        bfMiddleFile1.LatestSetting.CalibrationValue.TPanelAdjustment_2 = CShort("&H" & strTmp)
        '２０	動作状態	B-6	温度３タッチパネル補正値	44	2	0000h	0000h
        strTmp = ""
        strHex = ""
        For i = 0 To 1
            strHex = Hex(bytInput(33 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next i
        bfMiddleFile1.LatestSetting.CalibrationValue.TPanelAdjustment_3 = CShort("&H" & strTmp)
        '96	動作状態	B-6	温度４タッチパネル補正値	46	2	0000h	0000h
        strTmp = ""
        strHex = ""
        For i = 0 To 1
            strHex = Hex(bytInput(35 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next i
        bfMiddleFile1.LatestSetting.CalibrationValue.TPanelAdjustment_4 = CShort("&H" & strTmp)


        ' 過去エラー
        bfMiddleFile1.LatestSetting.PastError.LatestErrorNo = CByte("&H" & Hex(bytInput(36)))

        ' Bytes 37 to 39 are copied raw into the reserve array, so the error log starts at 40.
        For i = 0 To 2
            bfMiddleFile1.LatestSetting.PastError.Reserve(i) = bytInput(37 + i)
        Next
        ' x is the byte offset of the current error record; it starts right after the reserve
        ' bytes and advances by 8 per record.
        x = 40
        ' Fifty 8-byte error records fill bytes 40 to 439 (40 + 50 × 8 = 440), so the next field
        ' starts at 440.
        For i = 0 To 49
            With bfMiddleFile1.LatestSetting.PastError.ErrorDate(i)
                .ErrorCoadDivide = CByte("&H" & Hex(bytInput(x)))
                .ErrorCoadDetail = CByte("&H" & Hex(bytInput(x + 1)))
                .ErrorDate.Year = CByte("&H" & Hex(bytInput(x + 2)))
                .ErrorDate.Month = CByte("&H" & Hex(bytInput(x + 3)))
                .ErrorDate.Day = CByte("&H" & Hex(bytInput(x + 4)))
                .ErrorDate.Hour = CByte("&H" & Hex(bytInput(x + 5)))
                .ErrorDate.Minutes = CByte("&H" & Hex(bytInput(x + 6)))
                ' The eighth byte of each record goes to ErrorDate.Reserve, so these stamps carry
                ' no seconds field, unlike the six-byte operation dates.
                .ErrorDate.Reserve = CByte("&H" & Hex(bytInput(x + 7)))
            End With
            ' After the last record x is 440; its next use is as a plain loop counter inside the
            ' terminal entries.
            x = x + 8
        Next


        '２４	子機通信設定（3）	M-3	予備	440	1	00	00
        bfMiddleFile1.LatestSetting.InitialSetting.Reserve1 = bytInput(440)
        '２５	初期設定	D-1	太陽光パネル容量	441	1	00	
        bfMiddleFile1.LatestSetting.InitialSetting.SensorCapacity = bytInput(441)
        '２６	初期設定	D-1	太陽電池パネル容量	442	2	0070	
        strTmp = ""
        strHex = ""
        For i = 0 To 1
            ' Panel capacity is little-endian in bytes 442–443, read as 443 then 442.
            strHex = Hex(bytInput(443 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next i
        bfMiddleFile1.LatestSetting.InitialSetting.SolarBattelyCapa = CShort("&H" & strTmp)
        '２７	初期設定	D-1	初期時設置日時　年	444	1	-	
        bfMiddleFile1.LatestSetting.InitialSetting.SettingDay.Year = CByte("&H" & Hex(bytInput(444)))
        '２８	初期設定	D-1	初期時設置日時　月	445	1	-	
        bfMiddleFile1.LatestSetting.InitialSetting.SettingDay.Month = CByte("&H" & Hex(bytInput(445)))
        '２９	初期設定	D-1	初期時設置日時　日	446	1	-	
        bfMiddleFile1.LatestSetting.InitialSetting.SettingDay.Day = CByte("&H" & Hex(bytInput(446)))
        '３０	初期設定	D-1	初期時設置日時　空き	447	1	-	
        bfMiddleFile1.LatestSetting.InitialSetting.SettingDay.Reserve = CByte("&H" & Hex(bytInput(447)))
        '３１	初期設定	D-2	夜間電力時設定　開始時刻　時	448	1	-	
        '３２	初期設定	D-2	夜間電力時設定　開始時刻　分	449	1	-	
        '３３	初期設定	D-2	夜間電力時設定　終了時刻　時	450	1	-	
        '３４	初期設定	D-2	夜間電力時設定　終了時刻　分	451	1	-	
        For i = 0 To 3
            ' Bytes 448 to 451 are copied in order, one byte each, into the four-element
            ' InhabitableArea array; no hour/minute pairs are combined.
            bfMiddleFile1.LatestSetting.InitialSetting.InhabitableArea(i) = CByte("&H" & Hex(bytInput(448 + i)))
        Next

        '３５	初期設定	D-3	外部発電システム設置有無	452	1	00	
        bfMiddleFile1.LatestSetting.InitialSetting.OutsideGenerate_Flag = CByte("&H" & Hex(bytInput(452)))
        '３６	初期設定	D-3	予備(未定義部分)	453	1	00	
        bfMiddleFile1.LatestSetting.InitialSetting.Reserve2 = CByte("&H" & Hex(bytInput(453)))
        '３７	初期設定	D-3	外部発電容量	454	2	0000	
        strTmp = ""
        strHex = ""
        For i = 0 To 1
            ' External capacity uses the same low-byte-first layout at 454–455.
            strHex = Hex(bytInput(455 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next i
        bfMiddleFile1.LatestSetting.InitialSetting.OutSideGenerate_Capa = CShort("&H" & strTmp)
        '３８	初期設定	D-4	水センサー設置有無	456	1	00	
        bfMiddleFile1.LatestSetting.InitialSetting.WaterSensor_Flag = CByte("&H" & Hex(bytInput(456)))
        '３９	初期設定	D-4	ガスセンサー設置	457	1	00	
        bfMiddleFile1.LatestSetting.InitialSetting.GasSensor_Flag = CByte("&H" & Hex(bytInput(457)))
        '４０	初期設定	D-4	定期点検日表示有無	458	1	00	
        bfMiddleFile1.LatestSetting.InitialSetting.RegularCheckDisp_Flag = CByte("&H" & Hex(bytInput(458)))
        '４１	初期設定	D-5	予備(未定義部分)	459	1	00	
        bfMiddleFile1.LatestSetting.InitialSetting.Reserve3 = bytInput(459)
        ' Six version entries of 4 bytes each occupy 460 to 483; entry i starts at 460 + 4i, so
        ' entry 5 starts at 480.
        For i = 0 To 5
            With bfMiddleFile1.LatestSetting.TermVersion(i)
                '４２ 子機ごとへバージョン情報	E-1	期ごとの終了処理	460	1	00	
                .TermEnd = CByte("&H" & Hex(bytInput(460 + (i * 4))))
                '４３ 子機ごとへバージョン情報	E-1	期ごとの終了処理	461	1	00	
                .TermKind = CByte("&H" & Hex(bytInput(461 + (i * 4))))
                '４４ 子機ごとへバージョン情報	E-１	FRMバージョン（主要）	462	1	00	
                .FrmVersion(0) = CByte("&H" & Hex(bytInput(462 + (i * 4))))
                '４５ 子機ごとへバージョン情報	E-1	FRMバージョン（従テキスト）	463	1	00	
                .FrmVersion(1) = CByte("&H" & Hex(bytInput(463 + (i * 4))))
            End With
        Next

        ' Two terminal entries of 8 bytes each occupy 484 to 499; entry i starts at 484 + 8i.
        For i = 0 To 1
            With bfMiddleFile1.LatestSetting.Trancemit(i)
                '４７	各端末設定	F-1-2	種別	484	1	-	
                .Model = CByte("&H" & Hex(bytInput(484 + (i * 8))))
                '４８	各端末設定	F-1-1	設定状態	485	1	03-	
                .SetiingState = CByte("&H" & Hex(bytInput(485 + (i * 8))))
                '４９	各端末設定	F-1-3	ソフトアドレス	486	2	-	
                strTmp = ""
                strHex = ""
                ' x is reused here as the byte counter; its earlier value as the error-record
                ' offset is no longer needed.
                For x = 0 To 1
                    ' Index 487 - x + 8i reads the address high byte first: for entry i = 1 that
                    ' is byte 495 and then byte 494.
                    strHex = Hex(bytInput(487 - x + (i * 8)))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                Next x
                .ShortAddress = CShort("&H" & strTmp)
                '５０	各端末設定	F-1-4	付加装置	488	1	-	
                .AttachDevice = CByte("&H" & Hex(bytInput(488 + (i * 8))))
                '５１，５２，５３	各端末設定	F-1-5	違いの引き渡しの部分	489	3	-	
                For x = 0 To 2
                    ' The reserve bytes follow at 489 + x + 8i, so entry 1 ends at 499, just
                    ' before the input-form fields at 500.
                    bfMiddleFile1.LatestSetting.Trancemit(i).Reserve(x) = bytInput(489 + (x + (i * 8)))
                Next
            End With
        Next

        '５４	入力形態	G-1	補助・強動CT設定１	500	1	-	
        bfMiddleFile1.LatestSetting.InputAttributeSetting.Pawacon1 = CByte("&H" & Hex(bytInput(500)))
        '５５	入力形態	G-1	補助・強動CT設定２	501	1	-	
        bfMiddleFile1.LatestSetting.InputAttributeSetting.Pawacon2 = CByte("&H" & Hex(bytInput(501)))
        '５６	入力形態	G-1	補助・強動CT設定3	502	1	-	
        bfMiddleFile1.LatestSetting.InputAttributeSetting.EnhancingCT = CByte("&H" & Hex(bytInput(502)))
        '５７	入力形態	G-1	ガスセンサー	503	1	-	
        bfMiddleFile1.LatestSetting.InputAttributeSetting.Gas = CByte("&H" & Hex(bytInput(503)))
        '５８	入力形態	G-1	水センサー	504	1	-	
        bfMiddleFile1.LatestSetting.InputAttributeSetting.WaterService = CByte("&H" & Hex(bytInput(504)))
        '５９，６０，６１	入力形態	G-1	違いの引き渡し	505	3	-	
        For i = 0 To 2
            ' Bytes 505 to 507 are copied raw, which closes the input-form group before the system
            ' settings start at 508.
            bfMiddleFile1.LatestSetting.InputAttributeSetting.Reserve(i) = bytInput(505 + i)
        Next

        '６３	システム設定	H-1	表示スタイル	508	1	00	
        bfMiddleFile1.LatestSetting.SystemSetting.DispStyle = CByte("&H" & Hex(bytInput(508)))
        '６４	システム設定	H-1	壁紙	509	1	00	
        bfMiddleFile1.LatestSetting.SystemSetting.WallPaper = CByte("&H" & Hex(bytInput(509)))
        '６５	システム設定	H-1	発電電力表示単位	510	1	01	
        bfMiddleFile1.LatestSetting.SystemSetting.GenarateScall = CByte("&H" & Hex(bytInput(510)))
        '６６	システム設定	H-1	消費電力表示単位	511	1	01	
        bfMiddleFile1.LatestSetting.SystemSetting.ConsumptionScall = CByte("&H" & Hex(bytInput(511)))
        '６７	システム設定	H-1	水道値限度表示設定	512	1	00	
        bfMiddleFile1.LatestSetting.SystemSetting.GraphDisplay = CByte("&H" & Hex(bytInput(512)))
        '６８	システム設定	H-1	水道量表示単位	513	1	01	
        bfMiddleFile1.LatestSetting.SystemSetting.WaterScall = CByte("&H" & Hex(bytInput(513)))
        '６９	システム設定	H-1	ガス消費量表示	514	1	01	
        bfMiddleFile1.LatestSetting.SystemSetting.GasScall = CByte("&H" & Hex(bytInput(514)))
        '７０	システム設定	I-2	明るさ自動調節	515	1	00	
        bfMiddleFile1.LatestSetting.SystemSetting.BrightRegulation = CByte("&H" & Hex(bytInput(515)))
        '２４	子機通信設定（4）	M-4	バックライト消灯動作	516	1	02	
        bfMiddleFile1.LatestSetting.SystemSetting.BackRight_Action = CByte("&H" & Hex(bytInput(516)))
        '２４	子機通信設定（5）	M-4	バックライト消灯時間	517	1	0A	
        bfMiddleFile1.LatestSetting.SystemSetting.BackRight_Time = CByte("&H" & Hex(bytInput(517)))
        '７１	システム設定	I-4	輝度	518	1	00	
        bfMiddleFile1.LatestSetting.SystemSetting.Illumination = CByte("&H" & Hex(bytInput(518)))
        '７２	システム設定	H-1	売電価格変換	519	1	28	
        bfMiddleFile1.LatestSetting.SystemSetting.SellElectric_Scall = CByte("&H" & Hex(bytInput(519)))
        '７３	システム設定	H-1	買入電力変換	520	1	33	
        bfMiddleFile1.LatestSetting.SystemSetting.BuyElectric_Scall = CByte("&H" & Hex(bytInput(520)))
        '７４	システム設定	I-4	スピーカー音声　音量	521	1	00	
        bfMiddleFile1.LatestSetting.SystemSetting.Volume = CByte("&H" & Hex(bytInput(521)))
        '７５	システム設定	I-4	スピーカー音声　選切	522	1	00	
        bfMiddleFile1.LatestSetting.SystemSetting.TVSound_Flag = CByte("&H" & Hex(bytInput(522)))
        '７６	システム設定	I-4	画面切り替え設定	523	1	00	
        bfMiddleFile1.LatestSetting.SystemSetting.DisplayChange_Flag = CByte("&H" & Hex(bytInput(523)))
        '７７	システム設定	I-4	画面切り替え設定開始時刻　時	524	1	00	
        bfMiddleFile1.LatestSetting.SystemSetting.DisplayChange_StartTime.Hour = CByte("&H" & Hex(bytInput(524)))
        '７８	システム設定	I-4	画面切り替え設定開始時刻　分	525	1	00	
        bfMiddleFile1.LatestSetting.SystemSetting.DisplayChange_StartTime.Minutes = CByte("&H" & Hex(bytInput(525)))
        '７９	システム設定	I-4	画面切り替え設定終了時刻　時	526	1	00	
        bfMiddleFile1.LatestSetting.SystemSetting.DiaplayChange_EndTime.Hour = CByte("&H" & Hex(bytInput(526)))
        '８０	システム設定	I-4	画面切り替え設定終了時刻　分	527	1	00	
        bfMiddleFile1.LatestSetting.SystemSetting.DiaplayChange_EndTime.Minutes = CByte("&H" & Hex(bytInput(527)))
        'Ｈ-4	おめでとうメッセージ表示	528	1	00
        bfMiddleFile1.LatestSetting.SystemSetting.CongratulationFlag = CByte("&H" & Hex(bytInput(528)))

        '８１，８２，８３	システム設定	H-4	違いの引き渡しの部分	529	3	-	
        For i = 0 To 2
            ' Bytes 529 to 531 are copied raw, so the internet settings begin at 532.
            bfMiddleFile1.LatestSetting.SystemSetting.Reserve(i) = bytInput(529 + i)
        Next

        '８５    インターネット設定   L-1 DHCPサーバー使用                  532    1
        bfMiddleFile1.LatestSetting.InternetSetting.DHCPServer_Flag = CByte("&H" & Hex(bytInput(532)))

        '８６    インターネット設定   L-2 ＩＰアドレス                      533    4
        '８７    インターネット設定   L-2 サブネット				 537	4	
        '８９    インターネット設定   L-2 ＤＮＳサーバー				 545	4	
        '９２    インターネット設定   L-2 ＥＣＨＯサーバー			 550	1	
        For i = 0 To 3
            ' One pass reads five addresses of 4 bytes each, starting at 533, 537, 541, 545 and
            ' 549 and ending at 552. Address bytes keep their stored order; unlike the counters,
            ' nothing is reversed.
            bfMiddleFile1.LatestSetting.InternetSetting.IPAddress(i) = CByte("&H" & Hex(bytInput(533 + i)))
            bfMiddleFile1.LatestSetting.InternetSetting.SubnetMask(i) = CByte("&H" & Hex(bytInput(537 + i)))
            bfMiddleFile1.LatestSetting.InternetSetting.DefaultGateway(i) = CByte("&H" & Hex(bytInput(541 + i)))
            bfMiddleFile1.LatestSetting.InternetSetting.DNSServer(i) = CByte("&H" & Hex(bytInput(545 + i)))
            bfMiddleFile1.LatestSetting.InternetSetting.ProxyServer(i) = CByte("&H" & Hex(bytInput(549 + i)))
        Next

        '９４    インターネット設定   L-2 予備情報                                          
        '９５    インターネット設定   L-2 予備情報                                          
        '９６    インターネット設定   L-2 予備情報                                          
        For i = 0 To 2
            ' Bytes 553 to 555 follow the last address and are copied raw.
            bfMiddleFile1.LatestSetting.InternetSetting.Reserve(i) = bytInput(553 + i)
        Next
        '９８	省エネ設計	g-2-4	電力目標値	556	2	-	
        strTmp = ""
        strHex = ""
        For i = 0 To 1
            ' The target values at 556–557, 558–559 and 560–561 are little-endian Shorts built in
            ' the same way as the calibration values.
            strHex = Hex(bytInput(557 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next i
        bfMiddleFile1.LatestSetting.EnergyConservationSetting.EleTargetValue = CShort("&H" & strTmp)
        '９９	省エネ設計	g-2-4	ガス目標値	558	2	-	
        strTmp = ""
        strHex = ""
        For i = 0 To 1
            strHex = Hex(bytInput(559 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next i
        bfMiddleFile1.LatestSetting.EnergyConservationSetting.GasTargetValue = CShort("&H" & strTmp)
        '100	省エネ設計	g-2-4	水道目標値	560	2	-	
        strTmp = ""
        strHex = ""
        For i = 0 To 1
            strHex = Hex(bytInput(561 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next i
        bfMiddleFile1.LatestSetting.EnergyConservationSetting.WaterTargetValue = CShort("&H" & strTmp)
        'g-4	省エネ設計
        '101	省エネ設計	g-4	電気情報表示スイッチ	562	1	-	
        bfMiddleFile1.LatestSetting.EnergyConservationSetting.EleEventRecord = CByte("&H" & Hex(bytInput(562)))
        '102	省エネ設計	g-4	電力アイデア記録数	563	1	-	
        bfMiddleFile1.LatestSetting.EnergyConservationSetting.EleIdeaCount = CByte("&H" & Hex(bytInput(563)))
        '103	省エネ設計	g-4	電気情報表示機能	564	1	-	
        bfMiddleFile1.LatestSetting.EnergyConservationSetting.EleInfoDisp_Flag = CByte("&H" & Hex(bytInput(564)))
        '104	省エネ設計	g-4	水道情報表示スイッチ	565	1	-	
        bfMiddleFile1.LatestSetting.EnergyConservationSetting.WaterEventRecord = CByte("&H" & Hex(bytInput(565)))
        '105	省エネ設計	g-4	水道アイデア記録数	566	1	-	
        bfMiddleFile1.LatestSetting.EnergyConservationSetting.WaterIdeaCount = CByte("&H" & Hex(bytInput(566)))
        '106	省エネ設計	g-4	水道情報表示機能	567	1	-	
        bfMiddleFile1.LatestSetting.EnergyConservationSetting.WaterInfoDisp_Flag = CByte("&H" & Hex(bytInput(567)))
        '107	省エネ設計	g-4	ガス情報表示スイッチ	568	1	-	
        bfMiddleFile1.LatestSetting.EnergyConservationSetting.GasEventRecord = CByte("&H" & Hex(bytInput(568)))
        '108	省エネ設計	g-4	ガスアイデア記録数	569	1	-	
        bfMiddleFile1.LatestSetting.EnergyConservationSetting.GasIdeaCount = CByte("&H" & Hex(bytInput(569)))
        '109	省エネ設計	g-4	ガス情報表示機能	570	1	-	
        bfMiddleFile1.LatestSetting.EnergyConservationSetting.GasInfoDisp = CByte("&H" & Hex(bytInput(570)))
        '省エネ設計	g-4	予備	571	1
        bfMiddleFile1.LatestSetting.EnergyConservationSetting.Reserve = bytInput(571)

        '擬似ナビ判定に使う設定
        '110	擬似ナビ設定	h-1	擬似ナビ有無	572	1	-	
        bfMiddleFile1.LatestSetting.VertualNaviSetting.VertualNavi_Flag = CByte("&H" & Hex(bytInput(572)))
        '111	擬似ナビ設定	h-1	擬似ナビ太陽光パネル方位	573	1	00	
        bfMiddleFile1.LatestSetting.VertualNaviSetting.PseudoSolarbattery_Azimuth = CByte("&H" & Hex(bytInput(573)))
        '112	擬似ナビ　設定	h-1	擬似ナビ太陽光パネル俯角	574	1	0A	
        bfMiddleFile1.LatestSetting.VertualNaviSetting.PseudoSolarbattery_Angle = CByte("&H" & Hex(bytInput(574)))
        '113	擬似ナビ設定	h-1	擬似ナビ屋根方向	575	1	00	
        bfMiddleFile1.LatestSetting.VertualNaviSetting.VirtualRoof_Azimuth = CByte("&H" & Hex(bytInput(575)))
        '114	擬似ナビ設定	h-1	擬似ナビ屋根俯角	576	1	14	
        bfMiddleFile1.LatestSetting.VertualNaviSetting.VirtualRoof_Angle = CByte("&H" & Hex(bytInput(576)))
        '115	擬似ナビ設定	h-1	サイト配設利用方向フラグ	577	1	00	
        bfMiddleFile1.LatestSetting.VertualNaviSetting.SidesArrangement_Flag = CByte("&H" & Hex(bytInput(577)))
        '116	擬似ナビ設定	h-1	現版適正値	578	1	-	
        bfMiddleFile1.LatestSetting.VertualNaviSetting.CurrentValue = bytInput(578)
        '117	擬似ナビ設定	h-1	基本補正値	579	1	-	
        bfMiddleFile1.LatestSetting.VertualNaviSetting.BasicOffset = CByte("&H" & Hex(bytInput(579)))

        '119-122	最新追加発電電力量	580	4	-	
        strTmp = ""
        strHex = ""
        ' Four-byte counters are also stored low byte first. Reading 583 down to 580 builds eight
        ' hex digits: bytes 0x10, 0x27, 0x00, 0x00 give "00002710", which is 10000.
        For i = 0 To 3
            strHex = Hex(bytInput(583 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next i
        ' CInt takes the eight-digit text; the same pattern follows for the sell, buy and external
        ' totals at 584, 588 and 592.
        bfMiddleFile1.LatestValue.LatestAdditionValue.AdditionGenerate = CInt("&H" & strTmp)
        '123-126	最新追加売電電力量	584	4	-	
        strTmp = ""
        strHex = ""
        For i = 0 To 3
            strHex = Hex(bytInput(587 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next i
        bfMiddleFile1.LatestValue.LatestAdditionValue.AdditionSellEle = CInt("&H" & strTmp)
        '127-130	最新追加買電電力量	588	4	-	
        strTmp = ""
        strHex = ""
        For i = 0 To 3
            strHex = Hex(bytInput(591 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next i
        bfMiddleFile1.LatestValue.LatestAdditionValue.AdditionBuyEle = CInt("&H" & strTmp)
        '131-134	外部発電	592	4	-	
        strTmp = ""
        strHex = ""
        For i = 0 To 3
            strHex = Hex(bytInput(595 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next i
        bfMiddleFile1.LatestValue.LatestAdditionValue.AdditionOutSide_Generate = CInt("&H" & strTmp)

        '135-137	水道量加算量	596	3	-	
        bfMiddleFile1.LatestValue.LatestAdditionValue.AdditionWater(0) = CByte("&H" & Hex(bytInput(596)))
        ' The three water bytes at 596–598 and the three gas bytes at 599–601 stay separate array
        ' elements; they are never combined into one number.
        bfMiddleFile1.LatestValue.LatestAdditionValue.AdditionWater(1) = CByte("&H" & Hex(bytInput(597)))
        bfMiddleFile1.LatestValue.LatestAdditionValue.AdditionWater(2) = CByte("&H" & Hex(bytInput(598)))
        '138-140	ガス加算量	599	3	-	
        bfMiddleFile1.LatestValue.LatestAdditionValue.AdditionGas(0) = CByte("&H" & Hex(bytInput(599)))
        bfMiddleFile1.LatestValue.LatestAdditionValue.AdditionGas(1) = CByte("&H" & Hex(bytInput(600)))
        bfMiddleFile1.LatestValue.LatestAdditionValue.AdditionGas(2) = CByte("&H" & Hex(bytInput(601)))

        '141-142	予備	602	2	-	
        bfMiddleFile1.LatestValue.LatestAdditionValue.Reserve(0) = bytInput(602)
        ' Bytes 602–603 are copied raw and close the 24-byte latest-addition block that started at
        ' 580.
        bfMiddleFile1.LatestValue.LatestAdditionValue.Reserve(1) = bytInput(603)

        '143-144	最新日データ	発電ピーク電力	604	2	-	
        strTmp = ""
        strHex = ""
        For i = 0 To 1
            strHex = Hex(bytInput(605 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next i
        ' The day peak at 604–605 is little-endian; the peak time after it is two single bytes,
        ' hour then minute.
        bfMiddleFile1.LatestValue.LatestValueDay.PeakGenerate_Day = CShort("&H" & strTmp)
        '145-146	最新日データ	発電ピーク時刻	606	2	-	
        bfMiddleFile1.LatestValue.LatestValueDay.PeakTime_Day.Hour = CByte("&H" & Hex(bytInput(606)))
        bfMiddleFile1.LatestValue.LatestValueDay.PeakTime_Day.Minutes = CByte("&H" & Hex(bytInput(607)))
        '147	最新日データ	最高温度	608	1	-	
        bfMiddleFile1.LatestValue.LatestValueDay.MaxTemperature_Day = CByte("&H" & Hex(bytInput(608)))
        '148	最新日データ	最低温度	609	1	-	
        bfMiddleFile1.LatestValue.LatestValueDay.MinTemperature_Day = CByte("&H" & Hex(bytInput(609)))
        '149	最新日データ	最高湿度	610	1	-	
        bfMiddleFile1.LatestValue.LatestValueDay.MaxHumidity_Day = CByte("&H" & Hex(bytInput(610)))
        '150	最新日データ	最低湿度	611	1	-	
        bfMiddleFile1.LatestValue.LatestValueDay.MinHumidity_Day = CByte("&H" & Hex(bytInput(611)))
        '151-152	最新月データ	発電ピーク電力	612	2	-	
        strTmp = ""
        strHex = ""
        For i = 0 To 1
            strHex = Hex(bytInput(613 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next i
        ' The month block repeats the day layout from 612, with a month and day at 614–615 in
        ' place of an hour and minute.
        bfMiddleFile1.LatestValue.LatestValueMonth.PeakGenerate_Month = CShort("&H" & strTmp)

        '153-154	最新月データ	発電最高日時	614	2	-	
        bfMiddleFile1.LatestValue.LatestValueMonth.PeakTime_Month.Month = CByte("&H" & Hex(bytInput(614)))
        bfMiddleFile1.LatestValue.LatestValueMonth.PeakTime_Month.Day = CByte("&H" & Hex(bytInput(615)))
        '155	最新月データ	最高温度	616	1	-	
        bfMiddleFile1.LatestValue.LatestValueMonth.MaxTemperature_Month = CByte("&H" & Hex(bytInput(616)))
        '156	最新月データ	最低温度	617	1	-	
        bfMiddleFile1.LatestValue.LatestValueMonth.MinTemperature_Month = CByte("&H" & Hex(bytInput(617)))
        '157	最新月データ	平均湿度	618	1	-	
        bfMiddleFile1.LatestValue.LatestValueMonth.AveHumidity = CByte("&H" & Hex(bytInput(618)))
        '158	最新月データ	予備	619	1	-	
        bfMiddleFile1.LatestValue.LatestValueMonth.Reserve = bytInput(619)
        '159-160	最新年データ	発電ピーク電力	620	2	-	
        strTmp = ""
        strHex = ""
        For i = 0 To 1
            strHex = Hex(bytInput(621 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next i
        ' The year block from 620 mirrors the month block and ends with a raw reserve byte at 627.
        bfMiddleFile1.LatestValue.LatestValueYear.PeakGenerate_Year = CShort("&H" & strTmp)
        '161-162	最新年データ	発電最高日時	622	2	-	
        bfMiddleFile1.LatestValue.LatestValueYear.PeakTime_Year.Month = CByte("&H" & Hex(bytInput(622)))
        bfMiddleFile1.LatestValue.LatestValueYear.PeakTime_Year.Day = CByte("&H" & Hex(bytInput(623)))
        '163	最新年データ	最高温度	624	1	-	
        bfMiddleFile1.LatestValue.LatestValueYear.MaxTemperature_Year = CByte("&H" & Hex(bytInput(624)))
        '164	最新年データ	最低温度	625	1	-	
        bfMiddleFile1.LatestValue.LatestValueYear.MinTemperature_Year = CByte("&H" & Hex(bytInput(625)))
        '165	最新年データ	平均湿度	626	1	-	
        bfMiddleFile1.LatestValue.LatestValueYear.AveHumidity = CByte("&H" & Hex(bytInput(626)))
        '166	最新年データ	予備	627	1	-	
        bfMiddleFile1.LatestValue.LatestValueYear.Reserve = bytInput(627)
        '直前追加量
        For i = 0 To 2
            '167	直前３０分追加水道量	628	3	-	
            bfMiddleFile1.BeforeAddtionAmount.AdditionWaterAmount_HalrHour(i) = CByte("&H" & Hex(bytInput(628 + i)))
            '170	直前３０分追加ガス量	631	3	-	
            bfMiddleFile1.BeforeAddtionAmount.AdditionGasAmount_HalrHour(i) = CByte("&H" & Hex(bytInput(631 + i)))
        Next
        ' After the water bytes at 628–630 and the gas bytes at 631–633, two reserve bytes at
        ' 634–635 complete the header before the address at 636.
        For i = 0 To 1
            '直前３０分追加量	予備	634	2	-	
            bfMiddleFile1.BeforeAddtionAmount.Reserve(i) = bytInput(634 + i)
        Next
        'EEPROM送り先先頭アドレス	636	4
        strTmp = ""
        ' EEPROMAddress at 636–639 is little-endian like the other 4-byte counters. strHex needs
        ' no reset here because each pass assigns it before use.
        For i = 0 To 3
            strHex = Hex(bytInput(639 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next
        ' The ring code uses this value as a record index, not a byte offset: it multiplies it by
        ' 12 and adds 640.
        bfMiddleFile1.EEPROMAddress = CInt("&H" & strTmp)
        ' Ｂ-2	直前３０分データ	年月日時分秒・予約
        bfMiddleFile1.Latest30minDate.Year = CByte("&H" & Hex(bytInput(32128)))
        bfMiddleFile1.Latest30minDate.Month = CByte("&H" & Hex(bytInput(32129)))
        bfMiddleFile1.Latest30minDate.Day = CByte("&H" & Hex(bytInput(32130)))
        bfMiddleFile1.Latest30minDate.Hour = CByte("&H" & Hex(bytInput(32131)))
        bfMiddleFile1.Latest30minDate.Minutes = CByte("&H" & Hex(bytInput(32132)))
        bfMiddleFile1.Latest30minDate.Second = CByte("&H" & Hex(bytInput(32133)))
        bfMiddleFile1.Latest30minDate.Reserve(0) = CByte("&H" & Hex(bytInput(32134)))
        bfMiddleFile1.Latest30minDate.Reserve(1) = CByte("&H" & Hex(bytInput(32135)))
        ' A zero here or in the last-update date leaves m_blDataFlag False, because nothing in
        ' this routine sets it back to True.
        If bfMiddleFile1.Latest30minDate.Month = 0 Or bfMiddleFile1.Latest30minDate.Day = 0 Then
            m_blDataFlag = False
        End If
        '基準となる30分枠の抽出
        If m_blDataFlag = True Then
            '　30分枠
            If bfMiddleFile1.LatestSetting.ManagementData.EEPROMVersion(0) = 1 AndAlso bfMiddleFile1.LatestSetting.ManagementData.EEPROMVersion(1) = 5 Then
                ' These numbers are set only while m_blDataFlag is True. When the EEPROMVersion
                ' bytes are 1 and 5, the slot number is fixed at &H30 (48) instead of coming from
                ' the time stamp, which makes m_bytNewNumber 0.
                m_bytOldNumber = &H30
            Else
                ' Otherwise the time gives a 1-based half-hour slot. Hour 13, minute 30 gives 13 ×
                ' 2 + 1 = 27, plus 1 for the half hour, so 28, and m_bytNewNumber = 48 - 28 = 20.
                ' Hour 0, minute 0 gives 1 and 47.
                m_bytOldNumber = (bfMiddleFile1.Latest30minDate.Hour * 2) + 1
                ' Only a minute value of exactly 30 counts as the second half of the hour; a
                ' minute of 15 or 45 leaves the number unchanged.
                If bfMiddleFile1.Latest30minDate.Minutes = 30 Then
                    m_bytOldNumber = m_bytOldNumber + 1
                End If
            End If

            '　b)　新ソフトのデータは逆転
            m_bytNewNumber = 48 - m_bytOldNumber

            'Ｂ-3	過去35日30分刻みエネルギーデータ	30分間発電	2
            'Ｂ-3	過去35日30分刻みエネルギーデータ	30分間売電	2
            'Ｂ-3	過去35日30分刻みエネルギーデータ	30分間買電	2
            'Ｂ-3	過去35日30分刻みエネルギーデータ	屋外発電	1
            'Ｂ-3	過去35日30分刻みエネルギーデータ	温度	1
            'Ｂ-3	過去35日30分刻みエネルギーデータ	湿度	1
            'Ｂ-3	過去35日30分刻みエネルギーデータ	使用水量	1
            'Ｂ-3	過去35日30分刻みエネルギーデータ	使用ガス量	1
            'Ｂ-3	過去35日30分刻みエネルギーデータ	予備	1
            x = 0
            ' The ring holds 1,680 records (35 days × 48 half hours) of 12 bytes each, filling 640
            ' to 20799 (640 + 1680 × 12 = 20800). Entry i of DayData_35Day receives the i-th
            ' newest record.
            For i = 0 To 1679
                ' The i-th newest record starts at 640 + 12 × (EEPROMAddress - 1 - i). While that
                ' start is still inside the ring, the record is read directly below the stored
                ' address; otherwise the wrap-around branch takes over. With EEPROMAddress = 3, i
                ' = 0, 1 and 2 read records at 664, 652 and 640, and i = 3 wraps.
                If bfMiddleFile1.EEPROMAddress * 12 + 640 - (i + 1) * 12 >= 640 Then
                    '    a)　30分間発電
                    strTmp = ""
                    strHex = ""
                    ' Within a record, bytes +0/+1 hold generation, +2/+3 selling and +4/+5
                    ' buying, each low byte first, so byte +1 is read before +0.
                    strHex = Hex(bytInput(bfMiddleFile1.EEPROMAddress * 12 + 640 - (i + 1) * 12 + 1))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(bfMiddleFile1.EEPROMAddress * 12 + 640 - (i + 1) * 12))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    ' The four hex digits become a Short; selling and buying follow the same
                    ' two-byte pattern with bytes +2/+3 and +4/+5.
                    bfMiddleFile1.DayData_35Day(i).GenerateEle_HalfHour = CShort("&H" & strTmp)
                    '    b)　30分間売電
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(bfMiddleFile1.EEPROMAddress * 12 + 640 - (i + 1) * 12 + 3))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(bfMiddleFile1.EEPROMAddress * 12 + 640 - (i + 1) * 12 + 2))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.DayData_35Day(i).SellEle_HalfHour = CShort("&H" & strTmp)
                    '    d)　30分間買電 
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(bfMiddleFile1.EEPROMAddress * 12 + 640 - (i + 1) * 12 + 5))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(bfMiddleFile1.EEPROMAddress * 12 + 640 - (i + 1) * 12 + 4))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.DayData_35Day(i).BuyEle_HalfHour = CShort("&H" & strTmp)
                    '    e)　屋外発電 
                    bfMiddleFile1.DayData_35Day(i).OutSide_Generate_Day = CByte("&H" & Hex(bytInput(bfMiddleFile1.EEPROMAddress * 12 + 640 - (i + 1) * 12 + 6)))
                    '    f)　温度 
                    bfMiddleFile1.DayData_35Day(i).Temperature_HalfHour = CByte("&H" & Hex(bytInput(bfMiddleFile1.EEPROMAddress * 12 + 640 - (i + 1) * 12 + 7)))
                    '    g)　湿度 
                    bfMiddleFile1.DayData_35Day(i).Humidity_HalfHour = CByte("&H" & Hex(bytInput(bfMiddleFile1.EEPROMAddress * 12 + 640 - (i + 1) * 12 + 8)))
                    '    h)　使用水量
                    bfMiddleFile1.DayData_35Day(i).UseWater_HalfHour = CByte("&H" & Hex(bytInput(bfMiddleFile1.EEPROMAddress * 12 + 640 - (i + 1) * 12 + 9)))
                    '    i)　使用ガス量 
                    bfMiddleFile1.DayData_35Day(i).UseGas_HalfHour = CByte("&H" & Hex(bytInput(bfMiddleFile1.EEPROMAddress * 12 + 640 - (i + 1) * 12 + 10)))
                    ' Bytes +6 to +10 are single-byte values, and +11 is a reserve byte copied
                    ' raw, completing the 12-byte record.
                    bfMiddleFile1.DayData_35Day(i).Reserve = bytInput(bfMiddleFile1.EEPROMAddress * 12 + 640 - (i + 1) * 12 + 11)
                Else
                    '    a)　30分間発電
                    strTmp = ""
                    strHex = ""
                    ' After the wrap, x counts records taken from the ring's end, and 20799 - 12x
                    ' - 11 is the start of record 1679 - x. In the example above, i = 3 reads the
                    ' record at 20788 and i = 4 the one at 20776.
                    strHex = Hex(bytInput(20799 - (x * 12) - 10))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    ' Here the record is addressed from its last byte: -11 is byte +0 and -10 is
                    ' byte +1, so generation is again read high byte first.
                    strHex = Hex(bytInput(20799 - (x * 12) - 11))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.DayData_35Day(i).GenerateEle_HalfHour = CShort("&H" & strTmp)
                    '    b)　30分間売電
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(20799 - (x * 12) - 8))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(20799 - (x * 12) - 9))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.DayData_35Day(i).SellEle_HalfHour = CShort("&H" & strTmp)
                    '    d)　30分間買電 
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(20799 - (x * 12) - 6))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(20799 - (x * 12) - 7))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.DayData_35Day(i).BuyEle_HalfHour = CShort("&H" & strTmp)
                    '    e)　屋外発電 
                    bfMiddleFile1.DayData_35Day(i).OutSide_Generate_Day = CByte("&H" & Hex(bytInput(20799 - (x * 12) - 5)))
                    '    f)　温度 
                    bfMiddleFile1.DayData_35Day(i).Temperature_HalfHour = CByte("&H" & Hex(bytInput(20799 - (x * 12) - 4)))
                    '    g)　湿度 
                    bfMiddleFile1.DayData_35Day(i).Humidity_HalfHour = CByte("&H" & Hex(bytInput(20799 - (x * 12) - 3)))
                    '    h)　使用水量
                    bfMiddleFile1.DayData_35Day(i).UseWater_HalfHour = CByte("&H" & Hex(bytInput(20799 - (x * 12) - 2)))
                    '    i)　使用ガス量 
                    bfMiddleFile1.DayData_35Day(i).UseGas_HalfHour = CByte("&H" & Hex(bytInput(20799 - (x * 12) - 1)))
                    ' Offsets -5 through -1 reach bytes +6 to +10, and the last byte itself, 20799
                    ' - 12x, is the reserve.
                    bfMiddleFile1.DayData_35Day(i).Reserve = bytInput(20799 - (x * 12))
                    ' x advances only in this branch, so it always equals the number of wrapped
                    ' records already read.
                    x = x + 1
                End If
            Next
        End If

        'Ｂ-4	35日前の追加量
        strTmp = ""
        ' The 24 bytes right after the ring (20800–20823) hold four little-endian 4-byte totals,
        ' then three water bytes, three gas bytes and two reserve bytes. This block is read even
        ' when m_blDataFlag is False.
        strHex = ""
        For i = 0 To 3
            strHex = Hex(bytInput(20803 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next
        bfMiddleFile1.AddtionAmount_DayBefore.AdditionGenerate_Day = CInt("&H" & strTmp)
        strTmp = ""
        strHex = ""
        For i = 0 To 3
            strHex = Hex(bytInput(20807 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next
        bfMiddleFile1.AddtionAmount_DayBefore.AdditionSellEle_Day = CInt("&H" & strTmp)
        strTmp = ""
        strHex = ""
        For i = 0 To 3
            strHex = Hex(bytInput(20811 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next
        bfMiddleFile1.AddtionAmount_DayBefore.AdditionBuyEle_Day = CInt("&H" & strTmp)
        strTmp = ""
        strHex = ""
        For i = 0 To 3
            strHex = Hex(bytInput(20815 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next
        bfMiddleFile1.AddtionAmount_DayBefore.AdditionOutSide_Generate_Day = CInt("&H" & strTmp)
        bfMiddleFile1.AddtionAmount_DayBefore.AdditionWater_Day(0) = CByte("&H" & Hex(bytInput(20816)))
        bfMiddleFile1.AddtionAmount_DayBefore.AdditionWater_Day(1) = CByte("&H" & Hex(bytInput(20817)))
        bfMiddleFile1.AddtionAmount_DayBefore.AdditionWater_Day(2) = CByte("&H" & Hex(bytInput(20818)))
        bfMiddleFile1.AddtionAmount_DayBefore.AdditionGas_Day(0) = CByte("&H" & Hex(bytInput(20819)))
        bfMiddleFile1.AddtionAmount_DayBefore.AdditionGas_Day(1) = CByte("&H" & Hex(bytInput(20820)))
        bfMiddleFile1.AddtionAmount_DayBefore.AdditionGas_Day(2) = CByte("&H" & Hex(bytInput(20821)))

        bfMiddleFile1.AddtionAmount_DayBefore.Reserve(0) = bytInput(20822)
        bfMiddleFile1.AddtionAmount_DayBefore.Reserve(1) = bytInput(20823)

        '不正データ一掃
        dtLast30min = "2000/1/1"
        ' The 400-slot scratch arrays match the 400 dated records of 24 bytes from 20824 to 30423
        ' (20824 + 400 × 24 = 30424). The loop assigns every slot, either a decoded date or zeros.
        ReDim YY1(399)
        ReDim MM1(399)
        ReDim DD1(399)
        ' The three decode bytes start at zero; each non-empty slot overwrites all three before
        ' they are used.
        bytDayFlag = 0
        bytWaterFlag = 0
        bytGasFlag = 0

        ' The loop visits slots 0 to 399 in storage order to find the newest date before any
        ' record is copied, because the copy order depends on it.
        i = 0
        Do

            '日付の有効性
            strTmp = Hex(CInt(CStr(bytInput(20824 + (24 * i)))))
            ' Hex of a byte has one or two digits, so this pads a single digit to two before the
            ' bytes are joined.
            If Len(strTmp) <> 2 Then
                strTmp = "0" & strTmp
            End If

            strTmpDay = Hex(CInt(CStr(bytInput(20825 + (24 * i)))))
            If Len(strTmpDay) <> 2 Then
                strTmpDay = "0" & strTmpDay
            End If

            ' Unlike the counters, the date word is stored high byte first: record bytes 0x3C and
            ' 0xAF join as "3CAF", giving num = 15535.
            num = CInt("&H" & strTmp & strTmpDay)

            'データ有り
            If num <> 0 Then

                ' The code treats ConvBinary's result as a string that must be exactly 16
                ' characters long for the fixed-position split below.
                strTmp = ConvBinary(num)

                '２進数は１６ビットに満たない場合は先頭を０で埋める
                If Len(strTmp) <> 16 Then
                    ' The For bound is computed once, so a 14-character result gets 16 - 14 = 2
                    ' leading zeros even though Len grows inside the loop.
                    For x = 0 To 15 - Len(strTmp)
                        strTmp = "0" & strTmp
                    Next
                End If
                ' The padded word is cut into characters 1–7, 8–11 (the first four of the last
                ' nine) and 12–16 (the last five). Each piece goes through ConvDemical before the
                ' byte round trip.
                StrTmp2 = Left(strTmp, 7)

                '1995+127=2122
                bytDayFlag = CByte("&H" & Hex(ConvDemical(StrTmp2)))
                StrTmp2 = Left(Right(strTmp, 9), 4)
                bytWaterFlag = CByte("&H" & Hex(ConvDemical(StrTmp2)))
                StrTmp2 = Right(strTmp, 5)
                bytGasFlag = CByte("&H" & Hex(ConvDemical(StrTmp2)))


                ' The year field is an offset from 1995, so fields 25, 3 and 9 build "2020/3/9".
                ' IsDate then rejects impossible combinations such as month 13 or 31 April, and
                ' those slots are stored as zeros instead.
                strTmpDay = CStr(bytDayFlag + 1995) & "/" & bytWaterFlag & "/" & bytGasFlag
                '日付が成立するかのチェック
                If IsDate(strTmpDay) = True Then

                    YY1(i) = bytDayFlag
                    MM1(i) = bytWaterFlag
                    DD1(i) = bytGasFlag

                    ' Only slots with a nonzero month and day take part in the search for the
                    ' newest date.
                    If YY1(i) >= 0 And MM1(i) > 0 And DD1(i) > 0 Then
                        AddtionDate = CDate(CStr(YY1(i) + 1995) & "/" & MM1(i) & "/" & DD1(i))
                        ' DateDiff in days must be positive, so only a strictly later date moves
                        ' AddtionNum. Equal dates keep the lower slot index, and if no slot is
                        ' dated after 2000/1/1, AddtionNum stays 0. Example: slots 0–5 dated
                        ' 2020/3/1 to 2020/3/6 and slot 6 dated 2019/3/7 end with AddtionNum = 5.
                        If DateDiff(DateInterval.Day, dtLast30min, AddtionDate, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 Then
                            AddtionNum = i
                            dtLast30min = AddtionDate
                        End If
                    End If
                Else
                    '日時不正
                    YY1(i) = 0
                    ' Slots whose text fails IsDate are zeroed, so the copy loops below skip them.
                    MM1(i) = 0
                    DD1(i) = 0

                End If
            Else
                ' An all-zero date word also marks an empty slot and is zeroed the same way.
                YY1(i) = 0
                MM1(i) = 0
                DD1(i) = 0
            End If
            i = i + 1
        Loop Until i > 399

        ' When the newest record is slot 399, reading from 399 down to 0 is already newest first
        ' and needs no second pass.
        If AddtionNum = 399 Then
            i = 0
            Do
                ' The destination index is i itself, so a skipped slot leaves a gap holding the
                ' Initialize values; it is not closed up as in the other branch.
                If (YY1(399 - (i)) >= 0 And MM1(399 - (i)) > 0 And DD1(399 - (i)) > 0) Then
                    bfMiddleFile1.AddtionAmount_13Mon(i).Date.Year = YY1(399 - (i))
                    bfMiddleFile1.AddtionAmount_13Mon(i).Date.Month = MM1(399 - (i))
                    bfMiddleFile1.AddtionAmount_13Mon(i).Date.Day = DD1(399 - (i))

                    'Ｂ-15	13ヶ月追加量	追加発電量
                    strTmp = ""
                    strHex = ""
                    ' 30423 - 24i is the last byte of slot 399 - i, so subtracting 21 and 20
                    ' reaches record bytes 2 and 3. For i = 0, slot 399 starts at 30400, and
                    ' generation comes from 30402–30403 with 30403 as the high byte.
                    strHex = Hex(bytInput(30423 - (24 * i) - 20))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(30423 - (24 * i) - 21))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex

                    ' Each two-byte field in this branch pairs offset -n, the high byte read
                    ' first, with offset -(n + 1), the low byte, mirroring the +3/+2 reads in the
                    ' other branch.
                    bfMiddleFile1.AddtionAmount_13Mon(i).AdditionGenerate = CShort("&H" & strTmp)

                    'Ｂ-16	13ヶ月追加量	追加売電量
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(30423 - (24 * i) - 18))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(30423 - (24 * i) - 19))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_13Mon(i).AdditionSellEle = CShort("&H" & strTmp)

                    'Ｂ-17	13ヶ月追加量	追加買電量
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(30423 - (24 * i) - 16))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(30423 - (24 * i) - 17))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_13Mon(i).AdditionBuyEle = CShort("&H" & strTmp)

                    'Ｂ-18	13ヶ月追加量	屋外発電量
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(30423 - (24 * i) - 14))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(30423 - (24 * i) - 15))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_13Mon(i).AdditionOutSide_Generate = CShort("&H" & strTmp)

                    'Ｂ-19	13ヶ月追加量	発電ピーク値
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(30423 - (24 * i) - 12))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(30423 - (24 * i) - 13))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_13Mon(i).PeakGenerate = CShort("&H" & strTmp)

                    'Ｂ-20	13ヶ月追加量	発電ピーク時刻
                    bfMiddleFile1.AddtionAmount_13Mon(i).PeakTime.Hour = CByte("&H" & Hex(bytInput(30423 - (24 * i) - 11)))
                    bfMiddleFile1.AddtionAmount_13Mon(i).PeakTime.Minutes = CByte("&H" & Hex(bytInput(30423 - (24 * i) - 10)))

                    'Ｂ-21	13ヶ月追加量	最高温度
                    bfMiddleFile1.AddtionAmount_13Mon(i).MaxTemperature = CByte("&H" & Hex(bytInput(30423 - (24 * i) - 9)))
                    'Ｂ-22	13ヶ月追加量	最低温度
                    bfMiddleFile1.AddtionAmount_13Mon(i).MinTemperature = CByte("&H" & Hex(bytInput(30423 - (24 * i) - 8)))
                    'Ｂ-23	13ヶ月追加量	平均湿度
                    bfMiddleFile1.AddtionAmount_13Mon(i).AveHumidity = CByte("&H" & Hex(bytInput(30423 - (24 * i) - 7)))
                    'Ｂ-24	13ヶ月追加量	電気収支差
                    bfMiddleFile1.AddtionAmount_13Mon(i).EleAccumulationDiff = CByte("&H" & Hex(bytInput(30423 - (24 * i) - 6)))
                    'Ｂ-25	13ヶ月追加量	ガス収支差
                    bfMiddleFile1.AddtionAmount_13Mon(i).GasAccumulationDiff = CByte("&H" & Hex(bytInput(30423 - (24 * i) - 5)))
                    'Ｂ-26	13ヶ月追加量	水道収支差
                    bfMiddleFile1.AddtionAmount_13Mon(i).WaterAccumulationDiff = CByte("&H" & Hex(bytInput(30423 - (24 * i) - 4)))

                    'Ｂ-27	13ヶ月追加量	追加水道量
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(30423 - (24 * i) - 2))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(30423 - (24 * i) - 3))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    ' Water comes from record bytes 20–21. The gas total next uses bytes 22–23,
                    ' whose high byte is the record's last byte at 30423 - 24i.
                    bfMiddleFile1.AddtionAmount_13Mon(i).AdditionWater = CShort("&H" & strTmp)
                    'Ｂ-28	13ヶ月追加量	追加ガス量
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(30423 - (24 * i)))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(30423 - (24 * i) - 1))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_13Mon(i).AdditionGas = CShort("&H" & strTmp)
                End If
                ' i advances for every slot, valid or not, which keeps it tied to the slot being
                ' read.
                i = i + 1
            Loop Until i > 399
        Else
            ' y counts only copied records, so valid records are packed into AddtionAmount_13Mon
            ' from index 0 with no gaps.
            y = 0
            ' First pass: the slots at or below AddtionNum, taken from AddtionNum down to 0 so the
            ' newest comes first.
            For i = 0 To AddtionNum
                If (YY1(AddtionNum - i) >= 0 And MM1(AddtionNum - i) > 0 And DD1(AddtionNum - i) > 0) Then
                    'Ｂ-13	13ヶ月追加量	年	1	1	-	
                    'Ｂ-13	13ヶ月追加量	月	1	1	-	
                    'Ｂ-13	13ヶ月追加量	日	1	1	-	
                    bfMiddleFile1.AddtionAmount_13Mon(y).Date.Year = YY1(AddtionNum - i)
                    bfMiddleFile1.AddtionAmount_13Mon(y).Date.Month = MM1(AddtionNum - i)
                    bfMiddleFile1.AddtionAmount_13Mon(y).Date.Day = DD1(AddtionNum - i)

                    'Ｂ-15	13ヶ月追加量	追加発電量	2	2-3
                    'Ｂ-15	13ヶ月追加量	追加売電量	2	4-5
                    'Ｂ-15	13ヶ月追加量	追加買電量	2	6-7
                    'Ｂ-15	13ヶ月追加量	屋外発電量	2	8-9
                    'Ｂ-15	13ヶ月追加量	発電ピーク値	2	10-11
                    'Ｂ-15	13ヶ月追加量	発電ピーク時刻	2	12-13
                    'Ｂ-15	13ヶ月追加量	最高温度	1	14
                    'Ｂ-15	13ヶ月追加量	最低温度	1	15
                    'Ｂ-15	13ヶ月追加量	平均湿度	1	16
                    'Ｂ-15	13ヶ月追加量	電気収支差	1	17
                    'Ｂ-15	13ヶ月追加量	ガス収支差	1	18
                    'Ｂ-15	13ヶ月追加量	水道収支差	1	19
                    'Ｂ-15	13ヶ月追加量	追加水道量	2	20-21
                    'Ｂ-15	13ヶ月追加量	追加ガス量	2	22-23
                    strTmp = ""
                    strHex = ""
                    ' Here the record start is 20824 + 24 × (AddtionNum - i), so +3 and +2 are the
                    ' high and low generation bytes. With AddtionNum = 5 and i = 0, the record
                    ' starts at 20944.
                    strHex = Hex(bytInput(20824 + (24 * (AddtionNum - i)) + 3))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(20824 + (24 * (AddtionNum - i)) + 2))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_13Mon(y).AdditionGenerate = CShort("&H" & strTmp)

                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(20824 + (24 * (AddtionNum - i)) + 5))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(20824 + (24 * (AddtionNum - i)) + 4))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_13Mon(y).AdditionSellEle = CShort("&H" & strTmp)
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(20824 + (24 * (AddtionNum - i)) + 7))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(20824 + (24 * (AddtionNum - i)) + 6))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_13Mon(y).AdditionBuyEle = CShort("&H" & strTmp)
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(20824 + (24 * (AddtionNum - i)) + 9))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(20824 + (24 * (AddtionNum - i)) + 8))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_13Mon(y).AdditionOutSide_Generate = CShort("&H" & strTmp)
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(20824 + (24 * (AddtionNum - i)) + 11))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(20824 + (24 * (AddtionNum - i)) + 10))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    ' Bytes 10–11 give the peak value, 12–13 the hour and minute, and 14–19 six
                    ' single-byte values; this is the same layout the slot-399 branch reads
                    ' through 30423-based offsets.
                    bfMiddleFile1.AddtionAmount_13Mon(y).PeakGenerate = CShort("&H" & strTmp)
                    bfMiddleFile1.AddtionAmount_13Mon(y).PeakTime.Hour = CByte("&H" & Hex(bytInput(20824 + (24 * (AddtionNum - i)) + 12)))
                    bfMiddleFile1.AddtionAmount_13Mon(y).PeakTime.Minutes = CByte("&H" & Hex(bytInput(20824 + (24 * (AddtionNum - i)) + 13)))

                    bfMiddleFile1.AddtionAmount_13Mon(y).MaxTemperature = CByte("&H" & Hex(bytInput(20824 + (24 * (AddtionNum - i)) + 14)))
                    bfMiddleFile1.AddtionAmount_13Mon(y).MinTemperature = CByte("&H" & Hex(bytInput(20824 + (24 * (AddtionNum - i)) + 15)))
                    bfMiddleFile1.AddtionAmount_13Mon(y).AveHumidity = CByte("&H" & Hex(bytInput(20824 + (24 * (AddtionNum - i)) + 16)))
                    bfMiddleFile1.AddtionAmount_13Mon(y).EleAccumulationDiff = CByte("&H" & Hex(bytInput(20824 + (24 * (AddtionNum - i)) + 17)))
                    bfMiddleFile1.AddtionAmount_13Mon(y).GasAccumulationDiff = CByte("&H" & Hex(bytInput(20824 + (24 * (AddtionNum - i)) + 18)))
                    bfMiddleFile1.AddtionAmount_13Mon(y).WaterAccumulationDiff = CByte("&H" & Hex(bytInput(20824 + (24 * (AddtionNum - i)) + 19)))

                    'Ｂ-15	13ヶ月追加量	追加水道量	2	20-21
                    'Ｂ-15	13ヶ月追加量	追加ガス量	2	22-23
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(20824 + (24 * (AddtionNum - i)) + 21))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(20824 + (24 * (AddtionNum - i)) + 20))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_13Mon(y).AdditionWater = CShort("&H" & strTmp)
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(20824 + (24 * (AddtionNum - i)) + 23))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(20824 + (24 * (AddtionNum - i)) + 22))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_13Mon(y).AdditionGas = CShort("&H" & strTmp)
                    ' y moves only after a record is written, so the next valid slot fills the
                    ' following position.
                    y = y + 1
                End If
            Next
            ' Second pass: slots 399 down to AddtionNum + 1. With AddtionNum = 5 this runs i = 0
            ' to 393, which is slots 399 to 6. With AddtionNum = 0 it covers slots 399 to 1, so
            ' the two passes together visit all 400 slots once.
            For i = 0 To 399 - AddtionNum - 1
                ' The slot index 399 - i matches the byte arithmetic 30423 - 24i below, which
                ' addresses the same slot from its last byte.
                If (YY1(399 - (i)) >= 0 And MM1(399 - (i)) > 0 And DD1(399 - (i)) > 0) Then
                    'Ｂ-13	13ヶ月追加量	年	1	1	-	
                    'Ｂ-13	13ヶ月追加量	月	1	1	-	
                    'Ｂ-13	13ヶ月追加量	日	1	1	-	
                    bfMiddleFile1.AddtionAmount_13Mon(y).Date.Year = YY1(399 - (i))
                    bfMiddleFile1.AddtionAmount_13Mon(y).Date.Month = MM1(399 - (i))
                    bfMiddleFile1.AddtionAmount_13Mon(y).Date.Day = DD1(399 - (i))

                    'Ｂ-15	13ヶ月追加量	追加発電量
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(30423 - (24 * i) - 20))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(30423 - (24 * i) - 21))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex

                    bfMiddleFile1.AddtionAmount_13Mon(y).AdditionGenerate = CShort("&H" & strTmp)

                    'Ｂ-16	13ヶ月追加量	追加売電量
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(30423 - (24 * i) - 18))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(30423 - (24 * i) - 19))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_13Mon(y).AdditionSellEle = CShort("&H" & strTmp)

                    'Ｂ-17	13ヶ月追加量	追加買電量
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(30423 - (24 * i) - 16))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(30423 - (24 * i) - 17))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_13Mon(y).AdditionBuyEle = CShort("&H" & strTmp)

                    'Ｂ-18	13ヶ月追加量	屋外発電量
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(30423 - (24 * i) - 14))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(30423 - (24 * i) - 15))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_13Mon(y).AdditionOutSide_Generate = CShort("&H" & strTmp)

                    'Ｂ-19	13ヶ月追加量	発電ピーク値
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(30423 - (24 * i) - 12))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(30423 - (24 * i) - 13))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_13Mon(y).PeakGenerate = CShort("&H" & strTmp)

                    'Ｂ-20	13ヶ月追加量	発電ピーク時刻
                    bfMiddleFile1.AddtionAmount_13Mon(y).PeakTime.Hour = CByte("&H" & Hex(bytInput(30423 - (24 * i) - 11)))
                    bfMiddleFile1.AddtionAmount_13Mon(y).PeakTime.Minutes = CByte("&H" & Hex(bytInput(30423 - (24 * i) - 10)))


                    'Ｂ-21	13ヶ月追加量	最高温度
                    bfMiddleFile1.AddtionAmount_13Mon(y).MaxTemperature = CByte("&H" & Hex(bytInput(30423 - (24 * i) - 9)))
                    'Ｂ-22	13ヶ月追加量	最低温度
                    bfMiddleFile1.AddtionAmount_13Mon(y).MinTemperature = CByte("&H" & Hex(bytInput(30423 - (24 * i) - 8)))
                    'Ｂ-23	13ヶ月追加量	平均湿度
                    bfMiddleFile1.AddtionAmount_13Mon(y).AveHumidity = CByte("&H" & Hex(bytInput(30423 - (24 * i) - 7)))
                    'Ｂ-24	13ヶ月追加量	電気収支差
                    bfMiddleFile1.AddtionAmount_13Mon(y).EleAccumulationDiff = CByte("&H" & Hex(bytInput(30423 - (24 * i) - 6)))
                    'Ｂ-25	13ヶ月追加量	ガス収支差
                    bfMiddleFile1.AddtionAmount_13Mon(y).GasAccumulationDiff = CByte("&H" & Hex(bytInput(30423 - (24 * i) - 5)))
                    'Ｂ-26	13ヶ月追加量	水道収支差
                    bfMiddleFile1.AddtionAmount_13Mon(y).WaterAccumulationDiff = CByte("&H" & Hex(bytInput(30423 - (24 * i) - 4)))

                    'Ｂ-27	13ヶ月追加量	追加水道量
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(30423 - (24 * i) - 2))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(30423 - (24 * i) - 3))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_13Mon(y).AdditionWater = CShort("&H" & strTmp)
                    'Ｂ-28	13ヶ月追加量	追加ガス量
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(30423 - (24 * i)))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(30423 - (24 * i) - 1))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_13Mon(y).AdditionGas = CShort("&H" & strTmp)
                    y = y + 1
                End If
            Next
        End If


        'B-14	35日前追加量	30424

        bfMiddleFile1.AddtionAmount_MonthBefore.AdditionGenerate_Day = calcDword2Long(bytInput, 30424)
        ' The four 4-byte totals at 30424, 30428, 30432 and 30436 are read through calcDword2Long,
        ' given the array and start offset, instead of the hand-built hex strings used for the
        ' other 4-byte fields.
        bfMiddleFile1.AddtionAmount_MonthBefore.AdditionSellEle_Day = calcDword2Long(bytInput, 30428)
        bfMiddleFile1.AddtionAmount_MonthBefore.AdditionBuyEle_Day = calcDword2Long(bytInput, 30432)
        bfMiddleFile1.AddtionAmount_MonthBefore.AdditionOutSide_Generate_Day = calcDword2Long(bytInput, 30436)

        '水道・ガス
        bfMiddleFile1.AddtionAmount_MonthBefore.AdditionWater_Day(0) = CByte("&H" & Hex(bytInput(30440)))
        ' Bytes 30440–30442 and 30443–30445 hold water and gas as three separate bytes each. Bytes
        ' 30446–30447 are raw reserve bytes, ending this 24-byte block just before the monthly
        ' ring at 30448.
        bfMiddleFile1.AddtionAmount_MonthBefore.AdditionWater_Day(1) = CByte("&H" & Hex(bytInput(30441)))
        bfMiddleFile1.AddtionAmount_MonthBefore.AdditionWater_Day(2) = CByte("&H" & Hex(bytInput(30442)))
        bfMiddleFile1.AddtionAmount_MonthBefore.AdditionGas_Day(0) = CByte("&H" & Hex(bytInput(30443)))
        bfMiddleFile1.AddtionAmount_MonthBefore.AdditionGas_Day(1) = CByte("&H" & Hex(bytInput(30444)))
        bfMiddleFile1.AddtionAmount_MonthBefore.AdditionGas_Day(2) = CByte("&H" & Hex(bytInput(30445)))

        bfMiddleFile1.AddtionAmount_MonthBefore.Reserve(0) = bytInput(30446)
        bfMiddleFile1.AddtionAmount_MonthBefore.Reserve(1) = bytInput(30447)

        'Ｂ-35	5年追加量	30448	28バイト×60
        dtLast30min = "2000/1/1"
        ' ReDim without Preserve discards the dated-ring results and gives 60 fresh slots. DD1 is
        ' left as it is because monthly dates carry no day.
        ReDim YY1(59)
        ReDim MM1(59)
        ' AddtionNum, and dtLast30min just above it, are reset so the newest-month search starts
        ' fresh. A leftover dated-ring index such as 120 would lie outside the 0–59 slot range.
        AddtionNum = 0
        bytDayFlag = 0
        bytWaterFlag = 0
        strTmpDay = "0"
        ' Sixty monthly records of 28 bytes occupy 30448 to 32127 (30448 + 60 × 28 = 32128). Each
        ' starts with a packed date word in the same high-byte-first form.
        For i = 0 To 59
            strTmp = Hex(CInt(CStr(bytInput(30448 + (28 * i)))))
            If Len(strTmp) <> 2 Then
                strTmp = "0" & strTmp
            End If

            strTmpDay = Hex(CInt(CStr(bytInput(30449 + (28 * i)))))
            If Len(strTmpDay) <> 2 Then
                strTmpDay = "0" & strTmpDay
            End If

            ' Bytes 0 and 1 of the monthly record join high byte first, just as in the dated ring.
            num = CInt("&H" & strTmp & strTmpDay)

            'データ有り
            If num <> 0 Then

                ' The conversion and the 16-character padding follow the dated-ring scan exactly.
                strTmp = ConvBinary(num)

                If Len(strTmp) <> 16 Then
                    For x = 0 To 15 - Len(strTmp)
                        strTmp = "0" & strTmp
                    Next
                End If
                StrTmp2 = Left(strTmp, 7)
                ' Only the first 7 and middle 4 characters are decoded; the last 5, which hold the
                ' day in the dated ring, are ignored here. ConvDemical's result goes into the byte
                ' directly, without the hex round trip used above.
                bytDayFlag = ConvDemical(StrTmp2)
                StrTmp2 = Left(Right(strTmp, 9), 4)
                bytWaterFlag = ConvDemical(StrTmp2)

                ' The day is fixed at 1, so IsDate checks only year and month. Fields 25 and 12
                ' build "2020/12/1", while a month field of 0 or above 12 fails.
                strTmpDay = CStr(bytDayFlag + 1995) & "/" & bytWaterFlag & "/1"

                '日付が成立するかのチェック
                If IsDate(strTmpDay) = True Then

                    YY1(i) = bytDayFlag
                    MM1(i) = bytWaterFlag

                    ' Only slots with a nonzero month take part; there is no day to test.
                    If YY1(i) >= 0 And MM1(i) > 0 Then
                        AddtionDate = CDate(CStr(YY1(i) + 1995) & "/" & MM1(i) & "/1")
                        ' The same strictly-later test picks the newest month, and equal months
                        ' keep the lower slot.
                        If DateDiff(DateInterval.Day, dtLast30min, AddtionDate, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 Then
                            AddtionNum = i
                            dtLast30min = AddtionDate
                        End If
                    End If
                Else
                    YY1(i) = 0
                    MM1(i) = 0
                End If
            Else
                YY1(i) = 0
                MM1(i) = 0
            End If
        Next
        ' As with the dated ring, when the newest record is in the last slot, 59, one descending
        ' pass from 59 to 0 is already newest first.
        If AddtionNum = 59 Then
            For i = 0 To 59
                ' The destination is indexed by i, so invalid slots leave their positions holding
                ' the Initialize values.
                If (YY1(59 - (i)) >= 0 And MM1(59 - (i)) > 0) Then
                    'Ｂ-35	5年追加量	年	1	1	-	
                    'Ｂ-35	5年追加量	月	1	1	-	
                    bfMiddleFile1.AddtionAmount_5Year(i).Years.Year = YY1(59 - (i))
                    bfMiddleFile1.AddtionAmount_5Year(i).Years.Month = MM1(59 - (i))

                    'Ｂ-36	5年追加量	追加発電量
                    strTmp = ""
                    strHex = ""
                    ' 32127 - 28i is the last byte of slot 59 - i, so offsets -24 and -25 are
                    ' record bytes 3 and 2. For i = 0, slot 59 starts at 32100 and generation
                    ' comes from 32102–32103.
                    strHex = Hex(bytInput(32127 - (28 * i) - 24))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 25))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_5Year(i).AddtionGenerate = CShort("&H" & strTmp)
                    'Ｂ-36	5年追加量	追加売電量
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 22))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 23))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_5Year(i).AddtionSellEle = CShort("&H" & strTmp)
                    'Ｂ-36	5年追加量	追加買電量
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 20))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 21))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_5Year(i).AddtionBuyEle = CShort("&H" & strTmp)
                    'Ｂ-36	5年追加量	屋外発電量
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 18))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 19))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_5Year(i).AdditionOutSide_Generate = CShort("&H" & strTmp)
                    'Ｂ-36	5年追加量	発電ピーク値
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 16))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 17))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_5Year(i).PeakGenerate = CShort("&H" & strTmp)
                    ' Record bytes 12 and 13 give the peak month and day as single bytes. Maximum
                    ' and minimum temperature, humidity and a reserve byte follow at 14–17.
                    bfMiddleFile1.AddtionAmount_5Year(i).PeakDays.Month = CByte("&H" & Hex(bytInput(32127 - (28 * i) - 15)))
                    bfMiddleFile1.AddtionAmount_5Year(i).PeakDays.Day = CByte("&H" & Hex(bytInput(32127 - (28 * i) - 14)))
                    bfMiddleFile1.AddtionAmount_5Year(i).MaxTemperature = CByte("&H" & Hex(bytInput(32127 - (28 * i) - 13)))
                    bfMiddleFile1.AddtionAmount_5Year(i).MinTemperature = CByte("&H" & Hex(bytInput(32127 - (28 * i) - 12)))
                    bfMiddleFile1.AddtionAmount_5Year(i).AveHumidity = CByte("&H" & Hex(bytInput(32127 - (28 * i) - 11)))
                    ' Reserve byte 17 goes through the hex round trip here, while other reserve
                    ' fields are copied directly; both give the same value.
                    bfMiddleFile1.AddtionAmount_5Year(i).Reserve = CByte("&H" & Hex(bytInput(32127 - (28 * i) - 10)))
                    'Ｂ-36	5年追加量	追加水道量
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 8))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 9))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_5Year(i).AddtionWater = CShort("&H" & strTmp)
                    'Ｂ-36	5年追加量	追加ガス量
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 6))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 7))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_5Year(i).AddtionGas = CShort("&H" & strTmp)
                    'Ｂ-36	5年追加量	電気積算
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 4))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 5))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_5Year(i).EleAccumulation = CShort("&H" & strTmp)
                    'Ｂ-36	5年追加量	ガス積算
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 2))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 3))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_5Year(i).GasAccumulation = CShort("&H" & strTmp)
                    'Ｂ-36	5年追加量	水道積算
                    strTmp = ""
                    strHex = ""
                    ' The water accumulation uses record bytes 26–27, whose high byte is the
                    ' record's last byte at 32127 - 28i.
                    strHex = Hex(bytInput(32127 - (28 * i)))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 1))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_5Year(i).WaterAccumulation = CShort("&H" & strTmp)
                End If
            Next
        Else
            ' y packs valid monthly records from index 0, as in the dated-ring branch.
            y = 0
            For i = 0 To AddtionNum
                ' First pass: slots AddtionNum down to 0, newest first.
                If (YY1(AddtionNum - i) >= 0 And MM1(AddtionNum - i) > 0) Then
                    'Ｂ-35	5年追加量	年	1	1	-	
                    'Ｂ-35	5年追加量	月	1	1	-	
                    bfMiddleFile1.AddtionAmount_5Year(y).Years.Year = YY1(AddtionNum - i)
                    bfMiddleFile1.AddtionAmount_5Year(y).Years.Month = MM1(AddtionNum - i)

                    'Ｂ-36	5年追加量	追加発電量	2	2-3
                    'Ｂ-36	5年追加量	追加売電量	2	4-5
                    'Ｂ-36	5年追加量	追加買電量	2	6-7
                    'Ｂ-36	5年追加量	屋外発電量	2	8-9
                    'Ｂ-36	5年追加量	発電ピーク値	2	10-11
                    'Ｂ-36	5年追加量	発電ピーク日	2	12-13
                    'Ｂ-36	5年追加量	最高温度	1	14
                    'Ｂ-36	5年追加量	最低温度	1	15
                    'Ｂ-36	5年追加量	平均湿度	1	16
                    'Ｂ-36	5年追加量	予備（未定義部分)	1	17
                    strTmp = ""
                    strHex = ""
                    ' The record start is 30448 + 28 × (AddtionNum - i), and +3 and +2 hold the
                    ' generation high and low bytes. For AddtionNum = 2 and i = 0, the record
                    ' starts at 30504.
                    strHex = Hex(bytInput(30448 + (28 * (AddtionNum - i)) + 3))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(30448 + (28 * (AddtionNum - i)) + 2))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex

                    bfMiddleFile1.AddtionAmount_5Year(y).AddtionGenerate = CShort("&H" & strTmp)
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(30448 + (28 * (AddtionNum - i)) + 5))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(30448 + (28 * (AddtionNum - i)) + 4))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_5Year(y).AddtionSellEle = CShort("&H" & strTmp)
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(30448 + (28 * (AddtionNum - i)) + 7))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(30448 + (28 * (AddtionNum - i)) + 6))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_5Year(y).AddtionBuyEle = CShort("&H" & strTmp)
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(30448 + (28 * (AddtionNum - i)) + 9))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(30448 + (28 * (AddtionNum - i)) + 8))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_5Year(y).AdditionOutSide_Generate = CShort("&H" & strTmp)
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(30448 + (28 * (AddtionNum - i)) + 11))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(30448 + (28 * (AddtionNum - i)) + 10))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_5Year(y).PeakGenerate = CShort("&H" & strTmp)
                    ' The layout matches the slot-59 branch: bytes 12–13 peak month and day, 14–16
                    ' temperatures and humidity, 17 reserve, then five two-byte values from 18 to
                    ' 27.
                    bfMiddleFile1.AddtionAmount_5Year(y).PeakDays.Month = CByte("&H" & Hex(bytInput(30448 + (28 * (AddtionNum - i)) + 12)))
                    bfMiddleFile1.AddtionAmount_5Year(y).PeakDays.Day = CByte("&H" & Hex(bytInput(30448 + (28 * (AddtionNum - i)) + 13)))
                    bfMiddleFile1.AddtionAmount_5Year(y).MaxTemperature = CByte("&H" & Hex(bytInput(30448 + (28 * (AddtionNum - i)) + 14)))
                    bfMiddleFile1.AddtionAmount_5Year(y).MinTemperature = CByte("&H" & Hex(bytInput(30448 + (28 * (AddtionNum - i)) + 15)))
                    bfMiddleFile1.AddtionAmount_5Year(y).AveHumidity = CByte("&H" & Hex(bytInput(30448 + (28 * (AddtionNum - i)) + 16)))
                    bfMiddleFile1.AddtionAmount_5Year(y).Reserve = CByte("&H" & Hex(bytInput(30448 + (28 * (AddtionNum - i)) + 17)))
                    'Ｂ-36	5年追加量	追加水道量	2	18-19
                    'Ｂ-36	5年追加量	追加ガス量	2	20-21
                    'Ｂ-36	5年追加量	電気積算	2	22-23
                    'Ｂ-36	5年追加量	ガス積算	2	24-25
                    'Ｂ-36	5年追加量	水道積算	2	26-27
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(30448 + (28 * (AddtionNum - i)) + 19))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(30448 + (28 * (AddtionNum - i)) + 18))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_5Year(y).AddtionWater = CShort("&H" & strTmp)
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(30448 + (28 * (AddtionNum - i)) + 21))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(30448 + (28 * (AddtionNum - i)) + 20))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_5Year(y).AddtionGas = CShort("&H" & strTmp)
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(30448 + (28 * (AddtionNum - i)) + 23))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(30448 + (28 * (AddtionNum - i)) + 22))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_5Year(y).EleAccumulation = CShort("&H" & strTmp)
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(30448 + (28 * (AddtionNum - i)) + 25))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(30448 + (28 * (AddtionNum - i)) + 24))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_5Year(y).GasAccumulation = CShort("&H" & strTmp)
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(30448 + (28 * (AddtionNum - i)) + 27))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(30448 + (28 * (AddtionNum - i)) + 26))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_5Year(y).WaterAccumulation = CShort("&H" & strTmp)
                    y = y + 1
                End If
            Next
            ' Second pass: slots 59 down to AddtionNum + 1. With AddtionNum = 10 this runs i = 0
            ' to 48, which is slots 59 to 11, so both passes together cover all 60 slots.
            For i = 0 To 59 - AddtionNum - 1
                ' Slot 59 - i matches the byte base 32127 - 28i used in this pass.
                If (YY1(59 - (i)) >= 0 And MM1(59 - (i)) > 0) Then
                    'Ｂ-35	5年追加量	年	1	1	-	
                    'Ｂ-35	5年追加量	月	1	1	-	
                    bfMiddleFile1.AddtionAmount_5Year(y).Years.Year = YY1(59 - (i))
                    bfMiddleFile1.AddtionAmount_5Year(y).Years.Month = MM1(59 - (i))

                    'Ｂ-36	5年追加量	追加発電量
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 24))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 25))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex

                    bfMiddleFile1.AddtionAmount_5Year(y).AddtionGenerate = CShort("&H" & strTmp)
                    'Ｂ-36	5年追加量	追加売電量
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 22))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 23))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_5Year(y).AddtionSellEle = CShort("&H" & strTmp)
                    'Ｂ-36	5年追加量	追加買電量
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 20))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 21))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_5Year(y).AddtionBuyEle = CShort("&H" & strTmp)
                    'Ｂ-36	5年追加量	屋外発電量
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 18))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 19))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_5Year(y).AdditionOutSide_Generate = CShort("&H" & strTmp)
                    'Ｂ-36	5年追加量	発電ピーク値
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 16))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 17))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_5Year(y).PeakGenerate = CShort("&H" & strTmp)
                    bfMiddleFile1.AddtionAmount_5Year(y).PeakDays.Month = CByte("&H" & Hex(bytInput(32127 - (28 * i) - 15)))
                    bfMiddleFile1.AddtionAmount_5Year(y).PeakDays.Day = CByte("&H" & Hex(bytInput(32127 - (28 * i) - 14)))
                    bfMiddleFile1.AddtionAmount_5Year(y).MaxTemperature = CByte("&H" & Hex(bytInput(32127 - (28 * i) - 13)))
                    bfMiddleFile1.AddtionAmount_5Year(y).MinTemperature = CByte("&H" & Hex(bytInput(32127 - (28 * i) - 12)))
                    bfMiddleFile1.AddtionAmount_5Year(y).AveHumidity = CByte("&H" & Hex(bytInput(32127 - (28 * i) - 11)))
                    bfMiddleFile1.AddtionAmount_5Year(y).Reserve = CByte("&H" & Hex(bytInput(32127 - (28 * i) - 10)))
                    'Ｂ-36	5年追加量	追加水道量
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 8))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 9))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_5Year(y).AddtionWater = CShort("&H" & strTmp)
                    'Ｂ-36	5年追加量	追加ガス量
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 6))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 7))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_5Year(y).AddtionGas = CShort("&H" & strTmp)
                    'Ｂ-36	5年追加量	電気積算
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 4))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 5))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_5Year(y).EleAccumulation = CShort("&H" & strTmp)

                    'Ｂ-36	5年追加量	ガス積算
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 2))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 3))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_5Year(y).GasAccumulation = CShort("&H" & strTmp)
                    'Ｂ-36	5年追加量	水道積算
                    strTmp = ""
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i)))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    strHex = ""
                    strHex = Hex(bytInput(32127 - (28 * i) - 1))
                    If Len(strHex) < 2 Then
                        strHex = "0" & strHex
                    End If
                    strTmp = strTmp & strHex
                    bfMiddleFile1.AddtionAmount_5Year(y).WaterAccumulation = CShort("&H" & strTmp)
                    y = y + 1
                End If
            Next
        End If

        'Ｂ-37	直前３０分データ	水道収支差	4	32136-32139
        strTmp = ""
        strHex = ""
        ' Fourteen 4-byte little-endian values follow the 8-byte time stamp from 32136 to 32191:
        ' two half-hour totals, six day totals and six month totals. Index 32191 is the last byte
        ' this routine reads.
        For i = 0 To 3
            strHex = Hex(bytInput(32139 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next i
        ' The text has eight hex digits; CInt turns, for example, "000003E8" into 1000.
        bfMiddleFile1.Total30Delta.WaterDeff = CInt("&H" & strTmp)
        'Ｂ-37	直前３０分データ	ガス収支差	4	32140-32143
        strTmp = ""
        strHex = ""
        For i = 0 To 3
            strHex = Hex(bytInput(32143 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next i
        bfMiddleFile1.Total30Delta.GasDeff = CInt("&H" & strTmp)
        'Ｂ-38	当日差分	発電	4	32144-32147
        strTmp = ""
        strHex = ""
        For i = 0 To 3
            strHex = Hex(bytInput(32147 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next i
        bfMiddleFile1.TotalDeltaDay.GenerateDeff = CInt("&H" & strTmp)
        'Ｂ-38	当日差分	売電	4	32148-32151
        strTmp = ""
        strHex = ""
        For i = 0 To 3
            strHex = Hex(bytInput(32151 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next i
        bfMiddleFile1.TotalDeltaDay.SellEleDeff = CInt("&H" & strTmp)
        'Ｂ-38	当日差分	買電	4	32152-32155
        strTmp = ""
        strHex = ""
        For i = 0 To 3
            strHex = Hex(bytInput(32155 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next i
        bfMiddleFile1.TotalDeltaDay.BuyEleDeff = CInt("&H" & strTmp)
        'Ｂ-38	当日差分	外部発電	4	32156-32159
        strTmp = ""
        strHex = ""
        For i = 0 To 3
            strHex = Hex(bytInput(32159 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next i
        bfMiddleFile1.TotalDeltaDay.OutSideEleDeff = CInt("&H" & strTmp)

        'Ｂ-38	当日差分	水道	4	32160-32163
        strTmp = ""
        strHex = ""
        For i = 0 To 3
            strHex = Hex(bytInput(32163 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next i
        bfMiddleFile1.TotalDeltaDay.WaterDeff = CInt("&H" & strTmp)

        'Ｂ-38	当日差分	ガス	4	32164-32167
        strTmp = ""
        strHex = ""
        For i = 0 To 3
            strHex = Hex(bytInput(32167 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next i
        bfMiddleFile1.TotalDeltaDay.GasDeff = CInt("&H" & strTmp)

        'B-39	当月追加総計	発電	4	32168-32171
        strTmp = ""
        strHex = ""
        For i = 0 To 3
            strHex = Hex(bytInput(32171 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next i
        ' The month totals at 32168 to 32191 repeat the six-value order of the day totals:
        ' generation, selling, buying, external, water, gas.
        bfMiddleFile1.ToataDeltaMonth.GenerateDeff = CInt("&H" & strTmp)
        'Ｂ-39	当月追加総計	売電	4	32172-32175
        strTmp = ""
        strHex = ""
        For i = 0 To 3
            strHex = Hex(bytInput(32175 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next i
        bfMiddleFile1.ToataDeltaMonth.SellEleDeff = CInt("&H" & strTmp)
        'Ｂ-39	当月追加総計	買電	4	32176-32179
        strTmp = ""
        strHex = ""
        For i = 0 To 3
            strHex = Hex(bytInput(32179 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next i
        bfMiddleFile1.ToataDeltaMonth.BuyEleDeff = CInt("&H" & strTmp)
        'Ｂ-39	当月追加総計	外部発電	4	32180-32183
        strTmp = ""
        strHex = ""
        For i = 0 To 3
            strHex = Hex(bytInput(32183 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next i
        bfMiddleFile1.ToataDeltaMonth.OutSideEleDeff = CInt("&H" & strTmp)
        'Ｂ-39	当月追加総計	水道	4	32184-32187
        strTmp = ""
        strHex = ""
        For i = 0 To 3
            strHex = Hex(bytInput(32187 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next i
        bfMiddleFile1.ToataDeltaMonth.WaterDeff = CInt("&H" & strTmp)
        'Ｂ-39	当月追加総計	ガス	4	32188-32191
        strTmp = ""
        strHex = ""
        For i = 0 To 3
            strHex = Hex(bytInput(32191 - i))
            If Len(strHex) < 2 Then
                strHex = "0" & strHex
            End If
            strTmp = strTmp & strHex
        Next i
        bfMiddleFile1.ToataDeltaMonth.GasDeff = CInt("&H" & strTmp)
        ' Exit Sub keeps the normal path from running into the error handler.
        Exit Sub


' Reached only through the On Error jump set at the start.
HandleError:
        ' Err.Raise passes on the original error number and description, with the source set to
        ' RecvDataMove. If the caller passed a plain variable, it already holds the new, partly
        ' filled table, and m_blDataFlag keeps whatever value it had reached.
        Err.Raise(Err.Number, "RecvDataMove", Err.Description)

    End Sub

End Module
