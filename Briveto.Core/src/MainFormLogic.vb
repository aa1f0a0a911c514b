''' <summary>
''' Runs the main window's behaviour behind an IVeltalorMainForm: start-up checks, switching between
''' the overview, power management, picture change and maintenance panels, managing the serial port,
''' and downloading readings from the display unit. Every handler works only through mForm, so the
''' form stays a passive view. The connection state lives in mPortFound, mUsbConnected and PortName,
''' which CheckCOMPort and SetPortMonitor refresh. Most device actions first call PortChenge, then
''' CheckEcononaviVersion, before any SerialCommLogic call. A download runs in a fixed order: read
''' EEPROM into mEEPROMData, convert into MF1, merge into MF2, back up the files, write the CSV,
''' then record the download date.
''' </summary>
Public Class MainFormLogic
    ''' <summary>
    ''' The form abstraction every method reads and writes; panels such as MainPanel or
    ''' MaintenacePanel may be Nothing, and handlers check for that.
    ''' </summary>
    Private mForm As IVeltalorMainForm
    Private mPortName As String
    ''' <summary>
    ''' The last port name seen by the COM combo box handler, so that reselecting the same port does
    ''' not reconnect.
    ''' </summary>
    Private mOldPortName As String
    ''' <summary>
    ''' True when CheckCOMPort found a device port; PortConnect opens the port only when this is
    ''' set.
    ''' </summary>
    Private mPortFound As Boolean
    ''' <summary>
    ''' Connection flag that PortConnect sets after a successful Open; SetPortMonitor and
    ''' CheckEcononaviVersion can only clear it.
    ''' </summary>
    Private mUsbConnected As Boolean
    ''' <summary>
    ''' Date.MinValue stands for "no download recorded" and hides the last-download label.
    ''' </summary>
    Private mLastDownloadDate As Date
    Private mGraphCondition As GraphCondition
    Private mNeedInitialCostWarning As Boolean
    Private mElectricDataPath As String
    ''' <summary>
    ''' Raw bytes from the last EEPROM read; ConvertEcoData consumes them.
    ''' </summary>
    Private mEEPROMData As Byte()
    ''' <summary>
    ''' Holds the converted readings from the current download; MergeEcoData merges them into MF2.
    ''' </summary>
    Friend MF1 As basMainTable.NewMiddleFile1_tbl
    ''' <summary>
    ''' Holds the data loaded from the middle files, which the power management graph draws from.
    ''' </summary>
    Friend MF2 As basMainTable.NewMiddleFile2_tbl

    ''' <summary>
    ''' Both tables are initialized here, before CtlElectrticInit loads into MF2 or a download
    ''' converts into MF1.
    ''' </summary>
    Public Sub New(mainForm As IVeltalorMainForm)
        mForm = mainForm
        mPortName = ""
        mUsbConnected = False
        mLastDownloadDate = Date.MinValue
        mGraphCondition = New GraphCondition()
        mElectricDataPath = ""
        mEEPROMData = Nothing
        MF1 = New basMainTable.NewMiddleFile1_tbl()
        MF1.Initialize()
        MF2 = New basMainTable.NewMiddleFile2_tbl()
        MF2.Initialize()
    End Sub

    ' ********************************************************************************
    '  form event handler
    ' ********************************************************************************

    ''' <summary>
    ''' フォームをロードします。
    ''' </summary>
    Public Sub HandleFormLoadEvent()
        ' version check
        If GetWindowsVersion() < 500 Then
            ' Exits when the reported Windows version is below 500, before any panel or port is
            ' touched.
            MessageBox.Show(My.Resources.ID_ERROR_MSG_OS_NOT_SUPPORTED & vbCrLf & My.Resources.ID_ERROR_MSG_EXIT, My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Application.Exit()
            Return
        End If
        ' read Registry Data
        GetGraphCondition(mGraphCondition)
        ' set initialize
        If mForm.MainPanel IsNot Nothing Then MainInit()
        ' The main and maintenance panels are optional, so each one is initialized only if the
        ' form provides it.
        If mForm.MaintenacePanel IsNot Nothing Then MaintenanceInit()
        ' The picture and power panels are always initialized. CtlElectrticInit needs
        ' mGraphCondition, which is filled from the registry just above.
        ChangePictureInit()
        CtlElectrticInit()
        ' lead download
        GetLastDownload()
        ' Requests the initial cost warning once per run; callers read and reset it through
        ' NeedInitialCostWarning.
        mNeedInitialCostWarning = True
        ' change button color
        If mForm.MainPanel IsNot Nothing Then HandleButtonMainClickEvent()
        If mForm.MaintenacePanel IsNot Nothing Then HandleButtonMaintenanceClickEvent()
        ' comm
        GetComPort()
        ' PortChenge returns the existing connection flag, so the version check below runs only if
        ' a connection already exists at this point. When the check fails on the main panel, the
        ' application exits.
        If mPortFound AndAlso PortChenge() Then
            If mForm.MainPanel IsNot Nothing Then
                If Not CheckEcononaviVersion() Then
                    MessageBox.Show(My.Resources.ID_WARNING_MSG_HARDWARE_NOT_SUPPORTED & vbCrLf & My.Resources.ID_ERROR_MSG_EXIT, mForm.FormTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Application.Exit()
                    Return
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' 概要タブを初期化します。
    ''' </summary>
    Public Sub MainInit()
        ' USB connect monitor off
        mForm.ComState.Connected = False
        ' data download button disabled
        With mForm.DataDownloadButton
            ' Downloads are allowed only from the power management tab, so the button starts
            ' disabled.
            .Enabled = False
        End With
        ' lead download
        GetLastDownload()
    End Sub

    ''' <summary>
    ''' 画像操作タブを初期化します。
    ''' </summary>
    Public Sub ChangePictureInit()
        ' clear text box
        With mForm.PictureChangePanel
            .txtReferenceWPaper.Text = ""   'win paper no
            .lblUnSelectMessage.Visible = True ' win non select
            ' Index 0 is set on every init, so any earlier selection is discarded.
            .cmbWPaperNo.SelectedIndex = 0  ' win paper No combo box
            .btnStartChgPicture.Enabled = False ' change picture button
        End With
    End Sub

    ''' <summary>
    ''' 電力管理タブを初期化します。
    ''' </summary>
    Public Sub CtlElectrticInit()
        ' Each combo box gets the stored graph setting when it is in range, otherwise index 0.
        With mForm.PowerManagementPanel
            '===== selection year =====
            If 2005 <= mGraphCondition.Year AndAlso mGraphCondition.Year <= 2050 Then
                ' Year maps to index year minus 2004, so 2005 selects index 1 and 2050 selects
                ' index 46.
                .cmbGraphYear.SelectedIndex = mGraphCondition.Year - 2004
            Else
                .cmbGraphYear.SelectedIndex = 0
            End If

            '===== selection month =====
            If 1 <= mGraphCondition.Month AndAlso mGraphCondition.Month <= 12 Then
                ' Month maps directly to its index, so January is index 1; an out-of-range month
                ' falls back to 0.
                .cmbGraphMonth.SelectedIndex = mGraphCondition.Month
            Else
                .cmbGraphMonth.SelectedIndex = 0
            End If

            '===== chose kind of graph =====
            If 0 <= mGraphCondition.Kind AndAlso mGraphCondition.Kind <= 3 Then
                ' Kind values 0 through 3 map one-to-one onto the combo indexes.
                .cmbGraphKind.SelectedIndex = mGraphCondition.Kind
            Else
                .cmbGraphKind.SelectedIndex = 0
            End If

            '===== appoint month =====
            .chkMonthAppoint.Checked = mGraphCondition.MonthAppoint

            'load data file
            basConvert3.LoadMiddleFiles(MF2)

            ' graph draw
            .DrawGraph(GraphDrawTarget.Screen)
            ' The graph is drawn only after LoadMiddleFiles has filled MF2.
            .SetScrollBarVisibility()
            ' lead data save location
            mElectricDataPath = Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments)
        End With
    End Sub

    ''' <summary>
    ''' 保守タブを初期化します。
    ''' </summary>
    Public Sub MaintenanceInit()
        ' USB connect monitor off
        mForm.ComState.Connected = False
        ' data download button disabled
        With mForm.DataDownloadButton
            .Enabled = False
        End With
        ' lead download
        GetLastDownload()
        ' connect point
        With mForm.MaintenacePanel.cboConnectPoint
            ' Rebuilds the connection point list on every init; the prompt entry sits at index 0
            ' and is selected.
            .Items.Clear()
            .Items.Add(My.Resources.ID_COMBO_CP_PROMPT)
            .Items.Add(My.Resources.ID_COMBO_CP_PMD47C)
            .Items.Add(My.Resources.ID_COMBO_CP_PMD47B)
            .Items.Add(My.Resources.ID_COMBO_CP_PMD47A)
            .SelectedIndex = 0
        End With
        ' clear Reference work
        With mForm.MaintenacePanel.txtReferenceWork
            .Text = ""
        End With
    End Sub

    ''' <summary>
    ''' Fills the COM combo box from the detected port, falling back to COM1 when none is found.
    ''' </summary>
    Private Sub GetComPort()
        Dim comSelectedIndex As Integer = 0

        ' get Briveto Control Signal
        mPortFound = CheckCOMPort()
        ' set default port name if port not found
        If Not mPortFound Then
            ' With no device, PortNumber returns 1 here, so the combo selects COM1.
            PortName = "COM1" ' default port name
        End If

        comSelectedIndex = PortNumber

        ' clear ComboBox
        With mForm.ComComboBox
            .Items.Clear()
            ' set listitem
            For i As Integer = 1 To Math.Max(comSelectedIndex, 19)
                .Items.Add("COM" + i.ToString())
            Next
            ' set selected item
            .SelectedIndex = comSelectedIndex - 1
        End With
    End Sub


    ' ********************************************************************************
    '  USB connection
    ' ********************************************************************************
    ''' <summary>
    ''' CheckCOMPort (comm -> commlogic)
    ''' </summary>
    Private Function CheckCOMPort() As Boolean
        ' Overwrites PortName as a side effect: with the detected name, or with an empty string
        ' when nothing is found.
        CheckCOMPort = False
        Dim comPortName As String = GetCOMPortName()
        PortName = comPortName
        CheckCOMPort = Not String.IsNullOrEmpty(comPortName)
    End Function

    ''' <summary>
    ''' PortConnect (Commlogic -> Common -> mainformlogic)
    ''' </summary>
    Public Function PortConnect() As Boolean
        ' An already open port is closed quietly, then reconfigured from the combo selection and
        ' reopened. Any Open failure leaves the flag False.
        If mPortFound Then
            Try
                If mForm.ComPort.IsOpen Then
                    mForm.ComPort.Close()
                End If
            Catch ex As Exception
            End Try
            CommInit()
            Try
                mForm.ComPort.Open()
                mUsbConnected = True
            Catch ex As Exception
                mUsbConnected = False
            End Try
        Else
            mUsbConnected = False
        End If

        ' May clear mUsbConnected again if the device is no longer detected, even after a
        ' successful Open.
        SetPortMonitor()

        ' send thumbnail start if change picture tab is shown
        If mForm.PictureChangePanel.Visible Then
            ' Restarts the thumbnail stream because reopening the port happens while the picture
            ' tab may be showing.
            Dim com As New SerialCommLogic(mForm.ComPort)
            com.BrivetoControlThumbnail(True)
        End If
        Return mUsbConnected
    End Function
    ''' <summary>
    ''' PortChenge (Maintenace / CtlElectrtic -> )
    ''' </summary>
    Public Function PortChenge() As Boolean
        ' Does not open the port; it only rechecks device presence and returns the current flag,
        ' which can drop but never rise here.
        SetPortMonitor()
        Return mUsbConnected
    End Function
    ''' <summary>
    ''' PortPicture
    ''' </summary>
    Public Function PortPicture() As Boolean
        ' Reuses an open port and only opens one when needed.
        If mForm.ComPort.IsOpen Then
            Return PortChenge()
        Else
            Return PortConnect()
        End If
    End Function

    ''' <summary>
    ''' CheckEcononaviVersion (main -> mainformlogic)
    ''' </summary>
    Public Function CheckEcononaviVersion() As Boolean
        ' Supported only when the text after the first comma is exactly four characters and parses
        ' to 270 or more. For "x,0270" that gives 270, so it passes; "x,270" is rejected because
        ' it has three characters, and "x,0269" is rejected because 269 is below 270.
        CheckEcononaviVersion = False
        If mUsbConnected = False Then
            Return False
        End If

        Dim com As New SerialCommLogic(mForm.ComPort)

        ' get Briveto Control Signal
        Dim version As String = com.BrivetoGetSoftwareVersion()
        Dim supported As Boolean = False

        If String.IsNullOrEmpty(version) Then
            ' -- NOP --
        Else
            Dim i As Integer = version.IndexOf(","c)
            If i <> -1 Then
                If version.Length - i - 1 <> 4 Then
                    ' -- NOP --
                Else
                    Dim intVersion As Integer
                    If Integer.TryParse(version.Substring(i + 1), intVersion) = False Then
                    Else
                        If intVersion >= 270 Then
                            supported = True
                        End If
                    End If
                End If
            Else
                '-- NOP --
            End If

        End If

        ' With the main panel present, an unsupported unit is treated as disconnected and the
        ' status indicator is updated to match.
        If supported = False AndAlso mForm.MainPanel IsNot Nothing Then
            mUsbConnected = False
            SetPortMonitor()
        End If

        Return supported
    End Function


    ''' <summary>
    ''' Reruns port detection, which also rewrites PortName, and pushes the resulting flag to the
    ''' status indicator.
    ''' </summary>
    Private Sub SetPortMonitor()
        If Not CheckCOMPort() Then
            mUsbConnected = False
        End If
        mForm.ComState.Connected = mUsbConnected
    End Sub

    Private Sub CommInit()

        With mForm.ComPort
            ' The port name comes from the combo box text, not from PortName.
            .PortName = GetSelectedText(mForm.ComComboBox)
            ' Fixed link settings: 38400 baud, 8 data bits, no parity, one stop bit, and 10-second
            ' read and write timeouts.
            .BaudRate = 38400
            .DataBits = 8
            .StopBits = System.IO.Ports.StopBits.One
            .Parity = System.IO.Ports.Parity.None
            .ReadTimeout = 10000
            .WriteTimeout = 10000
        End With
    End Sub

    Private Sub GetLastDownload()
        ' A failed registry read is recorded as Date.MinValue, which ShowLastDownloadDate treats
        ' as "never downloaded".
        If Not basRegistry.GetLastDownload(mLastDownloadDate) Then
            mLastDownloadDate = Date.MinValue
        End If
        ShowLastDownloadDate()
    End Sub

    Private Sub ShowLastDownloadDate()
        If mLastDownloadDate = Date.MinValue Then
            mForm.LastDownloadLabel.HasValue = False
        Else
            With mForm.LastDownloadLabel
                ' Layout is suspended so that setting HasValue and LastDownload repaints once.
                .SuspendLayout()
                .HasValue = True
                .LastDownload = mLastDownloadDate
                .ResumeLayout()
            End With
        End If
    End Sub

    ''' <summary>
    ''' current value save
    ''' </summary>
    ''' <remarks>
    ''' PushButtonMain
    ''' </remarks>
    Public Sub HandleButtonMainClickEvent()
        If mForm.MainPanel Is Nothing Then Return
        ' Returns early so that repeated clicks do not resend commands or redo the layout.
        If mForm.MainPanel.Visible Then Return

        If mForm.PictureChangePanel.Visible Then
            ' Stops the thumbnail stream before leaving the picture tab; every tab switch away
            ' from it does the same.
            Dim com As New SerialCommLogic(mForm.ComPort)
            com.BrivetoControlThumbnail(False)
        End If

        With mForm
            ' change visible
            .MainPanel.Visible = True
            .MainPanel.BringToFront()
            .PowerManagementPanel.Visible = False
            .PictureChangePanel.Visible = False
            ' change button color
            SelectButton(.MainButton)
            ' data download button disabled
            .DataDownloadButton.Enabled = False
            ' maintenance switch visible
            .Form.SuspendLayout()
            ' Non-maintenance tabs use the normal color scheme, and only the maintenance handler
            ' applies the other one.
            ChangeColorForNonMaintenance(.Form)
            .Form.ResumeLayout()
        End With
    End Sub

    Public Sub HandleButtonCtrElectricClickEvent()
        If mForm.PowerManagementPanel.Visible Then Return

        If mForm.PictureChangePanel.Visible Then
            Dim com As New SerialCommLogic(mForm.ComPort)
            com.BrivetoControlThumbnail(False)
        End If

        With mForm
            ' change visible
            .PowerManagementPanel.Visible = True
            .PowerManagementPanel.BringToFront()
            If .MainPanel IsNot Nothing Then .MainPanel.Visible = False
            If .MaintenacePanel IsNot Nothing Then .MaintenacePanel.Visible = False
            .PictureChangePanel.Visible = False
            ' change button color
            SelectButton(.PowerManagementButton)
            ' data download button enabled
            .DataDownloadButton.Enabled = True
            ' maintenance switch visible
            .Form.SuspendLayout()
            ChangeColorForNonMaintenance(.Form)
            .Form.ResumeLayout()
        End With
        ' lead Download if necessary
        LeadGetElectricData()
    End Sub

    ''' <summary>
    ''' lead to download current value 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LeadGetElectricData()
        Dim today As Date = Date.Today
        ' When the last download was today, only the connection is checked and no download is
        ' offered.
        If mLastDownloadDate = today Then
            ' USB connect monitor
            If PortChenge() = False Then
                MessageBox.Show(My.Resources.ID_WARNING_MSG_PORT_NOCONNECT, My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
        Else
            Dim message As New System.Text.StringBuilder
            ' Adds the stale-data warning only when a date is recorded and it is more than 14 days
            ' old. A download 15 days ago triggers it; one exactly 14 days ago does not, because
            ' the comparison is strict.
            If mLastDownloadDate <> Date.MinValue AndAlso mLastDownloadDate < today.AddDays(-14) Then
                message.AppendFormat("{0:yyyy'年'M'月'd'日'}", mLastDownloadDate).AppendLine("からデータが更新されていません。")
                message.AppendLine("表示機は35日を経過すると古いデータを消去するため、データの抜けが発生します。")
            End If
            message.AppendLine("表示機を接続してデータの読み出しを実施してください。")
            message.Append("表示機からデータを読み出しますか？")

            Dim result As DialogResult = MessageBox.Show(message.ToString(), mForm.FormTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information)
            ' Any answer other than Yes skips the download.
            If result <> Windows.Forms.DialogResult.Yes Then Return

            GetElectricData() ' ==== start download =====
        End If
    End Sub

    Public Sub HandleButtonChgPictureClickEvent()
        If mForm.PictureChangePanel.Visible Then Return
        ' change visible
        With mForm
            .PictureChangePanel.Visible = True
            .PictureChangePanel.BringToFront()
            If .MainPanel IsNot Nothing Then .MainPanel.Visible = False
            If .MaintenacePanel IsNot Nothing Then .MaintenacePanel.Visible = False
            .PowerManagementPanel.Visible = False
            ' change button color
            SelectButton(.PictureChangeButton)
            ' data download button disabled
            .DataDownloadButton.Enabled = False
            ' maintenance switch visible
            .Form.SuspendLayout()
            ChangeColorForNonMaintenance(.Form)
            .Form.ResumeLayout()
        End With

        ' USB connect monitor
        If Not PortChenge() Then
            MessageBox.Show(My.Resources.ID_WARNING_MSG_PORT_NOCONNECT, My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        ' Check hardware version
        If Not CheckEcononaviVersion() Then
            MessageBox.Show(My.Resources.ID_WARNING_MSG_HARDWARE_NOT_SUPPORTED, My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        ' send thumbnail start
        Dim com As New SerialCommLogic(mForm.ComPort)
        ' Starts the thumbnail stream; the tab-switch handlers stop it again.
        com.BrivetoControlThumbnail(True)

    End Sub

    Public Sub HandleButtonMaintenanceClickEvent()
        If mForm.MaintenacePanel Is Nothing Then Return
        ' maintenance switch visible
        With mForm
            .Form.SuspendLayout()
            ' The maintenance color scheme is applied before the visibility check, so it is
            ' reapplied even when the panel is already showing.
            ChangeColorForMaintenance(.Form)
            .Form.ResumeLayout()
        End With

        If mForm.MaintenacePanel.Visible Then Return

        If mForm.PictureChangePanel.Visible Then
            Dim com As New SerialCommLogic(mForm.ComPort)
            com.BrivetoControlThumbnail(False)
        End If

        With mForm
            ' change visible
            .MaintenacePanel.Visible = True
            .MaintenacePanel.BringToFront()
            .PowerManagementPanel.Visible = False
            .PictureChangePanel.Visible = False

            '  change button color
            SelectButton(.MaintenanceButton)
            '  data download button disabled
            .DataDownloadButton.Enabled = False
        End With

        ' USB connect monitor
        If Not PortChenge() Then
            MessageBox.Show(My.Resources.ID_WARNING_MSG_PORT_NOCONNECT, My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
    End Sub

    Public Sub HandleComComboBoxSelectedIndexChangedEvent()
        Dim selectedPortName As String = GetSelectedText(mForm.ComComboBox)
        ' Acts only on an actual change; on the first call mOldPortName is Nothing, which VB
        ' compares as an empty string, so any selection counts as a change.
        If mOldPortName <> selectedPortName Then
            mOldPortName = selectedPortName
            mPortFound = CheckCOMPort()
            If Not PortConnect() Then
                MessageBox.Show(My.Resources.ID_WARNING_MSG_PORT_NOCONNECT, My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                ' A successful connect marks the port as found even if detection just reported
                ' otherwise.
                mPortFound = True

                ' Check hardware version
                If mForm.MainPanel IsNot Nothing Then
                    If Not CheckEcononaviVersion() Then
                        MessageBox.Show(My.Resources.ID_WARNING_MSG_HARDWARE_NOT_SUPPORTED, My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Download Electric data
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GetElectricData()
        '===== get USB port status =====
        If Not PortChenge() Then
            MessageBox.Show(My.Resources.ID_WARNING_MSG_PORT_NOCONNECT, My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        If Not CheckEcononaviVersion() Then
            MessageBox.Show(My.Resources.ID_WARNING_MSG_HARDWARE_NOT_SUPPORTED, My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        If Not GetEEPROMData() Then
            Return
        End If
        If Not ConvertEcoData() Then
            MessageBox.Show(My.Resources.ID_ERROR_MSG_DATAWRITE, My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        If Not MergeEcoData() Then
            MessageBox.Show(My.Resources.ID_ERROR_MSG_DATAWRITE, My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        ' The backup runs after the merge, so the hidden _b copies hold the newly written data
        ' files.
        SaveBackupData()
        SaveCSVFile()
        PutLastDownload()
        ' Re-reads the date from the registry, so the label shows the stored value.
        GetLastDownload()

        ' Resets the wait cursor that GetEEPROMData set after the read.
        Cursor.Current = Cursors.Default
        MessageBox.Show("データの読み出しが完了しました", mForm.FormTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Friend Function GetEEPROMData() As Boolean
        Dim succeeded As Boolean

        If mUsbConnected = False Then
            Return False
        End If

        Try
            Dim com As New SerialCommLogic(mForm.ComPort)
            ' get EEPROM data
            mEEPROMData = com.Veltalor2or3ReadEEPROM()
            ' The wait cursor is set only after the read returns.
            Cursor.Current = Cursors.WaitCursor

            ' The read succeeded when the data came back non-empty. A Nothing result throws here
            ' and is caught as False.
            succeeded = (mEEPROMData.Length <> 0)
        Catch ex As Exception
            succeeded = False
        End Try

        Return succeeded
    End Function

    Friend Function ConvertEcoData() As Boolean
        ' The converted readings are written to briveto_data1.bin in the working directory.
        Return basConvert3.ConvertEcoData(mEEPROMData, MF1, Combine(WorkingDirectory, "briveto_data1.bin"))
    End Function

    Private Function MergeEcoData() As Boolean
        Return basConvert3.MergeEcoData(MF1, MF2)
    End Function


    Private Sub SaveBackupData()
        ' Each data file is copied to a hidden copy with the _b suffix.
        Me.BackUp("briveto_data1.bin", "briveto_data1_b.bin")
        Me.BackUp("briveto_data2.bin", "briveto_data2_b.bin")
    End Sub
    Private Sub BackUp(copyFrom As String, copyTo As String)
        Dim pathFrom As String = Combine(WorkingDirectory, copyFrom)
        Dim pathTo As String = Combine(WorkingDirectory, copyTo)
        ' Copy or attribute errors are swallowed, so a failed backup never stops the download
        ' sequence.
        Try
            IO.File.Copy(pathFrom, pathTo, True)
            AddAttributes(pathTo, IO.FileAttributes.Hidden)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SaveCSVFile()
        ' Exports MF1 as denryoku_data.csv in the folder set by CtlElectrticInit.
        basCreateCSV.SaveCSVFile(Combine(ElectricDataPath, "denryoku_data.csv"), MF1, False, True, True, True)
    End Sub

    Private Sub PutLastDownload()
        ' Passes the current mLastDownloadDate to the registry helper, then refreshes the label.
        SetLastDownload(mLastDownloadDate)
        ShowLastDownloadDate()
    End Sub

#Region "properties"
    Public Property PortName As String
        Get
            Return mPortName
        End Get
        Set(value As String)
            ' Nothing or an empty string clears the port. Any other value must be "COM" followed
            ' by a number that parses as a Short within range, or ArgumentException is thrown.
            If String.IsNullOrEmpty(value) Then
                mPortName = ""
            Else
                If value.Substring(0, 3) <> "COM" Then
                    Throw New ArgumentException("ポート名には""COM""で始まる名称を指定する必要があります")
                End If
                Dim number As Short
                If Not Short.TryParse(value.Substring(3), number) Then
                    Throw New ArgumentException("ポート名の""COM""の後には、1以上256以下の番号が続きます")
                End If
                If number < 0 OrElse 256 < number Then
                    Throw New ArgumentException("ポート名の""COM""の後には、1以上256以下の番号が続きます")
                End If
                mPortName = value
            End If
        End Set
    End Property

    Public Property PortNumber As Short
        Get
            ' Returns -1 for an empty or unparseable name; "COM7" returns 7.
            If String.IsNullOrEmpty(mPortName) Then
                Return -1
            End If
            If mPortName.Substring(0, 3) <> "COM" Then
                Return -1
            End If
            Dim number As Short
            If Not Short.TryParse(mPortName.Substring(3), number) Then
                Return -1
            End If
            Return number
        End Get
        Set(value As Short)
            ' Numbers from 1 to 256 build a name such as "COM5"; anything else clears the name
            ' instead of throwing.
            If 1 <= value AndAlso value <= 256 Then
                mPortName = "COM" & value.ToString()
            Else
                mPortName = ""
            End If
        End Set
    End Property

    Public ReadOnly Property USBConnected As Boolean
        Get
            Return mUsbConnected
        End Get
    End Property

    Public ReadOnly Property LastDownloadDate As Date
        Get
            Return mLastDownloadDate
        End Get
    End Property

    ''' <summary>
    ''' Set to True on form load; callers clear it once the warning has been handled.
    ''' </summary>
    Public Property NeedInitialCostWarning() As Boolean
        Get
            Return mNeedInitialCostWarning
        End Get
        Set(value As Boolean)
            mNeedInitialCostWarning = value
        End Set
    End Property

    Public ReadOnly Property ElectricDataPath As String
        Get
            Return mElectricDataPath
        End Get
    End Property

    Public ReadOnly Property EEPROMData As Byte()
        Get
            Return mEEPROMData
        End Get
    End Property

    Public ReadOnly Property GraphCondition As GraphCondition
        Get
            Return mGraphCondition
        End Get
    End Property

#End Region

End Class
