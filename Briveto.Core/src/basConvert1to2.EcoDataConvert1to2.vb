Option Strict Off
Option Explicit On
Partial Module basConvert1to2
    Public Function EcoDataConvert1to2(ByRef bytInput() As Byte, ByRef bytExistingData() As Byte) As Integer
        On Error GoTo Err_EcoConvert1to2

        Dim bytDayControlLow As Byte 'first day
        Dim intWholeLen As Integer
        Dim intWholeStart As Integer
        Dim strHex As String
        Dim intLoop1 As Int32, intLoop2 As Int32, intLoop3 As Int32
        Dim intGeneLoop As Int32
        Dim intMinLen As Integer
        Dim intGeneData As Int32
        Dim intCell As Int32, intCount As Int32 'Conversion of 1595 cells to 1680 cells
        Dim intDateIndex As Int32 'index into Date35 for the day being compared
        Dim bytAnalysisCount As Byte
        Dim bytDateCount As Byte 'number of dates read into m_Date35Day

        Dim bfirstActive As Boolean, bSecondActive As Boolean 'wether analysisdata exists in bytDaycontrolNo. boolean
        Dim bytA(2) As Byte, bytC(2) As Byte
        Dim bytF(4) As Byte
        Dim bytB As Byte
        Dim bytTemp1 As Byte, bytTemp2 As Byte, bytTemp4 As Byte
        Dim intTopDaySK As Integer 'starting point of data for the Milk values of the 1st cell
        Dim intTopDayGA As Integer 'starting point of data for the Alcohol values of the 2nd cell
        Dim intTopDayGK As Integer 'starting point of data for the Milk values of the 2nd cell
        Dim intCode2 As Integer
        Dim intNoOfData As Integer
        Dim intBcuBuff1 As Integer, intBcuBuff3 As Integer
        Dim strA As String, strB As String, strC As String, strE As String, strData As String
        Dim Date35(35) As Date 'for comparing with the DayA and DayB date values
        Dim dBeforeDate As Date 'for comparing with the DayA and DayB date values
        Dim dDate As Date 'for comparing with the DayA and DayB date values
        Dim dtCheckDate As Date
        Dim dtStartDate As Date, dtEndDate As Date
        Dim bytParlourControl As Byte
        Dim intSunday As Integer
        Dim dtDateMilk As Date

        Dim dtAnalysisDate(35) As Date


        '<<<Existing data area>>>
        'ZON1  v.1.00
        'ZON2
        'ZON3  v.1.10
        'ZON4  v.1.20
        'ZON5  v.1.25 R01-R06
        'ZON6  v.1.25 R07-
        'ZON7  v.1.26
        'ZON8  v.1.27
        'ZON9  v.1.28 R01-
        'ZON10 v.1.30
        'ZON11 
        '<<<END>>>

        'Now assinging the Data information for 1595 cell structure (1.00.xxx Data structure)

        '<Existing data>
        'Settings COW, PARLOUR
        bytExistingData(0) = &H1 'FileRevision
        bytExistingData(1) = &H5 '1.Software

        bytExistingData(4) = CByte("&H" & Hex(85)) '1.Version
        bytExistingData(5) = CByte("&H" & Hex(83)) '1.Serial(version)

        bytExistingData(18) = CByte("&H" & Hex(bytInput(107))) 'Software Update Status(Bit7:Logger Update Bit0:S/W Update)
        bytExistingData(19) = 0
        bytExistingData(20) = 0
        bytExistingData(21) = 0

        'DayControl
        bytExistingData(22) = 0 '23Dec
        bytExistingData(23) = 0 '23Dec
        bytExistingData(24) = 0
        bytExistingData(25) = 0
        bytExistingData(26) = 1 '.Season
        bytExistingData(27) = 0
        bytExistingData(28) = 90 '.BreedingStart
        bytExistingData(29) = 0
        bytExistingData(30) = 120 '.BreedingEnd
        bytExistingData(31) = 0
        bytExistingData(32) = 143 '.EoLactation
        bytExistingData(33) = 1
        bytExistingData(34) = 67 '.Pasture
        bytExistingData(35) = 1
        bytExistingData(36) = 255 '.WorkDay

        For intLoop1 = 0 To 402
            '   Angle - 381 Ten Litre - 383  Cutting Hour - 425, vet information - 424-767,Filter 0 768-783
            bytExistingData(37 + intLoop1) = 0
        Next intLoop1
        bytExistingData(440) = 11 '.FileSize
        bytExistingData(441) = 0

        bytExistingData(442) = CByte("&H" & Hex(bytInput(110))) 'Year
        bytExistingData(443) = 0
        If bytExistingData(442) = 0 Then bytExistingData(442) = 1
        bytExistingData(444) = CByte(Hex(bytInput(111))) + 5 'Month
        If bytExistingData(444) >= 100 Then bytExistingData(444) = bytExistingData(444) - 100
        bytExistingData(445) = Hex(bytInput(112)) 'Day
        bytExistingData(446) = Hex(bytInput(113)) 'Hour
        bytExistingData(447) = 0

        '.Reserve   396-399
        For intLoop1 = 0 To 3
            bytExistingData(448 + intLoop1) = 0
        Next intLoop1

        'SaveDate
        ' 400-401 Year, 402 Month, 403 Day, 404-407 DayStartDate
        'SettingField(v.1.00)
        'BackupSetting
        ' 408-409 Year, 410 Month, 411 Day, 412-415 DayStartDate
        'SettingField(v.1.00)
        bytExistingData(452) = 0 '     396  Reserve 396
        bytExistingData(453) = 0 '     397  Reserve 397
        bytExistingData(454) = 10 '     398  Size
        bytExistingData(455) = 0 '     399  ""
        bytExistingData(456) = 0 '     400  Year
        bytExistingData(457) = 0 '     401  ""
        bytExistingData(458) = 1 '     402  Month
        bytExistingData(459) = 0 '     403  Day
        For intLoop1 = 0 To 5 '     404-407  Day Start Date
            bytExistingData(460 + intLoop1 * 4) = 1 'DayStartDate ---
            bytExistingData(461 + intLoop1 * 4) = 0 '               |
            bytExistingData(462 + intLoop1 * 4) = 0 '               V
            bytExistingData(463 + intLoop1 * 4) = 0 '               |_2000/1/1
        Next intLoop1

        'BackupSetting
        For intLoop1 = 0 To 1 'Backup setting for Pointer days. The current version uses only 2 pointer day values which need 2 data storage(see above)
            bytExistingData(484 + intLoop1 * 8) = 0
            bytExistingData(485 + intLoop1 * 8) = 0
            bytExistingData(486 + intLoop1 * 8) = 0
            bytExistingData(487 + intLoop1 * 8) = 0
            bytExistingData(488 + intLoop1 * 8) = 1
            bytExistingData(489 + intLoop1 * 8) = 0
            bytExistingData(490 + intLoop1 * 8) = 0
            bytExistingData(491 + intLoop1 * 8) = 0
        Next intLoop1


        'Now data assignment begins for the 1.10.xxx(from 1.20.dat version) Settings yield

        'Settings (Input)
        bytExistingData(500) = 3
        bytExistingData(501) = 0
        bytExistingData(502) = 0
        bytExistingData(503) = 0
        bytExistingData(504) = 0
        bytExistingData(505) = 0
        bytExistingData(506) = 0
        bytExistingData(507) = 0
        bytExistingData(508) = 0
        bytExistingData(509) = 1
        'S_LevelGain
        bytExistingData(510) = 3
        bytExistingData(511) = 3
        bytExistingData(512) = 0
        bytExistingData(513) = 0
        bytExistingData(514) = 0
        'S_Color
        bytExistingData(515) = 3
        bytExistingData(516) = 0
        bytExistingData(517) = 1
        bytExistingData(518) = 0
        bytExistingData(519) = 3
        bytExistingData(520) = 3
        'Thermo    525
        bytExistingData(521) = 1
        bytExistingData(522) = 0
        bytExistingData(523) = 0
        bytExistingData(524) = 0
        bytExistingData(525) = 0
        bytExistingData(526) = 0
        bytExistingData(527) = 0
        bytExistingData(528) = 0
        'IP Address
        bytExistingData(529) = 0
        bytExistingData(530) = 0
        bytExistingData(531) = 0

        'LoginError(Last 3 failures)
        bytExistingData(532) = 0 '            |
        bytExistingData(533) = &HC0 '          |
        bytExistingData(534) = &HA8 '            |
        bytExistingData(535) = 100 '          |
        bytExistingData(536) = &H24 '          |
        bytExistingData(537) = &HFF '          |
        bytExistingData(538) = &HFF '          |
        bytExistingData(539) = &HFF '     532|
        bytExistingData(540) = &H0 '           |
        bytExistingData(541) = &HC0 '          |
        bytExistingData(542) = &HA8 '          |
        bytExistingData(543) = 100 '          |
        bytExistingData(544) = &H1 '            |
        bytExistingData(545) = &H0 '          |
        bytExistingData(546) = &H0 '         \|/
        bytExistingData(547) = &H0

        'IPAddress for PinpointPhone
        bytExistingData(548) = 0
        bytExistingData(549) = 0
        bytExistingData(550) = 0
        bytExistingData(551) = 0

        'MailAddress for PinpointPhone
        bytExistingData(552) = 0
        For intLoop1 = 0 To 2
            bytExistingData(553 + intLoop1) = 0
        Next intLoop1

        '.Milk1
        bytExistingData(556) = 194
        bytExistingData(557) = 1
        '.Alc1
        bytExistingData(558) = 30
        bytExistingData(559) = 0
        '.Milk2
        bytExistingData(560) = 30
        bytExistingData(561) = 0
        '.Alc2
        bytExistingData(562) = 1
        bytExistingData(563) = 0
        '.LifeAlert
        bytExistingData(564) = 1
        bytExistingData(565) = 0
        '.AverageHours
        bytExistingData(566) = 0
        bytExistingData(567) = 0
        '.EM
        bytExistingData(568) = 0
        bytExistingData(569) = 0
        '.AnalyzeDay
        bytExistingData(570) = 0
        bytExistingData(571) = 0
        '.TotalMilkCowControl
        bytExistingData(572) = 0


        '.SubDay
        bytExistingData(573) = 0

        '.SetupAlc
        bytExistingData(574) = 3
        bytExistingData(575) = 0
        bytExistingData(576) = 3
        bytExistingData(577) = 0

        '.SetupMilk
        bytExistingData(578) = 220
        bytExistingData(579) = 0
        'Depomilk & DayMilk

        For intLoop1 = 0 To 23
            bytExistingData(580 + intLoop1) = 0
        Next intLoop1

        'Closing Milk - 42 days        
        For intLoop1 = 0 To 7
            bytExistingData(604 + intLoop1) = 0
        Next intLoop1

        'Thermometer     608-631
        '.TMI60Min
        bytExistingData(608) = 255
        bytExistingData(609) = 255
        bytExistingData(610) = 255
        bytExistingData(611) = 255
        For intLoop1 = 0 To 7
            bytExistingData(612 + intLoop1) = 0
        Next intLoop1
        '.TMI15Min
        bytExistingData(616) = 255
        bytExistingData(617) = 255
        bytExistingData(618) = 255
        For intLoop1 = 0 To 7
            bytExistingData(620 + intLoop1) = 0
        Next intLoop1
        '.TM30Min
        bytExistingData(624) = 255
        bytExistingData(625) = 255
        bytExistingData(626) = 255
        For intLoop1 = 0 To 7
            bytExistingData(628 + intLoop1) = 0
        Next intLoop1


        'MilkData
        'change parameters in both codes.
        '06/Jan/2000
        strHex = Hex(bytInput(15))
        If Len(strHex) <> 2 Then strHex = "0" & strHex
        intTopDaySK = CInt("&H" & Hex(bytInput(14)) & strHex)
        strHex = Hex(bytInput(19))
        If Len(strHex) <> 2 Then strHex = "0" & strHex
        intTopDayGK = CInt("&H" & Hex(bytInput(18)) & strHex)

        ReDim m_Date35Day(intTopDayGK - 1) 'will include all dates even those before the first milk date

        intLoop2 = 0

        'input the Milk Date
        'Generic Milk reading can be taken as no dates known as yet or on last Milk date
        For intLoop1 = 0 To intTopDayGK - 1
            If CByte("&H" & Hex(bytInput(intTopDaySK))) >= 0 Then
                With m_Date35Day(intLoop2)
                    .Year = CByte(Hex(bytInput(intTopDaySK + intLoop1 * 3))) + 5
                    .Month = Hex(bytInput(intTopDaySK + intLoop1 * 3 + 1))
                    .Day = Hex(bytInput(intTopDaySK + intLoop1 * 3 + 2))
                    bytDateCount = bytDateCount + 1
                    intLoop2 = intLoop2 + 1
                End With
            End If

        Next intLoop1
        'Alc result to analyse
        bytAnalysisCount = &H22

        'get Milk dates when last actually recorded
        dtDateMilk = CDate(CStr(2000) & "/" & CStr(1) & "/" & CStr(1))
        'added test to prevent ReadLine code error
        For intLoop1 = 0 To intTopDayGK - 1
            If m_Date35Day(intLoop1).Year <> 0 Then
                dDate = CDate(CStr(m_Date35Day(intLoop1).Year + 1995) & "/" & m_Date35Day(intLoop1).Month & "/" & m_Date35Day(intLoop1).Day)
                If DateDiff(DateInterval.Day, dtDateMilk, dDate) > 0 Then
                    dtDateMilk = dDate
                    m_dDayStartDate = dDate
                    bytAnalysisCount = intLoop1
                End If
            End If
        Next intLoop1

        'get the start Milk date of the valid data only
        intCount = 1
        dBeforeDate = DateAdd(DateInterval.Day, -1, dtDateMilk)
        dDate = CDate(CStr(m_Date35Day(0).Year + 1995) & "/" & m_Date35Day(0).Month & "/" & m_Date35Day(0).Day)

        For intLoop1 = 1 To intTopDayGK - 1
            dtCheckDate = CDate(CStr(m_Date35Day(intCount).Year + 1995) & "/" & m_Date35Day(intCount).Month & "/" & m_Date35Day(intCount).Day)
            intCount = intCount + 1
            dBeforeDate = DateAdd(DateInterval.Day, -1, dBeforeDate)
            If DateDiff(DateInterval.Day, dDate, dtCheckDate) < 0 Then dDate = dtCheckDate

        Next intLoop1

        'fill Date array for comparison
        For intLoop1 = 0 To 35
            dtAnalysisDate(intLoop1) = Date.FromOADate(0)
        Next intLoop1
        strHex = Hex(bytInput(19))
        If Len(strHex) <> 2 Then strHex = "0" & strHex
        intWholeLen = CInt("&H" & Hex(bytInput(18)) & strHex)

        For intLoop1 = 0 To intWholeLen - 1
            intCell = 124 + (intWholeLen - 1) * 3 - intLoop1 * 3
            dBeforeDate = CStr(CInt(Hex(bytInput(intCell + 0)))) & "/" & CStr(CInt(Hex(bytInput(intCell + 1)))) & "/" & CStr(CInt(Hex(bytInput(intCell + 2))))
            dtAnalysisDate(intLoop1) = dBeforeDate
        Next intLoop1
        intCount = 0
        'fill Date array for comparison
        For intLoop1 = -34 To 0
            Date35(intCount) = DateAdd(DateInterval.Day, intLoop1, dtDateMilk)
            intCount = intCount + 1
        Next intLoop1

        '<<<Now we are generating the 2000.xxx data from here.>>>
        'Pointer Days   627-630
        intCount = &H660
        If intCount >= 1680 Then intCount = &H0
        strHex = Hex(intCount)

        'make sure four bytes
        If Len(strHex) <> 8 Then
            For intLoop1 = 0 To 7 - Len(strHex)
                strHex = "0" & strHex
            Next intLoop1
        End If

        bytExistingData(636) = CByte("&H" & Right(strHex, 2))
        bytExistingData(637) = CByte("&H" & Left(Right(strHex, 4), 2))
        bytExistingData(638) = CByte("&H" & Right(Left(strHex, 4), 2))
        bytExistingData(639) = CByte("&H" & Left(strHex, 2))

        'MilkKH
        intCount = 0
        intCell = 0

        'milk Data
        strHex = Hex(bytInput(21))
        If Len(strHex) <> 2 Then strHex = "0" & strHex
        intTopDayGA = CShort("&H" & Hex(bytInput(20)) & strHex)
        strHex = Hex(bytInput(25))
        If Len(strHex) <> 2 Then strHex = "0" & strHex
        intWholeLen = CShort("&H" & Hex(bytInput(24)) & strHex)

        'Preset day control area
        bytDayControlLow = 0
        intDateIndex = 0 'the day of Date35 being compared

        bfirstActive = False
        For intLoop1 = 0 To 34 'this is the day 34!!! to day 0
            If DateDiff(DateInterval.Day, Date35(intDateIndex), dtAnalysisDate(intLoop1)) = 0 Then 'search for match of analysis day
                bfirstActive = True ' set flag to say first analysis day found
                intCell = intLoop1 ' record index of where found
                Exit For
            End If
        Next intLoop1

        'Milkdata
        For intLoop2 = 0 To 1679 'fill in the cow milk data for each day
            If bfirstActive = True Then
                If m_Date35Day(intCell).Year <> 0 Then
                    intCode2 = intTopDayGA + (intWholeLen * 2 - &H60 * (intCell + 1)) + bytDayControlLow * 2 'start of milk data day
                    If (Not CByte("&H" & Hex(bytInput(intCode2 + 1))) = &H30) And (Not CByte("&H" & Hex(bytInput(intCode2))) = &H75) Then
                        bytExistingData(640 + intCount * 12) = CByte("&H" & Hex(bytInput(intCode2 + 1))) '   600-603  ALC HH MM Block
                        bytExistingData(641 + intCount * 12) = CByte("&H" & Hex(bytInput(intCode2))) '
                    Else
                        bytExistingData(640 + intCount * 12) = 0 'Zeros for data missing or not taken
                        bytExistingData(641 + intCount * 12) = 0 'Zeros for data missing or not taken
                    End If
                    bytExistingData(642 + intCount * 12) = 0 '   604-605  BCU / BCU Control Block
                    bytExistingData(643 + intCount * 12) = 0 '
                    bytExistingData(644 + intCount * 12) = 0 '   606-607  Milk HH MM Block
                    bytExistingData(645 + intCount * 12) = 0 '
                    bytExistingData(646 + intCount * 12) = 0 '   608-609  Milk BCU Block
                    bytExistingData(647 + intCount * 12) = &HFF 'Default 65535 (0xFFFF) given to note no data for the day
                    bytExistingData(648 + intCount * 12) = &HFF '
                    bytExistingData(649 + intCount * 12) = 0 '
                    bytExistingData(650 + intCount * 12) = 0 '   610-611  Pregnancy judgment
                    bytExistingData(651 + intCount * 12) = 0
                    intCount = intCount + 1
                    bytDayControlLow = bytDayControlLow + 1
                End If
            Else
                bytExistingData(640 + intCount * 12) = 0 '   600-603  ALC HH MM Block
                bytExistingData(641 + intCount * 12) = 0 '
                bytExistingData(642 + intCount * 12) = 0 '   604-605  BCU / BCU Control Block
                bytExistingData(643 + intCount * 12) = 0 '
                bytExistingData(644 + intCount * 12) = 0 '   606-607  Milk HH MM Block
                bytExistingData(645 + intCount * 12) = 0 '
                bytExistingData(646 + intCount * 12) = 0 '   608-609  Milk BCU Block
                bytExistingData(647 + intCount * 12) = &HFF 'Again no Milk data for the day
                bytExistingData(648 + intCount * 12) = &HFF '
                bytExistingData(649 + intCount * 12) = 0 '
                bytExistingData(650 + intCount * 12) = 0 '   610-611  Pregnancy judgment
                bytExistingData(651 + intCount * 12) = 0
                intCount = intCount + 1
            End If
            If ((intLoop2 + 1) Mod 48) = 0 Then
                bytDayControlLow = 0
                bfirstActive = False 'reset the flag to notify not stated comparisons
                intDateIndex = intDateIndex + 1 'next day to compare
                For intLoop3 = 0 To 34
                    If DateDiff(DateInterval.Day, Date35(intDateIndex), dtAnalysisDate(intLoop3)) = 0 Then
                        bfirstActive = True
                        intCell = intLoop3
                        Exit For
                    End If
                Next intLoop3
            End If
        Next intLoop2

        'Milk Amount   (without oxytocin)
        intCount = 0 'Cell data currently at + 0
        intCell = 0 'Conversion to new data structure (1.10.xxx and above versions)

        '06/Jan/2000
        strHex = Hex(bytInput(27))
        If Len(strHex) <> 2 Then strHex = "0" & strHex
        intTopDayGA = CInt("&H" & Hex(bytInput(26)) & strHex)
        strHex = Hex(bytInput(31))
        If Len(strHex) <> 2 Then strHex = "0" & strHex
        intWholeLen = CInt("&H" & Hex(bytInput(30)) & strHex)

        'Milk Control Development

        bytDayControlLow = 0
        intDateIndex = 0

        bfirstActive = False
        For intLoop1 = 0 To 34
            If DateDiff(DateInterval.Day, Date35(intDateIndex), dtAnalysisDate(intLoop1)) = 0 Then
                bfirstActive = True
                intCell = intLoop1
                Exit For
            End If
        Next intLoop1

        For intLoop2 = 0 To 1679 'fill in the cow milk amount for each day
            If bfirstActive = True Then
                If m_Date35Day(intCell).Year <> 0 Then
                    intCode2 = intTopDayGA + (intWholeLen * 2 - &H60 * (intCell + 1)) + bytDayControlLow * 2 'where is milk amount data
                    If Not CByte("&H" & Hex(bytInput(intCode2 + 1))) = &H30 And Not _
                        CByte("&H" & Hex(bytInput(intCode2))) = &H75 Then
                        If (bytInput(intCode2) And &H80) <> &H80 Then 'Not negative number then
                            bytExistingData(644 + intCount * 12) = CByte("&H" & Hex(bytInput(intCode2 + 1))) '       606-607  Milk HH MM Block
                            bytExistingData(645 + intCount * 12) = CByte("&H" & Hex(bytInput(intCode2))) '
                            bytExistingData(642 + intCount * 12) = 0 '           604-605  BCU / BCU Control Block
                            bytExistingData(643 + intCount * 12) = 0 '           604-605  BCU / BCU Control Block
                        Else 'find the milk amount as a signed binary
                            bytExistingData(644 + intCount * 12) = 0 '           606-607  Milk HH MM Block
                            bytExistingData(645 + intCount * 12) = 0 '
                            strHex = Hex(bytInput(intCode2 + 1))
                            If Len(strHex) <> 2 Then strHex = "0" & strHex
                            intBcuBuff1 = CInt("&H" & Hex(bytInput(intCode2)) & strHex)

                            intBcuBuff3 = &HFFFF
                            strHex = Hex(CShort(intBcuBuff1 Xor intBcuBuff3) + 1) 'complement
                            If Len(strHex) <> 4 Then
                                For intLoop3 = 0 To 3 - Len(Hex(CShort(intBcuBuff1 Xor intBcuBuff3) + 1))
                                    strHex = "0" & strHex
                                Next intLoop3
                            End If
                            bytExistingData(642 + intCount * 12) = CByte("&H" & Right(strHex, 2))
                            bytExistingData(643 + intCount * 12) = CByte("&H" & Left(strHex, 2))
                        End If
                    Else
                        bytExistingData(642 + intCount * 12) = 0  '       604-605  BCU / BCU Control Block 
                        bytExistingData(643 + intCount * 12) = 0 '
                        bytExistingData(644 + intCount * 12) = 0 '           606-607  Milk HH MM Block
                        bytExistingData(645 + intCount * 12) = 0 '
                    End If
                    intCount = intCount + 1
                    bytDayControlLow = bytDayControlLow + 1
                End If
            Else
                bytExistingData(642 + intCount * 12) = 0 '       604-605  BCU / BCU Control Block 
                bytExistingData(643 + intCount * 12) = 0 '
                bytExistingData(644 + intCount * 12) = 0 '           606-607  Milk HH MM Block
                bytExistingData(645 + intCount * 12) = 0 '
                intCount = intCount + 1
            End If
            If ((intLoop2 + 1) Mod 48) = 0 Then
                bytDayControlLow = 0 'back to zero or the first day of the second set of data buffer
                bfirstActive = False
                intDateIndex = intDateIndex + 1 'next day to compare
                For intLoop3 = 0 To 34
                    If DateDiff(DateInterval.Day, Date35(intDateIndex), dtAnalysisDate(intLoop3)) = 0 Then
                        bfirstActive = True
                        intCell = intLoop3
                        Exit For
                    End If
                Next intLoop3
            End If
        Next intLoop2

        'SING
        '06/Jan/2000
        strHex = Hex(bytInput(39))
        If Len(strHex) <> 2 Then strHex = "0" & strHex
        intTopDayGA = CShort("&H" & Hex(bytInput(38)) & strHex)
        strHex = Hex(bytInput(43))
        If Len(strHex) <> 2 Then strHex = "0" & strHex
        intWholeLen = CShort("&H" & Hex(bytInput(42)) & strHex)

        ReDim m_Date100Day(intWholeLen - 1)

        'Milk Section
        'Prepare the second analysis data
        intCell = 0
        intCount = 0
        intLoop2 = 0
        bytParlourControl = 0

        intCode2 = 20823 + intWholeLen * 24
        For intLoop1 = 0 To intWholeLen - 1
            'Get Milk System
            If CByte("&H" & Hex(bytInput(intTopDayGA + (intLoop1 * 3)))) >= 0 Then 'Not negative number

                'Get the Year, Month and Day of the Milk data
                intSunday = CByte(Hex(bytInput(intTopDayGA + (intLoop1 * 3)))) + 5
                strA = ConvBinary(intSunday) 'Get Year

                intSunday = CByte(Hex(bytInput(intTopDayGA + (intLoop1 * 3) + 1)))
                strC = ConvBinary(intSunday) 'Get Month

                intSunday = CByte(Hex(bytInput(intTopDayGA + (intLoop1 * 3) + 2)))
                strB = ConvBinary(intSunday) 'Get Day

                If Len(strA) <> 7 Then 'Set the ninth (year) binary bit (NOT USED in 2.x.x versions)
                    For intLoop2 = 0 To 6 - Len(strA)
                        strA = "0" & strA
                    Next intLoop2
                End If
                If Len(strC) <> 4 Then 'Set the fourth (month) data
                    For intLoop2 = 0 To 3 - Len(strC)
                        strC = "0" & strC
                    Next intLoop2
                End If
                If Len(strB) <> 5 Then 'Set the fifth (day) data
                    For intLoop2 = 0 To 4 - Len(strB)
                        strB = "0" & strB
                    Next intLoop2
                End If

                strData = strA & strC & strB

                'Converting Binary value to Hex value
                strE = Hex(ConvDemicalInt(strData))

                If Len(strE) <> 4 Then strE = "0" & strE 'four bytes
                bytExistingData(intCode2 - 24 * intLoop1 - 23) = CByte("&H" & Left(strE, 2))
                bytExistingData(intCode2 - 24 * intLoop1 - 22) = CByte("&H" & Right(strE, 2))

                'data formating to readable one. (04/Sep/1998).
                m_Date100Day(intCell).Year = CByte(Hex(bytInput(intTopDayGA + intLoop1 * 3))) + 5
                m_Date100Day(intCell).Month = Hex(bytInput(intTopDayGA + (intLoop1 * 3) + 1))
                m_Date100Day(intCell).Day = Hex(bytInput(intTopDayGA + (intLoop1 * 3) + 2))
                dDate = CDate(CStr(m_Date100Day(intCell).Year + 1995) & "/" & m_Date100Day(intCell).Month & "/" & m_Date100Day(intCell).Day)

                If intLoop1 > 0 Then
                    If DateDiff(DateInterval.Day, dtDateMilk, dDate) > 0 Then
                        intCount = intLoop1
                        dtDateMilk = dDate
                        bytTemp4 = intLoop1
                    End If
                Else
                    dtDateMilk = CDate(CStr(m_Date100Day(intCell).Year + 1995) & "/" & m_Date100Day(intCell).Month & "/" & m_Date100Day(intCell).Day)
                End If

                bytParlourControl = bytParlourControl + 1
            End If
            intCell = intCell + 1
        Next intLoop1
        'overwrite any new data with zeros.
        bytExistingData(intCode2 - 24 * bytTemp4 - 23) = 0 '  Next Milk date entry is read only without action for the
        bytExistingData(intCode2 - 24 * bytTemp4 - 22) = 0 '  pointer day selected

        'reset these values then find the earliest date
        bytTemp1 = 0

        dtStartDate = CDate(CStr(m_Date100Day(0).Year + 1995) & "/" & m_Date100Day(0).Month & "/" & m_Date100Day(0).Day)
        For intLoop1 = 0 To intWholeLen - 1
            dtEndDate = CDate(CStr(m_Date100Day(intLoop1).Year + 1995) & "/" & m_Date100Day(intLoop1).Month & "/" & m_Date100Day(intLoop1).Day)

            If DateDiff(DateInterval.Day, dtStartDate, dtEndDate) < 0 Then
                dtStartDate = CDate(CStr(m_Date100Day(intLoop1).Year + 1995) & "/" & m_Date100Day(intLoop1).Month & "/" & m_Date100Day(intLoop1).Day)
                bytTemp1 = intLoop1
            End If
        Next intLoop1

        'set the values of lactation starting date section
        '06/Jan/2000
        bytExistingData(6) = m_Date100Day(bytTemp1).Year 'Lactation Starting Year
        bytExistingData(7) = m_Date100Day(bytTemp1).Month 'Lactation Starting Month
        bytExistingData(8) = m_Date100Day(bytTemp1).Day 'Lactation Starting Day
        bytExistingData(9) = 0 '(Unused)
        bytExistingData(10) = 0 '(Unused)
        bytExistingData(11) = 0 '(Unused)

        '06/Jan/2000
        bytExistingData(12) = m_Date100Day(intCount).Year 'DayControl Pointer1 Year
        bytExistingData(13) = m_Date100Day(intCount).Month 'DayControl Pointer1 Month
        bytExistingData(14) = m_Date100Day(intCount).Day 'DayControl Pointer1 Day
        bytExistingData(15) = 0 'Pointer1 Reserve 
        bytExistingData(16) = 0
        bytExistingData(17) = 0

        '06/Jan/2000
        bytExistingData(32128) = m_Date100Day(intCount).Year 'DayControl Pointer2 Year
        bytExistingData(32129) = m_Date100Day(intCount).Month 'DayControl Pointer2 Month
        bytExistingData(32130) = m_Date100Day(intCount).Day
        bytExistingData(32131) = 0 'Reserve
        bytExistingData(32132) = 0    'High bit sec
        bytExistingData(32133) = 0 'High bit min
        bytExistingData(32134) = 0    'Low bit sec
        bytExistingData(32135) = 0 'Low bit min

        'MilkAmountM2
        '06/Jan/2000
        strHex = Hex(bytInput(33))
        If Len(strHex) <> 2 Then strHex = "0" & strHex
        intTopDayGA = CShort("&H" & Hex(bytInput(32)) & strHex)
        strHex = Hex(bytInput(37))
        If Len(strHex) <> 2 Then strHex = "0" & strHex
        intWholeLen = CShort("&H" & Hex(bytInput(36)) & strHex)

        bSecondActive = False
        intCell = 0
        If bytParlourControl <> 0 Or bytDateCount <> 0 Then
            For intLoop1 = 0 To bytParlourControl - 1
                For intLoop2 = 0 To bytDateCount - 1
                    'This is required in the case not existing the link of the dates.
                    If m_Date35Day(bytAnalysisCount).Year = m_Date100Day(intLoop1).Year And _
                       m_Date35Day(bytAnalysisCount).Month = m_Date100Day(intLoop1).Month And _
                       m_Date35Day(bytAnalysisCount).Day = m_Date100Day(intLoop1).Day Then
                        intCell = intLoop1
                        bSecondActive = True
                        Exit For
                    End If
                Next intLoop2
                If bSecondActive = True Then
                    Exit For
                End If
            Next intLoop1
        End If

        intCell = bytTemp2

        'fill in generic storage area
        '06/Jan/2000
        For intLoop1 = 0 To intWholeLen - 1
            bytExistingData(intCode2 - 24 * intCell - 13) = CByte("&H" & Hex(bytInput(intTopDayGA + intLoop1)))
            bytExistingData(intCode2 - 24 * intCell - 12) = 0 'Reserve
            intCell = intCell + 1
        Next intLoop1

        'BCUResult
        bytExistingData(604) = CByte("&H" & Hex(bytInput(intTopDayGA + bytAnalysisCount)))
        bytExistingData(605) = 0
        bytExistingData(intCode2 - 24 * bytTemp2 - 13) = 0
        bytExistingData(intCode2 - 24 * bytTemp2 - 12) = 0

        'AlcAmountM2
        '06/Jan/2000 change
        strHex = Hex(bytInput(45))
        If Len(strHex) <> 2 Then strHex = "0" & strHex
        intTopDayGA = CShort("&H" & Hex(bytInput(44)) & strHex)
        strHex = Hex(bytInput(49))
        If Len(strHex) <> 2 Then strHex = "0" & strHex
        intWholeLen = CShort("&H" & Hex(bytInput(48)) & strHex)

        intCount = 0
        intCell = 0

        For intLoop1 = 0 To intWholeLen - 1
            If m_Date100Day(intCount).Year <> 0 Then
                bytExistingData(intCode2 - 24 * intLoop1 - 21) = CByte("&H" & Hex(bytInput(intTopDayGA + (intLoop1 * 2 + 1)))) 'Lower
                bytExistingData(intCode2 - 24 * intLoop1 - 20) = CByte("&H" & Hex(bytInput(intTopDayGA + (intLoop1 * 2)))) 'Higher

                'Get the Alc amount - Bin 15bits (Unused)
                bytExistingData(intCode2 - 24 * intLoop1 - 19) = 0 'Lower	'09/Mar/2000
                bytExistingData(intCode2 - 24 * intLoop1 - 18) = 0 'Higher	'09/Mar/2000
                bytExistingData(intCode2 - 24 * intLoop1 - 17) = 0 'Lower	'09/Mar/2000
                bytExistingData(intCode2 - 24 * intLoop1 - 16) = 0 'Higher	'09/Mar/2000

                'Get the Alc amount - Milk temp (Unused)
                bytExistingData(intCode2 - 24 * intLoop1 - 15) = 0 'Lower
                bytExistingData(intCode2 - 24 * intLoop1 - 14) = 0 'Higher

                'Get the Alc amount - Alc temp (Not Used)
                bytExistingData(intCode2 - 24 * intLoop1 - 11) = 0 'Lowr
                bytExistingData(intCode2 - 24 * intLoop1 - 10) = 0 'Highr

                'Get the Alc amount - Pregnancy judgment
                bytExistingData(intCode2 - 24 * intLoop1 - 9) = 255
                bytExistingData(intCode2 - 24 * intLoop1 - 8) = 255
                bytExistingData(intCode2 - 24 * intLoop1 - 7) = 255

                'Not used
                bytExistingData(intCode2 - 24 * intLoop1 - 6) = 0
                bytExistingData(intCode2 - 24 * intLoop1 - 5) = 0
                bytExistingData(intCode2 - 24 * intLoop1 - 4) = 0
                bytExistingData(intCode2 - 24 * intLoop1 - 3) = 0
                bytExistingData(intCode2 - 24 * intLoop1 - 2) = 0
                bytExistingData(intCode2 - 24 * intLoop1 - 1) = 0
                bytExistingData(intCode2 - 24 * intLoop1 - 0) = 0

                intCell = intCell + 1
            End If
            intCount = intCount + 1
        Next intLoop1

        'overwrite new data with zeros.
        bytExistingData(intCode2 - 24 * bytTemp4 - 21) = 0
        bytExistingData(intCode2 - 24 * bytTemp4 - 20) = 0

        'load new values
        bytExistingData(32144) = CByte("&H" & Hex(bytInput(intTopDayGA + bytTemp4 * 2 + 1)))
        bytExistingData(32145) = CByte("&H" & Hex(bytInput(intTopDayGA + bytTemp4 * 2)))
        bytExistingData(32146) = 0 'Zeros
        bytExistingData(32147) = 0


        'Alc
        intCount = 0 'zeros
        intCell = 0

        '06/Jan/2000
        strHex = Hex(bytInput(51))
        If Len(strHex) <> 2 Then strHex = "0" & strHex
        intTopDayGA = CShort("&H" & Hex(bytInput(50)) & strHex)
        strHex = Hex(bytInput(55))
        If Len(strHex) <> 2 Then strHex = "0" & strHex
        intWholeLen = CShort("&H" & Hex(bytInput(54)) & strHex)

        'Alc Result Section
        bytDayControlLow = 0
        For intLoop1 = 0 To intWholeLen - 1
            If m_Date100Day(intLoop1).Month <> 0 Then
                If ((Not CByte("&H" & Hex(bytInput(intTopDayGA + 1 + (intLoop1 * 2)))) = &H30) And _
                (Not CByte("&H" & Hex(bytInput(intTopDayGA + (intLoop1 * 2)))) = &H75)) Then 'this is not milk data

                    If (bytInput(intTopDayGA + (intLoop1 * 2)) And &H80) <> &H80 Then 'Not negative number then

                        bytExistingData(intCode2 - 24 * intLoop1 - 17) = CByte("&H" & Hex(bytInput(intTopDayGA + (intLoop1 * 2) + 1))) 'Lower
                        bytExistingData(intCode2 - 24 * intLoop1 - 16) = CByte("&H" & Hex(bytInput(intTopDayGA + (intLoop1 * 2)))) 'Higher

                        'Alc BCU value
                        'Unused
                        bytExistingData(intCode2 - 24 * intLoop1 - 19) = 0 'Lower      09/Mar/2000
                        bytExistingData(intCode2 - 24 * intLoop1 - 18) = 0 'Higher     09/Mar/2000

                    Else 'find the alcohol as signed binary
                        bytExistingData(intCode2 - 24 * intLoop1 - 17) = 0 '           606-607  Milk HH MM Block
                        bytExistingData(intCode2 - 24 * intLoop1 - 16) = 0 '
                        strHex = Hex(bytInput(intTopDayGA + (intLoop1 * 2) + 1)) 'start form LSB
                        If Len(strHex) <> 2 Then strHex = "0" & strHex 'two bytes
                        intBcuBuff1 = CInt("&H" & Hex(bytInput(intTopDayGA + (intLoop1 * 2))) & strHex) 'get the analysis result as a signed Int

                        intBcuBuff3 = &HFFFF
                        strHex = Hex(CShort(intBcuBuff1 Xor intBcuBuff3) + 1)
                        If Len(strHex) <> 4 Then
                            For intLoop3 = 0 To 3 - Len(Hex(CShort(intBcuBuff1 Xor intBcuBuff3) + 1)) 'get the complement of the selected Alc analysis value
                                strHex = "0" & strHex 'Confirmed the value - 08/Mar/2000
                            Next intLoop3
                        End If

                        'Alc BCU value
                        bytExistingData(intCode2 - 24 * intLoop1 - 19) = CByte("&H" & Right(strHex, 2))
                        bytExistingData(intCode2 - 24 * intLoop1 - 18) = CByte("&H" & Left(strHex, 2))

                        'End BCU
                        If intLoop1 = bytTemp4 Then
                            bytExistingData(32148) = CByte("&H" & Right(strHex, 2))
                            bytExistingData(32149) = CByte("&H" & Left(strHex, 2))

                            bytExistingData(32150) = 0
                            bytExistingData(32151) = 0

                            bytExistingData(intCode2 - 24 * intLoop1 - 19) = 0
                            bytExistingData(intCode2 - 24 * intLoop1 - 18) = 0

                        End If
                    End If
                Else
                    bytExistingData(intCode2 - 24 * intLoop1 - 17) = 0 '           606-607  Milk HH MM Block
                    bytExistingData(intCode2 - 24 * intLoop1 - 16) = 0 '
                    bytExistingData(intCode2 - 24 * intLoop1 - 19) = 0
                    bytExistingData(intCode2 - 24 * intLoop1 - 18) = 0
                End If
                intCell = intCell + 1
                bytDayControlLow = bytDayControlLow + 1
            End If
        Next intLoop1

        'repeat first value of BCU result
        bytExistingData(32152) = bytExistingData(intCode2 - 24 * bytTemp4 - 17)
        bytExistingData(32153) = bytExistingData(intCode2 - 24 * bytTemp4 - 16)
        bytExistingData(32154) = 0
        bytExistingData(32155) = 0

        bytExistingData(intCode2 - 24 * bytTemp4 - 17) = 0 '09/Mar/2000
        bytExistingData(intCode2 - 24 * bytTemp4 - 16) = 0 '09/Mar/2000


        'Lg
        '06/Jan/2000
        strHex = Hex(bytInput(75))
        If Len(strHex) <> 2 Then strHex = "0" & strHex
        intTopDaySK = CShort("&H" & Hex(bytInput(74)) & strHex)
        strHex = Hex(bytInput(79))
        If Len(strHex) <> 2 Then strHex = "0" & strHex
        intMinLen = CShort("&H" & Hex(bytInput(78)) & strHex)

        intCount = 0 'The number of storage area. '24/Jan/2000

        'Preparing the new structure
        For intLoop1 = 0 To intMinLen - 1
            If CByte(Hex(bytInput(intTopDaySK + (intLoop1 * 2)))) >= 0 Then 'this is not milk data
                bytA(intLoop1) = CByte(Hex(bytInput(intTopDaySK + (intLoop1 * 2)))) + 5
                bytC(intLoop1) = Hex(bytInput(intTopDaySK + (intLoop1 * 2) + 1))
                intCount = intCount + 1
            End If
        Next intLoop1

        If (intCount > 0) Then
            'find the greatest value of bytA and bytC
            intGeneLoop = 0
            For intLoop1 = 0 To intMinLen - 1
                If bytA(intGeneLoop) < bytA(intLoop1) Or (bytA(intGeneLoop) = bytA(intLoop1) And bytC(intGeneLoop) < bytC(intLoop1)) Then
                    intGeneLoop = intLoop1
                End If
            Next intLoop1

            strHex = Hex(bytInput(81))
            If Len(strHex) <> 2 Then strHex = "0" & strHex
            intWholeStart = CShort("&H" & Hex(bytInput(80)) & strHex)
            strHex = Hex(bytInput(85))
            If Len(strHex) <> 2 Then strHex = "0" & strHex
            intWholeLen = CShort("&H" & Hex(bytInput(84)) & strHex)

            If bytA(intGeneLoop) = bytExistingData(12) And bytC(intGeneLoop) = bytExistingData(13) Then
                bytExistingData(612) = CByte("&H" & Hex(bytInput(intWholeStart + intGeneLoop)))
                bytExistingData(613) = 0
            Else
                bytExistingData(612) = 0
                bytExistingData(613) = 0
            End If
        End If

        'Lg2
        '06/Jan/2000
        strHex = Hex(bytInput(57))
        If Len(strHex) <> 2 Then strHex = "0" & strHex
        intTopDaySK = CShort("&H" & Hex(bytInput(56)) & strHex)
        strHex = Hex(bytInput(61))
        If Len(strHex) <> 2 Then strHex = "0" & strHex
        intMinLen = CShort("&H" & Hex(bytInput(60)) & strHex)

        If intMinLen > 60 Then
            MessageBox.Show(My.Resources.ID_ERROR_MSG_DATE & intMinLen, My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return -2
        End If

        For intLoop1 = 0 To intMinLen - 1
            'search for second Lg AngleSection_2 value equivalent to the value stored in the current existing data structure
            If CByte(Hex(bytInput(intTopDaySK + (intLoop1 * 2)))) + 5 = bytA(0) And CByte(Hex(bytInput(intTopDaySK + (intLoop1 * 2) + 1))) = bytC(0) Then
                bytAnalysisCount = intLoop1
                Exit For
            End If
        Next intLoop1

        'Retrieving the intPreAngle
        intGeneData = 0
        intCell = 0

        '06/Jan/2000
        intNoOfData = 30447 + intMinLen * 28 'length of old style data
        For intGeneLoop = 0 To intMinLen - 1
            If CByte(Hex(bytInput(intTopDaySK + (intGeneLoop * 2)))) >= 0 Then 'not Milk data
                strA = ConvBinary(CByte(Hex(bytInput(intTopDaySK + (intGeneLoop * 2)))) + 5)
                strC = ConvBinary(CByte(Hex(bytInput(intTopDaySK + (intGeneLoop * 2) + 1))))
                strB = "00000"

                If Len(strA) <> 7 Then
                    For intCell = 0 To 6 - Len(strA)
                        strA = "0" & strA
                    Next intCell
                End If
                If Len(strC) <> 4 Then
                    For intCell = 0 To 3 - Len(strC)
                        strC = "0" & strC
                    Next intCell
                End If

                strData = strA & strC & strB
                strE = Hex(ConvDemicalInt(strData))

                If Len(strE) <> 4 Then
                    For intCell = 0 To 3 - Len(strE)
                        strE = "0" & strE
                    Next intCell
                End If

                If bytExistingData(12) <> CByte(Hex(bytInput(intTopDaySK + (intGeneLoop * 2)))) + 5 Or _
                   bytExistingData(13) <> CByte(Hex(bytInput(intTopDaySK + (intGeneLoop * 2) + 1))) Then
                    bytExistingData(intNoOfData - 28 * intGeneLoop - 27) = CByte("&H" & Left(strE, 2))
                    bytExistingData(intNoOfData - 28 * intGeneLoop - 26) = CByte("&H" & Right(strE, 2))
                    intGeneData = intGeneData + 1
                End If
            End If
        Next intGeneLoop

        'Find the latest date value: the current month, whose value goes to the month difference
        bytB = 0
        bytTemp2 = 0
        For intLoop1 = 0 To intMinLen - 1
            If (CByte(Hex(bytInput(intTopDaySK + (bytB * 2)))) < CByte(Hex(bytInput(intTopDaySK + (intLoop1 * 2))))) Or _
                (CByte(Hex(bytInput(intTopDaySK + (bytB * 2)))) = CByte(Hex(bytInput(intTopDaySK + (intLoop1 * 2)))) And _
                CByte(Hex(bytInput(intTopDaySK + (bytB * 2) + 1))) < CByte(Hex(bytInput(intTopDaySK + (intLoop1 * 2) + 1)))) Then
                bytB = intLoop1
            End If
        Next intLoop1


        '06/Jan/2000 removed of +5 and repeat of check of number of lg angle data
        strHex = Hex(bytInput(63))
        If Len(strHex) <> 2 Then strHex = "0" & strHex
        intTopDaySK = CShort("&H" & Hex(bytInput(62)) & strHex)
        strHex = Hex(bytInput(67))
        If Len(strHex) <> 2 Then strHex = "0" & strHex
        intMinLen = CShort("&H" & Hex(bytInput(66)) & strHex)

        If intMinLen > 60 Then
            MessageBox.Show(My.Resources.ID_ERROR_MSG_ADDGENE & intMinLen, My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Return -2
        End If

        'Storing the new Analysisco
        '06/Jan/2000
        If intGeneData <> 0 Then
            For intLoop1 = 0 To intMinLen - 1
                bytExistingData(intNoOfData - 28 * intLoop1 - 25) = CByte("&H" & Hex(bytInput(intTopDaySK + (intLoop1 * 2) + 1)))
                bytExistingData(intNoOfData - 28 * intLoop1 - 24) = CByte("&H" & Hex(bytInput(intTopDaySK + (intLoop1 * 2))))

                '20/06/2000 changed
                bytExistingData(intNoOfData - 28 * intLoop1 - 23) = 0  'Bin2 Lower
                bytExistingData(intNoOfData - 28 * intLoop1 - 22) = 0
                bytExistingData(intNoOfData - 28 * intLoop1 - 21) = 0
                bytExistingData(intNoOfData - 28 * intLoop1 - 20) = 0
                bytExistingData(intNoOfData - 28 * intLoop1 - 19) = 0
                bytExistingData(intNoOfData - 28 * intLoop1 - 18) = 0
                bytExistingData(intNoOfData - 28 * intLoop1 - 17) = 0 'Bin2 Higher
                bytExistingData(intNoOfData - 28 * intLoop1 - 16) = 0
                bytExistingData(intNoOfData - 28 * intLoop1 - 15) = 0 'Bin3 Lower
                bytExistingData(intNoOfData - 28 * intLoop1 - 14) = 0
                bytExistingData(intNoOfData - 28 * intLoop1 - 13) = 255 'Bin3 Higher
                bytExistingData(intNoOfData - 28 * intLoop1 - 12) = &HFF 'Range checked at 255
                bytExistingData(intNoOfData - 28 * intLoop1 - 11) = &HFF 'Range checked at 255
                bytExistingData(intNoOfData - 28 * intLoop1 - 10) = 0 'Range checked at low pulse
                bytExistingData(intNoOfData - 28 * intLoop1 - 9) = 0 'Bin4 Lower
                bytExistingData(intNoOfData - 28 * intLoop1 - 8) = 0 'Bin4 Higher
                bytExistingData(intNoOfData - 28 * intLoop1 - 7) = 0 'Bin5 Lower
                bytExistingData(intNoOfData - 28 * intLoop1 - 6) = 0 'Bin5 Higher
                bytExistingData(intNoOfData - 28 * intLoop1 - 5) = 0 'Bin1 Lower
                bytExistingData(intNoOfData - 28 * intLoop1 - 4) = 0 'Bin1 Higher
                bytExistingData(intNoOfData - 28 * intLoop1 - 3) = 0 'Bin6 Lower
                bytExistingData(intNoOfData - 28 * intLoop1 - 2) = 0 'Bin6 Higher
                bytExistingData(intNoOfData - 28 * intLoop1 - 1) = 0 'Bin7 Lower
                bytExistingData(intNoOfData - 28 * intLoop1 - 0) = 0 'Bin7 Higher

            Next intLoop1
        End If

        bytExistingData(intNoOfData - 28 * bytB - 25) = 0
        bytExistingData(intNoOfData - 28 * bytB - 24) = 0

        bytExistingData(32168) = CByte("&H" & Hex(bytInput(intTopDaySK + (bytB * 2) + 1))) 'Big/Little Higher	04/Mar/2000
        bytExistingData(32169) = CByte("&H" & Hex(bytInput(intTopDaySK + (bytB * 2)))) 'Big/Little Lower
        bytExistingData(32170) = 0 'Big/Little Reserve
        bytExistingData(32171) = 0 'Big/Little Reserve

        strHex = Hex(bytInput(81))
        If Len(strHex) <> 2 Then strHex = "0" & strHex
        intTopDaySK = CShort("&H" & Hex(bytInput(80)) & strHex)
        strHex = Hex(bytInput(85))
        If Len(strHex) <> 2 Then strHex = "0" & strHex
        intWholeLen = CShort("&H" & Hex(bytInput(84)) & strHex)

        If intCount <> 0 Then
            If bytAnalysisCount <> 0 Then
                For intLoop1 = 0 To intWholeLen - 1
                    bytExistingData(intNoOfData - 28 * (intLoop1 + bytAnalysisCount) - 17) = CByte("&H" & Hex(bytInput(intTopDaySK + intLoop1))) 'AngleSection2
                    bytExistingData(intNoOfData - 28 * (intLoop1 + bytAnalysisCount) - 16) = 0
                Next intLoop1
            Else
                For intLoop1 = 0 To intWholeLen - 1
                    bytExistingData(intNoOfData - 28 * intLoop1 - 17) = CByte("&H" & Hex(bytInput(intTopDaySK + intLoop1)))
                    bytExistingData(intNoOfData - 28 * intLoop1 - 16) = 0
                Next intLoop1
            End If
        Else
            bytExistingData(30458 + 28 * intLoop1) = 0
            bytExistingData(30459 + 28 * intLoop1) = 0
        End If

        intCount = 0

        'Dayline
        '06/Jan/2000
        strHex = Hex(bytInput(69))
        If Len(strHex) <> 2 Then strHex = "0" & strHex
        intTopDaySK = CShort("&H" & Hex(bytInput(68)) & strHex)
        strHex = Hex(bytInput(73))
        If Len(strHex) <> 2 Then strHex = "0" & strHex
        intMinLen = CShort("&H" & Hex(bytInput(72)) & strHex)

        If intMinLen > 60 Then
            MessageBox.Show(My.Resources.ID_ERROR_MSG_DATE & intMinLen, My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Return -2
        End If

        bytDayControlLow = 0 'zero Lg2 data codes counter

        '06/Jan/2000
        '28/08/2000
        For intLoop1 = 0 To intMinLen - 1
            If intGeneData <> 0 Then

                If (Not CByte("&H" & Hex(bytInput(intTopDaySK + 1 + intLoop1 * 2))) = &H30) And _
                (Not CByte("&H" & Hex(bytInput(intTopDaySK + (intLoop1 * 2)))) = &H75) Then '28/08/2000

                    If (bytInput(intTopDaySK + (intLoop1 * 2)) And &H80) <> &H80 Then 'Not negative number then
                        'removed Milk value duplication at 0.27 version, 30/Aug.2000

                        'Blue Code
                        bytExistingData(intNoOfData - 28 * intLoop1 - 21) = CByte("&H" & Hex(bytInput(intTopDaySK + (intLoop1 * 2) + 1))) 'Lower
                        bytExistingData(intNoOfData - 28 * intLoop1 - 20) = CByte("&H" & Hex(bytInput(intTopDaySK + (intLoop1 * 2)))) 'Higher

                        'Not used
                        bytExistingData(intNoOfData - 28 * intLoop1 - 23) = 0
                        bytExistingData(intNoOfData - 28 * intLoop1 - 22) = 0

                    Else 'find the value as signed binary
                        'Blue Code
                        bytExistingData(intNoOfData - 28 * intLoop1 - 21) = 0 '           Bin2 - Bin3
                        bytExistingData(intNoOfData - 28 * intLoop1 - 20) = 0 '
                        strHex = Hex(bytInput(intTopDaySK + (intLoop1 * 2) + 1)) 'put LSB first
                        If Len(strHex) <> 2 Then strHex = "0" & strHex 'two bytes
                        intBcuBuff1 = CInt("&H" & Hex(bytInput(intTopDaySK + (intLoop1 * 2))) & strHex) 'get the milk amount as signed Int
                        intBcuBuff3 = &HFFFF
                        strHex = Hex(CShort(intBcuBuff1 Xor intBcuBuff3) + 1)
                        If Len(strHex) <> 4 Then
                            For intLoop3 = 0 To 3 - Len(Hex(CShort(intBcuBuff1 Xor intBcuBuff3) + 1))
                                strHex = "0" & strHex
                            Next intLoop3
                        End If
                        bytExistingData(intNoOfData - 28 * intLoop1 - 23) = CByte("&H" & Right(strHex, 2))
                        bytExistingData(intNoOfData - 28 * intLoop1 - 22) = CByte("&H" & Left(strHex, 2))

                        If intLoop1 = bytB Then
                            bytExistingData(32172) = CByte("&H" & Right(strHex, 2)) 'Big/Little Lower
                            bytExistingData(32173) = CByte("&H" & Left(strHex, 2)) 'Big/Little Higher
                            bytExistingData(32174) = 0 'Big/Little Reserve
                            bytExistingData(32175) = 0 'Big/Little Reserve

                            bytExistingData(intNoOfData - 28 * intLoop1 - 23) = 0
                            bytExistingData(intNoOfData - 28 * intLoop1 - 22) = 0
                        End If

                    End If

                Else
                    bytExistingData(intNoOfData - 28 * intLoop1 - 21) = 0 '           Bin2 - Bin3
                    bytExistingData(intNoOfData - 28 * intLoop1 - 20) = 0 '           Bin2 - Bin3

                    bytExistingData(intNoOfData - 28 * intLoop1 - 23) = 0 '           Bin2 - Bin3
                    bytExistingData(intNoOfData - 28 * intLoop1 - 22) = 0 '
                End If

                intCount = intCount + 1
                bytDayControlLow = bytDayControlLow + 1
            End If
        Next intLoop1

        bytExistingData(32176) = bytExistingData(intNoOfData - 28 * bytB - 21) 'Bin2 Lower 06/Sep/2004
        bytExistingData(32177) = bytExistingData(intNoOfData - 28 * bytB - 20) 'Bin2 Higher
        bytExistingData(32178) = 0
        bytExistingData(32179) = 0
        'This is from the old data not useful for the new data format.
        bytExistingData(intNoOfData - 28 * bytB - 21) = 0 'Bin2 Lower 06/Sep/2004
        bytExistingData(intNoOfData - 28 * bytB - 20) = 0 'Bin2 Higher
        bytExistingData(intNoOfData - 28 * bytB - 17) = 0 'Kikaku - Lower
        bytExistingData(intNoOfData - 28 * bytB - 16) = 0 'Kikaku - Higher

        'BcuLG
        '06/Jan/2000
        strHex = Hex(bytInput(87))
        If Len(strHex) <> 2 Then strHex = "0" & strHex
        intTopDaySK = CShort("&H" & Hex(bytInput(86)) & strHex)
        strHex = Hex(bytInput(91))
        If Len(strHex) <> 2 Then strHex = "0" & strHex
        intMinLen = CShort("&H" & Hex(bytInput(90)) & strHex)

        intGeneData = 0
        For intLoop1 = 0 To intMinLen - 1 'get the mid-gut dripper cleaning time data
            bytF(intLoop1) = CByte(Hex(bytInput(intTopDaySK + intLoop1)))
        Next intLoop1

        For intLoop1 = 0 To intMinLen - 1 'find the last date mid-gut dripper cleaning 
            If bytF(intGeneData) < bytF(intLoop1) Then
                intGeneData = intLoop1
            End If
        Next intLoop1

        '06/Jan/2000
        strHex = Hex(bytInput(93))
        If Len(strHex) <> 2 Then strHex = "0" & strHex
        intTopDaySK = CShort("&H" & Hex(bytInput(92)) & strHex)

        If (bytF(intGeneData) + 5 = bytExistingData(12)) Then 'is the day the same key as the pointer day?
            bytExistingData(620) = CByte("&H" & Hex(bytInput(intTopDaySK + intGeneData)))
            bytExistingData(621) = 0
        Else
            bytExistingData(620) = 0
            bytExistingData(621) = 0
        End If

        '18/May/2000
        For intLoop1 = 0 To 7
            'Pregnancy judgment 18/May/2000
            'STIM Result 15Min & 60Min - 32136-32143
            bytExistingData(32136 + intLoop1) = 0
        Next intLoop1

        For intLoop1 = 0 To 11
            'LogIn Serial number Area (Target Point 4015) - 32156-32167
            'Select target field:H - Default:4
            bytExistingData(32156 + intLoop1) = 0
            'LogIn Serial number Area (Target Point 4225) - 32180-32191
            'Select target field:I - Default:5
            bytExistingData(32180 + intLoop1) = 0
        Next intLoop1

        Return 0
Err_EcoConvert1to2:
        Err.Raise(Err.Number, "EcoDataConvert", Err.Description)
        Return -2
    End Function
End Module
