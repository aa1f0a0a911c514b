' Persists program settings in the Windows registry and finds the device's serial port there. The
' port lookup reads the machine-wide SERIALCOMM device map. The last download date and the graph
' settings live under per-user keys, which the setters create and the getters only open. Each
' routine opens its key inside Try and closes it in Finally. Failures return an empty string or
' False rather than throwing, so callers must check the result.
Option Explicit On
Option Strict On

Imports Microsoft.Win32
Imports System.Text.RegularExpressions
Imports System.Globalization

Module basRegistry

    ''' <summary>
    ''' Per-user key holding the last download date; SetLastDownload creates it, while
    ''' GetLastDownload only opens it and never creates it.
    ''' </summary>
    Private Const SUBKEY_LAST_DOWNLOAD As String _
      = "Software\VB and VBA Program Settings\BRIVETO\LASTDOWNLOAD"
    Private Const VALUE_NAME_LAST_DOWNLOAD As String _
      = "EEPROMLastDownload"
    ''' <summary>
    ''' Standard short-date pattern of the current culture, so the stored text depends on regional
    ''' settings and is read back by DateTime.Parse under that same culture.
    ''' </summary>
    Private Const TIME_FORMAT_LAST_DOWNLOAD As String = "d"


    Private Const SUBKEY_GRAPH As String _
      = "Software\VB and VBA Program Settings\BRIVETO\GRAPH"


    Private Const SUBKEY_SERIALCOMM As String = "HARDWARE\DEVICEMAP\SERIALCOMM"

    ''' <summary>
    ''' Compared against upper-cased value names under SERIALCOMM, so the match ignores case; the
    ''' first value name that contains either constant wins.
    ''' </summary>
    Private Const BRIVETO_UNIQUE_ID As String = "PMD47CVRCOM"
    Private Const BRIVETO_UNIQUE_ID2 As String = "VID_0482&PID_05"

    '// Returns Briveto's COM Port Name
    Friend Function GetCOMPortName() As String
        Dim ret As String

        '// 1.Check if Briveto exists in your registry
        '// 2.Return the value if any

        Dim regKeySERIALCOMM As RegistryKey = Nothing
        Dim keyNameEconona3 As String = Nothing
        Dim keyNames As String() = Nothing


        Try
            ' Values under this key map device names to port names; value names are searched and
            ' the data of the match is returned. If the key is missing, the call on Nothing throws
            ' and the Catch turns that into an empty result.
            regKeySERIALCOMM = Registry.LocalMachine.OpenSubKey(SUBKEY_SERIALCOMM)
            keyNames = regKeySERIALCOMM.GetValueNames()

            If Not ((keyNames Is Nothing) OrElse (keyNames.Length <= 0)) Then
                Dim keyName As String

                ' For each name the first constant is tested before the second, but the loop stops
                ' at the first name matching either, so value order decides between two devices.
                For Each keyName In keyNames
                    If keyName.ToUpper().Contains(BRIVETO_UNIQUE_ID) = True Then
                        '// The one for Briveto has been found
                        keyNameEconona3 = keyName

                        '// terminate here
                        Exit For
                    End If

                    If keyName.ToUpper().Contains(BRIVETO_UNIQUE_ID2) = True Then
                        '// The one for Briveto has been found
                        keyNameEconona3 = keyName

                        '// terminate here
                        Exit For
                    End If
                Next
            End If

            If String.IsNullOrEmpty(keyNameEconona3) = False Then
                ' GetValue defaults to an empty string, so a value removed between the scan and
                ' this read still yields an empty string.
                ret = regKeySERIALCOMM.GetValue(keyNameEconona3, "").ToString()
            Else
                ret = ""
            End If
        Catch ex As Exception
            ret = ""
        Finally
            ' Runs after the Try and after the Catch alike, so the key handle is released on
            ' success and on failure.
            If (regKeySERIALCOMM Is Nothing) = False Then
                regKeySERIALCOMM.Close()
                regKeySERIALCOMM = Nothing
            End If
        End Try

        Return ret
    End Function

    '// Returns if any last download time value existing in your registry is valid
    '// This also stores the last download time value stored in your registry
    Friend Function GetLastDownload(ByRef dt As DateTime) As Boolean
        '// 1.Read the value stored in your registry
        '//   and convert it into DateTime
        '// 2.Return the DateTime value

        Dim regKey As RegistryKey = Nothing

        Dim cultInfo As New CultureInfo("ja-JP")
        Dim str As String

        Try
            regKey = Registry.CurrentUser.OpenSubKey(SUBKEY_LAST_DOWNLOAD, True)

            ' A missing key means no download has been recorded yet; returning False leaves dt as
            ' the caller passed it.
            If (regKey Is Nothing) Then
                Return False
            End If

            str = regKey.GetValue(VALUE_NAME_LAST_DOWNLOAD, "").ToString()
            If (String.IsNullOrEmpty(str) = True) Then
                Return False
            End If

            ' A trailing "Z", "GMT", or "+9" or "-05:30" after a time is removed so Parse reads
            ' the text as a plain local date; the "-15" ending a date such as 2024-10-15 stays.
            str = Regex.Replace(str, "(Z|GMT|(?<=:\d\d)[+-]\d{1,2}(:\d\d)?)$", "")

            ' Parse uses the current culture, matching the "d" format that SetLastDownload wrote,
            ' and .Date drops any time part, leaving midnight of the stored day. Text that does
            ' not parse throws, and the method then returns False with dt unchanged.
            dt = DateTime.Parse(str).Date

            ' Returning from inside Try still runs Finally, so the key is closed first.
            Return True
        Catch ex As Exception
        Finally
            If (regKey Is Nothing) = False Then
                regKey.Close()
                regKey = Nothing
            End If
        End Try

        ' Only reached after an exception.
        Return False
    End Function

    '// This stores a specified last download time value to your registry
    '// and returns if or not it succeeded
    Friend Function SetLastDownload(ByRef dt As DateTime) As Boolean
        Dim regKey As RegistryKey = Nothing

        ' dt is ByRef and is overwritten with today's date whatever the caller passed, so the
        ' caller learns exactly which date was stored.
        dt = DateTime.Today

        Try
            ' CreateSubKey opens the key if it exists or creates the whole path, in both cases
            ' with write access.
            regKey = Registry.CurrentUser.CreateSubKey(SUBKEY_LAST_DOWNLOAD)
            If (regKey Is Nothing) Then
                Return False
            End If
            regKey.SetValue(VALUE_NAME_LAST_DOWNLOAD, dt.ToString(TIME_FORMAT_LAST_DOWNLOAD), RegistryValueKind.String)
            Return True
        Catch ex As Exception
        Finally
            If (regKey Is Nothing) = False Then
                regKey.Close()
                regKey = Nothing
            End If
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Writes every setting as a string through ToString so that GetGraphCondition can parse it
    ''' back; an exception partway returns False and leaves the values already written in place.
    ''' </summary>
    Friend Function SetGraphCondition(condObj As GraphCondition) As Boolean
        Dim regKey As RegistryKey = Nothing
        Dim idx As Integer

        Try

            regKey = Registry.CurrentUser.CreateSubKey(SUBKEY_GRAPH)
            If (regKey Is Nothing) Then
                Return False
            End If

            regKey.SetValue("KIND", condObj.Kind.ToString(), RegistryValueKind.String)
            regKey.SetValue("YEAR", condObj.Year.ToString(), RegistryValueKind.String)
            regKey.SetValue("MONTH", condObj.Month.ToString(), RegistryValueKind.String)
            regKey.SetValue("APPOINT_MONTH", condObj.MonthAppoint.ToString(), RegistryValueKind.String)
            regKey.SetValue("OPT_ELEC_VALUE", condObj.SetElectricTargetValue.ToString(), RegistryValueKind.String)
            regKey.SetValue("LUMP_SET", condObj.LumpSet.ToString(), RegistryValueKind.String)

            ' The default indexed property and TargetCost are read at indexes 1 through 12; {0:00}
            ' pads the index, so idx 3 gives ELEC_VALUE_03 and ELEC_COST_03.
            For idx = 1 To 12
                regKey.SetValue(String.Format("ELEC_VALUE_{0:00}", idx), condObj(idx).ToString(), RegistryValueKind.String)
                regKey.SetValue(String.Format("ELEC_COST_{0:00}", idx), condObj.TargetCost(idx).ToString(), RegistryValueKind.String)
            Next

            regKey.SetValue("GENE_COST", condObj.GenerateCost.ToString(), RegistryValueKind.String)
            regKey.SetValue("USE_COST", condObj.ConsumeCost.ToString(), RegistryValueKind.String)
            regKey.SetValue("SELL_COST", condObj.SellCost.ToString(), RegistryValueKind.String)
            regKey.SetValue("BUY_COST", condObj.BuyCost.ToString(), RegistryValueKind.String)

            Return True
        Catch ex As Exception
        Finally
            If (regKey Is Nothing) = False Then
                regKey.Close()
                regKey = Nothing
            End If
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Reads back what SetGraphCondition wrote. A value that is absent or does not parse keeps the
    ''' value condObj already holds.
    ''' </summary>
    Friend Function GetGraphCondition(condObj As GraphCondition) As Boolean
        Dim regKey As RegistryKey = Nothing
        Dim idx As Integer

        Try
            ' Opened read-only; a missing key returns False before anything in condObj is touched.
            regKey = Registry.CurrentUser.OpenSubKey(SUBKEY_GRAPH)
            If (regKey Is Nothing) Then
                Return False
            End If

            ' Passing a property ByRef makes VB copy it in and assign the result back through its
            ' setter after the call; the overload is chosen by the property's type, Integer or
            ' Boolean.
            ReadGraphValue(regKey, "KIND", condObj.Kind)
            ReadGraphValue(regKey, "YEAR", condObj.Year)
            ReadGraphValue(regKey, "MONTH", condObj.Month)
            ReadGraphValue(regKey, "APPOINT_MONTH", condObj.MonthAppoint)
            ReadGraphValue(regKey, "OPT_ELEC_VALUE", condObj.SetElectricTargetValue)
            ReadGraphValue(regKey, "LUMP_SET", condObj.LumpSet)

            For idx = 1 To 12
                ReadGraphValue(regKey, String.Format("ELEC_VALUE_{0:00}", idx), condObj(idx))
                ReadGraphValue(regKey, String.Format("ELEC_COST_{0:00}", idx), condObj.TargetCost(idx))
            Next

            ReadGraphValue(regKey, "GENE_COST", condObj.GenerateCost)
            ReadGraphValue(regKey, "USE_COST", condObj.ConsumeCost)
            ReadGraphValue(regKey, "SELL_COST", condObj.SellCost)
            ReadGraphValue(regKey, "BUY_COST", condObj.BuyCost)

            Return True
        Catch ex As Exception
        Finally
            If (regKey Is Nothing) = False Then
                regKey.Close()
                regKey = Nothing
            End If
        End Try

        Return False
    End Function

    ''' <summary>
    ''' A missing value reads as an empty string, which TryParse rejects, so value keeps its
    ''' incoming number.
    ''' </summary>
    Private Sub ReadGraphValue(regKey As RegistryKey, name As String, ByRef value As Integer)
        Dim num As Integer
        If Integer.TryParse(CStr(regKey.GetValue(name, "")), num) Then value = num
    End Sub

    ''' <summary>
    ''' Accepts the True or False text written by Boolean.ToString, ignoring case and surrounding
    ''' spaces; anything else leaves value unchanged.
    ''' </summary>
    Private Sub ReadGraphValue(regKey As RegistryKey, name As String, ByRef value As Boolean)
        Dim flag As Boolean
        If Boolean.TryParse(CStr(regKey.GetValue(name, "")), flag) Then value = flag
    End Sub

End Module
