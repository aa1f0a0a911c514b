''' <summary>
''' Provides a maintenance panel that reads operating data from a connected unit, or writes an
''' EEPROM image or firmware to it, over the host form's COM port. Choosing a connection target
''' rebuilds the job list in cboWork. Choosing a job enables or disables the browse and execute
''' buttons, and btnExecute sends the chosen job to the read, EEPROM-write or firmware-write
''' routine. A read saves the raw bytes and a dated history CSV under WorkingDirectory, using
''' GetUniqueFileName so an existing file is never overwritten. Every routine reaches the port and
''' FormLogic through the parent form, so the control must sit on a form that implements
''' IVeltalorMainForm.
''' </summary>
Public Class ucMaintenance

    Private Const FIRMWARE_CHECK_INDEX As Integer = 0            ' コメントの種類を判定するバイナリデータの先頭からのインデックス
    ''' <summary>
    ''' FirmwareUpload rejects any file whose first byte is below this value, before the stricter
    ''' four-byte header test.
    ''' </summary>
    Private Const FIRMWARE_CHECK_VALUE As Byte = &H1             ' ファームウェアデータであるかを判別する値


    ''' <summary>
    ''' 親フォーム
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private ReadOnly Property MainForm() As IVeltalorMainForm
        Get
            ' This is Nothing when the control is not on a form, or when the form does not
            ' implement IVeltalorMainForm. Callers use MainFormLogic and MainForm without a
            ' check, so the host form must implement it.
            Return TryCast(Me.ParentForm, IVeltalorMainForm)
        End Get
    End Property


    ''' <summary>
    ''' メイン画面出力処理ロジック
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private ReadOnly Property MainFormLogic() As MainFormLogic
        Get
            ' Guards the MainForm lookup so that the property itself does not throw when no
            ' suitable parent form exists.
            If MainForm Is Nothing Then
                Return Nothing
            End If
            Return MainForm.FormLogic
        End Get
    End Property

    ''' <summary>
    ''' ログデータの取得し、履歴にも残す
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OperationDataGetSave()
        Dim eepData As Byte()
        ' eepData starts as Nothing so that a failed read, or a target that matches no case, is
        ' caught by the checks after the Try block.
        eepData = Nothing
        ' This default instance is kept only for the PMD47C path, where ConvertEcoData fills it.
        ' The other paths replace it with the result of Update.
        Dim middlefile1_tbl As basMainTable.NewMiddleFile1_tbl = New basMainTable.NewMiddleFile1_tbl
        'ポートオープン
        If MainFormLogic.PortChenge = False Then
            ' PortChenge returning False means the port cannot be used, so the method stops before
            ' building any serial object.
            MessageBox.Show(My.Resources.ID_WARNING_MSG_PORT_NOCONNECT, My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        Dim commLogic As SerialCommLogic
        Dim strFilename As String
        Try
            ' Any exception from opening the port or reading is swallowed here. eepData then stays
            ' Nothing and the method returns quietly at the null check below.
            commLogic = New SerialCommLogic(Me.MainForm.ComPort)
            'バイナリデーター取得コマンドを送信して、 バイナリデーターを受信し
            Select Case GetSelectedText(cboConnectPoint)
                Case My.Resources.ID_COMBO_CP_PMD47A
                    ' PMD47A has its own read command, while PMD47B and PMD47C share
                    ' Veltalor2or3ReadEEPROM.
                    eepData = commLogic.Veltalor1ReadEEPROM()
                Case My.Resources.ID_COMBO_CP_PMD47B
                    eepData = commLogic.Veltalor2or3ReadEEPROM()
                Case My.Resources.ID_COMBO_CP_PMD47C
                    eepData = commLogic.Veltalor2or3ReadEEPROM()
            End Select
        Catch ex As Exception

        End Try

        If eepData Is Nothing Then
            Return
        End If

        ' An empty reply is treated like no reply, so no file is written.
        If eepData.Length = 0 Then
            Return
        End If

        Try
            Select Case GetSelectedText(cboConnectPoint)
                Case My.Resources.ID_COMBO_CP_PMD47A
                    ' The raw-dump file name depends on the target. An unmatched target returns
                    ' before anything is saved.
                    strFilename = "pmd47a_r.bin"
                Case My.Resources.ID_COMBO_CP_PMD47B
                    strFilename = "pmd47b_r.bin"
                Case My.Resources.ID_COMBO_CP_PMD47C
                    strFilename = "pmd47c_r.bin"
                Case Else
                    Return
            End Select
            strFilename = Combine(WorkingDirectory, strFilename)
            ' If the name is taken, a numbered suffix is added. For example, pmd47a_r.bin becomes
            ' pmd47a_r-01.bin, then pmd47a_r-02.bin.
            strFilename = GetUniqueFileName(strFilename)
            ' The False argument overwrites rather than appends, although GetUniqueFileName has
            ' already picked a name that does not exist.
            My.Computer.FileSystem.WriteAllBytes(strFilename, eepData, False)
        Catch ex As Exception
            ' If the raw dump cannot be saved, no history CSV is produced either.
            MessageBox.Show("運転バイナリデータの保存に失敗しました。終了します。")
            Return
        End Try

        ' 履歴情報（csvファイル）ログデータのファイル名を生成
        Select Case GetSelectedText(cboConnectPoint)
            ' PMD47A data is first converted to the second layout and then parsed as PMD47B data
            ' is. Update turns the parsed table into the common NewMiddleFile1_tbl.
            Case My.Resources.ID_COMBO_CP_PMD47A
                ' EcoDataConvert1to2 fills this from index 0; RecvDataMove reads 32192 bytes of it.
                Dim eco2_data(32191) As Byte
                Dim convert_work As basMainTable.Veltalor2_NewMiddleFile1_tbl = New basMainTable.Veltalor2_NewMiddleFile1_tbl
                basConvert1to2.EcoDataConvert1to2(eepData, eco2_data)
                basConvert1to2.RecvDataMove(eco2_data, convert_work)
                middlefile1_tbl = convert_work.Update
            Case My.Resources.ID_COMBO_CP_PMD47B
                Dim eco2_tbl As basMainTable.Veltalor2_NewMiddleFile1_tbl = New basMainTable.Veltalor2_NewMiddleFile1_tbl
                ' PMD47B data is already in the second layout, so it is parsed directly from the
                ' bytes that were read.
                basConvert1to2.RecvDataMove(eepData, eco2_tbl)
                middlefile1_tbl = eco2_tbl.Update
            Case My.Resources.ID_COMBO_CP_PMD47C
                ' PMD47C data is parsed straight into the common table, with Nothing passed as the
                ' third argument.
                basConvert3.ConvertEcoData(eepData, middlefile1_tbl, Nothing)
            Case Else
                Return
        End Select


        ' The quoted parts of the format string are literal, so only the date digits vary, giving
        ' yyyy-MM-dd_history.csv. A second read on the same day produces a name ending in
        ' -01_history.csv.
        strFilename = GetUniqueFileName(Combine(WorkingDirectory, Date.Today.ToString("yyyy'-'MM'-'dd'_history.csv'")))
        basCreateCSV.SaveCSVFile(strFilename, middlefile1_tbl, True, True, True, True)

        ' Reaching this point means the raw dump and the CSV were both written, as far as no
        ' exception was raised.
        MessageBox.Show("データの読み出しが終了しました。", MainForm.FormTitle)
    End Sub

    ''' <summary>
    ''' EEPROMデータを書き込む
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OperationDataUpload()
        ' ファイル選択チェック
        If Me.txtReferenceWork.Text.IndexOf("PMD47C", StringComparison.OrdinalIgnoreCase) = -1 Then
            ' Only the path text is tested here: it must contain PMD47C in any letter case. The
            ' file contents are checked after reading.
            MessageBox.Show("ファイル形式が異なります。ファイル形式を確認してください。",
                            My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        Dim eepData As Byte()
        Try
            ' The whole file is loaded into memory, and any I/O error is reported as a read
            ' failure.
            eepData = My.Computer.FileSystem.ReadAllBytes(Me.txtReferenceWork.Text)
        Catch ex As Exception
            MessageBox.Show("EEPROMデータの読み込みに失敗しました。",
                  My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End Try
        ' ファイルチェック（超簡単）
        If eepData.Length = 0 OrElse eepData(0) <> 3 Then
            MessageBox.Show("ファイル形式が異なります。ファイル形式を確認してください。",
                            My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        ' Together with the previous check, a file is accepted only if it is exactly 32768 bytes
        ' long and begins with the byte 3. For example, a 32768-byte file starting with 2 is
        ' rejected above.
        If eepData.Length <> 32768 Then
            MessageBox.Show("ファイル形式が異なります。ファイル形式を確認してください。",
                            My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' After the checks above, eepData(0) is 3 here, which matches Case 3 and sends the file
        ' bytes unchanged.
        Select Case eepData(0)
            ' Case 1 converts the first layout to the second, parses it, and serializes the common
            ' table back into a new image through VeltalorBinaryWriter.
            Case 1
                Dim eco2_data As Byte() = Nothing
                Dim convert_work As basMainTable.Veltalor2_NewMiddleFile1_tbl = New basMainTable.Veltalor2_NewMiddleFile1_tbl
                Dim middlefile1_tbl As basMainTable.NewMiddleFile1_tbl = New basMainTable.NewMiddleFile1_tbl
                basConvert1to2.EcoDataConvert1to2(eepData, eco2_data)
                basConvert1to2.RecvDataMove(eco2_data, convert_work)
                middlefile1_tbl = convert_work.Update

                '新バイナリデータに旧バイナリデータを代入
                Dim Stream As System.IO.MemoryStream = New System.IO.MemoryStream()
                Using Writer As VeltalorBinaryWriter = New VeltalorBinaryWriter(Stream)
                    'eepData ファイルから取り込んだバイナリデータにする。
                    Writer.WriteEEPROM(middlefile1_tbl)
                    Writer.Close()
                End Using
                ' MemoryStream.ToArray still returns the written bytes after the writer has closed
                ' the stream. The re-serialized image replaces the file data.
                eepData = Stream.ToArray()
            ' Case 2 parses the second layout directly and re-serializes it in the same way as
            ' Case 1.
            Case 2
                Dim eco2_tbl As basMainTable.Veltalor2_NewMiddleFile1_tbl = New basMainTable.Veltalor2_NewMiddleFile1_tbl
                Dim middlefile1_tbl As basMainTable.NewMiddleFile1_tbl = New basMainTable.NewMiddleFile1_tbl
                basConvert1to2.RecvDataMove(eepData, eco2_tbl)
                middlefile1_tbl = eco2_tbl.Update

                Dim Stream As System.IO.MemoryStream = New System.IO.MemoryStream()
                Using Writer As VeltalorBinaryWriter = New VeltalorBinaryWriter(Stream)
                    Writer.WriteEEPROM(middlefile1_tbl)
                    Writer.Close()
                End Using
                eepData = Stream.ToArray()
            Case 3

        End Select

        ' ポートオープンを確認
        If Me.MainFormLogic.PortChenge = False Then
            ' The port is checked only after the file has passed validation, so a bad file is
            ' rejected without touching the port.
            MessageBox.Show(My.Resources.ID_WARNING_MSG_PORT_NOCONNECT,
                My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        ' Econonaviバージョン確認               
        If Me.MainFormLogic.CheckEcononaviVersion = False Then
            '出現条件： Brivetoと通信ができない状態（PMD47A/Bに対しての書き込み処理時）にて、
            '          EEPROM書き込みを実施した場合にエラーとなる
            MessageBox.Show(My.Resources.ID_WARNING_MSG_HARDWARE_NOT_SUPPORTED,
                            My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        ' BrivetoへのEEPROMデータの書き込みを実施
        Dim commLogic As SerialCommLogic = New SerialCommLogic(Me.MainForm.ComPort)
        ' A False result ends the method. Success also ends without any message from this method.
        If commLogic.BrivetoWriteEEPROM(eepData) = False Then
            Return
        End If
    End Sub

    ''' <summary>
    ''' この機能では、Brivetoの内部マイコンへのファームウェアの書込による
    ''' アップデートを行います。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FirmwareUpload()
        'ファイルの選択
        '参照コントロールのテキストボックスが空ならエラー
        If Me.txtReferenceWork.Text.IndexOf("PMD47C", StringComparison.OrdinalIgnoreCase) = -1 Then
            ' The same path-name rule as for EEPROM writes applies: the selected path must contain
            ' PMD47C.
            MessageBox.Show("ファイル形式が異なります。ファイル形式を確認してください。", _
                          My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim firmware As Byte()
        Try
            ' A read failure is reported with the same wording as a bad format.
            firmware = My.Computer.FileSystem.ReadAllBytes(Me.txtReferenceWork.Text)
        Catch ex As Exception
            MessageBox.Show("ファイル形式が異なります。ファイル形式を確認してください。", _
                            My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
        ' The length test guarantees that indexes 0 to 3 exist before the header comparison below.
        If firmware.Length < 4 OrElse firmware(FIRMWARE_CHECK_INDEX) < FIRMWARE_CHECK_VALUE Then
            MessageBox.Show("ファイル形式が異なります。ファイル形式を確認してください。", _
            My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' The four leading bytes must be exactly 6, 160, 9, 0. The non-short-circuit Or evaluates
        ' all four comparisons, which is valid because the length is at least 4. For example, a
        ' header of 6, 160, 9, 1 is rejected.
        If firmware(0) <> 6 Or firmware(1) <> 160 Or firmware(2) <> 9 Or firmware(3) <> 0 Then
            MessageBox.Show("ファイル形式が異なります。ファイル形式を確認してください。",
                My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' ポートオープンを確認
        If Me.MainFormLogic.PortChenge = False Then
            ' As with EEPROM writes, the port and version checks come after the file checks.
            MessageBox.Show(My.Resources.ID_WARNING_MSG_PORT_NOCONNECT,
                                My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        ' Econonaviバージョン確認               
        If Me.MainFormLogic.CheckEcononaviVersion = False Then
            '出現条件： Brivetoと通信ができない状態（PMD47A/Bに対しての書き込み処理時）にて、
            '          EEPROMデータ書き込みを実施した場合にエラーとなる
            MessageBox.Show(My.Resources.ID_WARNING_MSG_HARDWARE_NOT_SUPPORTED,
                            My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        'ファームウェアの書き込み処理を実行
        Dim commLogic As SerialCommLogic = New SerialCommLogic(Me.MainForm.ComPort)
        ' This sends the whole file to the device. A False result ends the method without a
        ' message here.
        If commLogic.BrivetoUpdateFirmware(firmware) = False Then
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' 保存用ファイル（連番）を生成します。
    ''' </summary>
    ''' <param name="baseName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetUniqueFileName(ByVal baseName As String) As String
        ' A free name is returned unchanged, so a numbered suffix appears only on a clash.
        If Not System.IO.File.Exists(baseName) Then
            Return baseName
        End If

        ' A period that comes before the last backslash belongs to a folder name. For example,
        ' C:\a.b\log becomes C:\a.b\log-01, while C:\w\x.bin becomes C:\w\x-01.bin.
        Dim folder As Integer = baseName.LastIndexOf("\"c)
        Dim period As Integer = baseName.LastIndexOf("."c)
        Dim format As String

        If (period = -1) OrElse period < folder Then
            format = baseName + "-{0:00}"
        Else
            ' The placeholder is inserted just before the extension, so String.Format fills it
            ' with the counter.
            format = baseName.Insert(period, "-{0:00}")
        End If

        Dim i As Long = 1
        Dim ret As String

        While i <= Long.MaxValue

            ' The format 00 pads the counter to at least two digits: 1 becomes 01 and 100 becomes
            ' 100.
            ret = String.Format(format, i)

            If Not System.IO.File.Exists(ret) Then
                'ファイルが存在しないときはその名前を返す
                Return ret
            End If

            ' The counter rises by one until a name is found that does not exist.
            i = i + 1
        End While

        '中止
        Return ""
    End Function

    ''' <summary>
    ''' 接続先を変更した場合に、作業選択の種類を再設定します。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboConnectPoint_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboConnectPoint.SelectedIndexChanged
        ' PMD47C offers reading, EEPROM writing and firmware writing. Every other target,
        ' including the prompt entry, offers only reading.
        If GetSelectedText(cboConnectPoint) = My.Resources.ID_COMBO_CP_PMD47C Then
            cboWork.Items.Clear()
            cboWork.Items.Add(My.Resources.ID_COMBO_WORK_PROMPT)
            cboWork.Items.Add(My.Resources.ID_COMBO_WORK_DATA_GET_PMD47C)
            cboWork.Items.Add(My.Resources.ID_COMBO_WORK_DATA_UPLOAD)
            cboWork.Items.Add(My.Resources.ID_COMBO_WORK_FIRMWARE_UPLOAD)
            ' Setting index 0 after Clear selects the prompt and raises
            ' cboWork_SelectedIndexChanged, which disables the execute button until a job is
            ' chosen.
            cboWork.SelectedIndex = 0
        Else
            cboWork.Items.Clear()
            cboWork.Items.Add(My.Resources.ID_COMBO_WORK_PROMPT)
            cboWork.Items.Add(My.Resources.ID_COMBO_WORK_DATA_GET_PMD47AB)
            cboWork.SelectedIndex = 0
        End If


    End Sub

    ''' <summary>
    ''' 作業選択の値を変更した場合の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboWork_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboWork.SelectedIndexChanged

        Select Case GetSelectedText(cboWork)
            Case My.Resources.ID_COMBO_WORK_PROMPT
                ' 「作業を選択して下さい。」
                btnReferenceWork.Enabled = True
                ' With only the prompt selected, nothing can run, but the browse button stays
                ' available.
                btnExecute.Enabled = False
            Case My.Resources.ID_COMBO_WORK_DATA_GET_PMD47AB,
                My.Resources.ID_COMBO_WORK_DATA_GET_PMD47C
                ' 「運転データを取得してパソコンに保存」
                btnReferenceWork.Enabled = False
                ' Reading needs no input file, so browsing is disabled.
                btnExecute.Enabled = True

            Case Else
                ' 「EEPROMデータの書き込み(PMD47C用)」
                ' 「ファームウェアの書き込み」
                btnReferenceWork.Enabled = True
                ' Both write jobs need a file from the browse button, so browsing and execution
                ' are both enabled.
                btnExecute.Enabled = True
        End Select

    End Sub

    ''' <summary>
    ''' 参照ボタンを押下された際、ファイルアップロードダイアログを表示し、選択されたファイルを表示する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnReferenceWork_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReferenceWork.Click
        ' ファイルアップロードダイアログを初期化
        '   初期ディレクトリ：直前に参照したファイルのディレクトリ、なければマイピクチャ
        '   アップロードフィルター設定：バイナリデーターファイル(*.bin)
        '   読み取り専用チェックボックスの有無：無

        With dlgOpen
            ' The dialog opens in the folder of the last chosen file. If no file has been chosen
            ' yet, it opens in the user's Pictures folder.
            If txtReferenceWork.Text = "" Then
                .InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
            Else
                .InitialDirectory = System.IO.Path.GetDirectoryName(txtReferenceWork.Text)
            End If
            ' The filter offers .bin files only.
            .Filter = "BIN ファイル(*.bin)|*.bin"
            .ShowReadOnly = False
        End With

        '　アップロードダイアログを開く
        If dlgOpen.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' The user can type another name in the dialog, so the extension is checked again
            ' here. When the check fails, the earlier path is kept.
            If dlgOpen.FileName.EndsWith(".bin", StringComparison.OrdinalIgnoreCase) = False Then
                MessageBox.Show("ファイル形式が異なります。" & vbCrLf &
                                "ファイル形式をご確認ください。",
                                My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                ' ファイル名をテキストボックスに表示
                txtReferenceWork.Text = dlgOpen.FileName
            End If
        End If
    End Sub

    ''' <summary>
    ''' 作業実行ボタン押下時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExecute.Click

        ' 選択された作業種別によって選択された処理を分岐
        If GetSelectedText(cboConnectPoint) = My.Resources.ID_COMBO_CP_PROMPT Then
            ' コネクションプロンプトの場合は通信処理をしない
            Exit Sub
        End If

        ' Jobs are matched by their display text, so these cases must use the same resource
        ' strings that were added in cboConnectPoint_SelectedIndexChanged.
        Select Case GetSelectedText(cboWork)
            Case My.Resources.ID_COMBO_WORK_DATA_GET_PMD47C,
                 My.Resources.ID_COMBO_WORK_DATA_GET_PMD47AB

                ' 運転データ取得を実行  
                OperationDataGetSave()

            Case My.Resources.ID_COMBO_WORK_DATA_UPLOAD
                ' 作業種別が「EEPROMデータの書き込み」の場合
                OperationDataUpload()

            Case My.Resources.ID_COMBO_WORK_FIRMWARE_UPLOAD
                ' 作業種別が「ファームウェアの書き込み」の場合
                FirmwareUpload()

        End Select

    End Sub

    ''' <summary>
    ''' 終了ボタンを押下された際、画面（VeltalorMainForm）を閉じる
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        Try
            ' If the control has no parent form, the exception is caught and the click does
            ' nothing.
            Me.ParentForm.Close()
        Catch ex As Exception
            Return
        End Try
    End Sub

End Class
