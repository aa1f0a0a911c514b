' Lets the user pick a BMP, GIF or JPG wallpaper and draws it onto a white 320×240 canvas, which
' is saved as BMP in the working directory. That file goes through a 256-colour reduction step,
' and the reduced file is shown as the preview. Clicking the preview steps mPreviewState through
' the overlay states, and the Paint handler draws the matching resource image over the background.
' The combo box sets mPictureNo, and WriteImage sends a file produced by an earlier ReferImage run
' to that slot over the main form's serial port. If that file is missing, the read throws and the
' generic failure message appears.
Imports System.Text
Imports System.Drawing.Imaging


Public Class ucPicture
    ''' <summary>
    ''' Starts at NoPreview, which no click case handles, so clicking the picture only repaints
    ''' until ReferImage switches to Normal.
    ''' </summary>
    Private mPreviewState As PreviewState = PreviewState.NoPreview
    ''' <summary>
    ''' Holds the combo box's SelectedIndex as is; WriteImage accepts only 1 to 5, so index 0, or -1
    ''' when nothing is selected, blocks the upload.
    ''' </summary>
    Private mPictureNo As Integer = 0

    ' 画像プレビュー状態
    Private Enum PreviewState As Short
        ''' <summary>
        ''' Once a picture is loaded, NoPreview is never set again; the other four values form the
        ''' loop driven by picTarget_Click.
        ''' </summary>
        NoPreview
        Normal
        OverlayPowerGraph
        OverlaySystemMap
        OverlayBanner
    End Enum

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Private ReadOnly Property MainForm() As IVeltalorMainForm
        Get
            ' Returns Nothing when the control is not on a form or the form does not implement
            ' IVeltalorMainForm.
            Return TryCast(Me.ParentForm, IVeltalorMainForm)
        End Get
    End Property
    ''' <summary>
    ''' Returns Nothing whenever MainForm does, but WriteImage calls PortPicture on the result
    ''' unchecked, so writing needs the control hosted on a form implementing IVeltalorMainForm.
    ''' </summary>
    Private ReadOnly Property MainFormLogic() As MainFormLogic
        Get
            If MainForm Is Nothing Then
                Return Nothing
            End If
            Return MainForm.FormLogic
        End Get
    End Property

    ''' <summary>
    ''' 参照ボタンクリック時の処理
    ''' 
    ''' 1.ファイルを開き画像ファイルであるか判定する
    ''' 2.画像ファイルの場合はエコノナビットに転送する画像ファイルへの変換と
    '''   画面表示を行う
    ''' 3.ファイルが画像ファイルでない場合はエラー通知を行う
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnReferenceWPaper_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReferenceWPaper.Click
        ReferImage()
    End Sub

    ''' <summary>
    ''' Runs open, check, resize, save, reduce, preview and optional copy in that order; every early
    ''' Exit Sub still passes through Finally, which restores the cursor and disposes any bitmap not
    ''' yet released.
    ''' </summary>
    Public Sub ReferImage()
        Dim preDisplayAsset As Bitmap = Nothing             ' 変換前のプレビュー取得用ビットマップ
        Dim displayAsset As Bitmap = Nothing                ' 変換後のプレビュー取得用ビットマップ
        Dim imgBmp As Image = Nothing                       ' プレビュー取得用イメージ

        ' 表示・保存アセットファイルの設定
        Dim saveAsset As String

        Try

            ' ファイルを開く
            With dlgFileOpen
                ' An empty text box means nothing was picked yet, so the dialog starts in My
                ' Pictures; otherwise it reopens the folder of the last chosen file.
                If txtReferenceWPaper.Text = "" Then
                    .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
                Else
                    .InitialDirectory = System.IO.Path.GetDirectoryName(txtReferenceWPaper.Text)
                End If
                .Filter = String.Format("画像ファイル ({0})|{0}", My.Resources.ID_PICTURE_FILE_TYPE)
                .FilterIndex = 1
            End With

            ' ダイアログを表示する
            Dim result As DialogResult = dlgFileOpen.ShowDialog()

            ' キャンセルされたときは画像の処理を行わない
            If result = DialogResult.Cancel Then
                Exit Sub
            End If

            ' ファイルが存在しない場合はエラー
            If Not System.IO.File.Exists(dlgFileOpen.FileName) Then
                MessageBox.Show(My.Resources.ID_ERROR_MSG_NO_FILE, _
                                My.Resources.ID_ERROR_MSG_TITLE, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' ファイル拡張子を取り出し、比較用に小文字で統一
            Dim ext As String = IO.Path.GetExtension(dlgFileOpen.FileName).Replace(".", "").ToLower()

            ' 画像ファイルの拡張子でなければエラーメッセージを表示
            Select Case ext
                ' The extension arrives lowercased and without its dot, e.g. "Photo.JPG" gives
                ' "jpg", so a resource value matches only if written the same way; anything other
                ' than these three cases shows the message and stops.
                Case My.Resources.ID_FILE_EXTENSION_BMP
                    ' 処理なし
                Case My.Resources.ID_FILE_EXTENSION_GIF
                    ' 処理なし
                Case My.Resources.ID_FILE_EXTENSION_JPG
                    ' 処理なし
                Case Else
                    MessageBox.Show(My.Resources.ID_ERROR_MSG_OPEN_EXTENSION_FIRST + vbCrLf + My.Resources.ID_ERROR_MSG_OPEN_EXTENSION_LAST, _
                                    My.Resources.ID_ERROR_MSG_TITLE, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
            End Select

            ' 必要なアセットファイルの設定
            Dim genAsset As String = Combine(WorkingDirectory, My.Resources.ID_FILENAME_GEN)
            ' All three paths are fixed names in WorkingDirectory. Each pick rewrites the gen
            ' file, and the temp and save paths are handed to the reduction step below.
            Dim tempAsset As String = Combine(WorkingDirectory, My.Resources.ID_FILENAME_TEMP)
            saveAsset = Combine(WorkingDirectory, My.Resources.ID_FILENAME_SAVE)

            ' 読み込んだ画像ファイルに合わせたサイズで生成画像ファイルを更新する
            Try

                ' 一旦ビットマップに変換する
                preDisplayAsset = New Bitmap(dlgFileOpen.FileName)

                ' 生成画像ファイルのサイズに合わせて画像をリサイズ
                displayAsset = New Bitmap(320, 240)

                ' ビットマップのサイズに合わせてリサイズ後サイズを計算
                Dim drawRect As Rectangle = GetDrawRect(New Rectangle(New Point(0, 0), displayAsset.Size), preDisplayAsset.Size, False)

                ' リサイズした画像をセット
                Using g As Graphics = Graphics.FromImage(displayAsset)
                    ' White fills any part of the 320×240 canvas that lies outside drawRect, which
                    ' GetDrawRect derives from the canvas and source sizes.
                    g.Clear(Color.White)
                    g.DrawImage(preDisplayAsset, drawRect)
                End Using

            Catch ex As Exception
                ' A load or draw failure, such as an unreadable image, ends here; Finally disposes
                ' whichever of the two bitmaps was created.
                MessageBox.Show(My.Resources.ID_ERROR_MSG_FAIL_CREATE_PICTURE, My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try

            Try

                ' ビットマップをBMP形式で保存
                displayAsset.Save(genAsset, ImageFormat.Bmp)

            Catch ex As Exception
                MessageBox.Show(My.Resources.ID_ERROR_MSG_FAIL_SAVE_PICTURE, My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try

            ' クローズ
            preDisplayAsset.Dispose()
            preDisplayAsset = Nothing
            ' Disposing here releases the source file, which a Bitmap built from a file path keeps
            ' open; setting Nothing makes Finally skip a second dispose.
            displayAsset.Dispose()
            displayAsset = Nothing

            ' 既に表示している画像があれば開放する
            If picTarget.BackgroundImage IsNot Nothing Then
                ' The old preview came from Image.FromFile on saveAsset, which keeps that file
                ' open, so it is released and collected before saveAsset is passed to the
                ' reduction step and loaded again.
                picTarget.BackgroundImage.Dispose()
                picTarget.BackgroundImage = Nothing
                GC.Collect() '強制開放
            End If


            ' イメージを減色する
            Dim bmpMode As Short = rdcCheckOS2BMP(genAsset)
            ' The value from rdcCheckOS2BMP is passed through unchanged as the mode argument,
            ' together with a target of 256 colours.
            rdcReduceColorBmp(genAsset, tempAsset, saveAsset, 256, bmpMode)

            ' イメージファイルを読み込む
            imgBmp = Image.FromFile(saveAsset, True)

            ' ラベルの非表示とペイントイベントが発生するように背景イメージを設定してから表示する
            lblUnSelectMessage.Visible = False
            ' ImageLayout.None keeps the image unscaled; the Paint handler draws it itself at the
            ' top-left corner.
            picTarget.BackgroundImageLayout = ImageLayout.None
            picTarget.BackgroundImage = imgBmp
            picTarget.Visible = True
            ' Entering Normal is what lets picTarget_Click start cycling the overlays.
            mPreviewState = PreviewState.Normal

            Dim message As New StringBuilder
            message.AppendLine("選択した壁紙をエコノナビットに合わせて整形しました。")
            message.Append("壁紙データを保存しますか?")

            ' 保存確認　フォルダと検索フィルタの設定
            result = MessageBox.Show(message.ToString(), "壁紙データ保存確認", MessageBoxButtons.YesNo)
            ' The copy is optional; choosing No falls through to updating the text box and
            ' enabling the write button.
            If result = Windows.Forms.DialogResult.Yes Then
                With dlgFileSave
                    .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
                    .FileName = My.Resources.ID_SAVEFILE_DEFAULT_NAME
                    .Filter = String.Format("画像ファイル ({0})|{0}", My.Resources.ID_SAVEFILE_EXTENSION)
                End With

                ' ダイアログを表示する
                result = dlgFileSave.ShowDialog()
                ' OKボタンがクリックされたとき
                If result = DialogResult.OK Then
                    ' 読み取り専用ファイルの場合は上書きを確認する
                    If IO.File.Exists(dlgFileSave.FileName) AndAlso IsAttributesSet(dlgFileSave.FileName, IO.FileAttributes.ReadOnly) Then
                        ' Declining the overwrite exits before the text box is updated, although
                        ' the preview and mPreviewState have already changed.
                        result = MessageBox.Show(My.Resources.ID_ERROR_MSG_READONLY + vbCrLf + "上書き保存しますか？", "壁紙画像の保存", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If result = DialogResult.Yes Then
                            RemoveAttributes(dlgFileSave.FileName, IO.FileAttributes.ReadOnly)
                        Else
                            Exit Sub
                        End If
                    End If

                    ' The button is enabled before the save, so a failed save that returns still
                    ' leaves writing possible; DoEvents lets the form repaint first.
                    btnStartChgPicture.Enabled = True
                    Application.DoEvents()
                    Try
                        imgBmp.Save(dlgFileSave.FileName, ImageFormat.Bmp)
                        ' Marking the copy read-only means the next save to the same name goes
                        ' through the overwrite prompt above.
                        AddAttributes(dlgFileSave.FileName, IO.FileAttributes.ReadOnly)
                    Catch ex As Exception
                        MessageBox.Show("画像の保存に失敗しました。", "壁紙画像保存", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return
                    End Try

                End If

            End If

            ' 参照フォルダボックスにファイル名をセット
            txtReferenceWPaper.Text = dlgFileOpen.FileName

            ' 書き換え開始ボタンを使用可能にする
            btnStartChgPicture.Enabled = True

            ' 画像コントロール再ペイント
            picTarget.Invalidate()

        Finally
            Cursor.Current = Cursors.Default

            ' イメージをクローズ
            If preDisplayAsset IsNot Nothing Then
                preDisplayAsset.Dispose()
                preDisplayAsset = Nothing
            End If
            If displayAsset IsNot Nothing Then
                displayAsset.Dispose()
                displayAsset = Nothing
            End If

        End Try

    End Sub

    Private Sub picTarget_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picTarget.Click
        Try
            Cursor.Current = Cursors.WaitCursor

            ' NoPreview has no case here, so before an image is loaded a click leaves the state as
            ' it is and only triggers a repaint.
            Select Case mPreviewState
                Case PreviewState.Normal
                    mPreviewState = PreviewState.OverlayPowerGraph
                Case PreviewState.OverlayPowerGraph
                    mPreviewState = PreviewState.OverlaySystemMap
                Case PreviewState.OverlaySystemMap
                    mPreviewState = PreviewState.OverlayBanner
                Case PreviewState.OverlayBanner
                    mPreviewState = PreviewState.Normal
            End Select
            picTarget.Invalidate()

        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub picTarget_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picTarget.Paint

        ' オーバーレイするイメージの選択
        Dim overlayImage As System.Drawing.Image
        ' Normal and NoPreview fall to Case Else, so only the background is drawn.
        Select Case mPreviewState
            Case PreviewState.OverlayPowerGraph
                overlayImage = My.Resources.IMG_MAIN_DENRYOKU
            Case PreviewState.OverlaySystemMap
                overlayImage = My.Resources.IMG_MAIN_SHIKUMI
            Case PreviewState.OverlayBanner
                overlayImage = My.Resources.IMG_MAIN_DEKAMOJI
            Case Else
                overlayImage = Nothing
        End Select

        ' 描画処理
        With e.Graphics
            ' コントロールをクリア
            .Clear(picTarget.BackColor)

            ' 背景イメージを描画
            If picTarget.BackgroundImage IsNot Nothing Then
                .DrawImage(picTarget.BackgroundImage, 0, 0)
            End If

            If overlayImage IsNot Nothing Then
                ' マゼンタを背景色とし、塗られた部分を透過して描画する
                Dim ia As New ImageAttributes()
                ' With equal low and high keys, only exact magenta pixels become transparent;
                ' near-magenta pixels still show.
                ia.SetColorKey(Color.Magenta, Color.Magenta)
                .DrawImage(overlayImage, New Rectangle(0, 0, overlayImage.Width, overlayImage.Height), 0, 0, overlayImage.Width, overlayImage.Height, GraphicsUnit.Pixel, ia)
                ' Each paint makes a new ImageAttributes and reads a new bitmap from the resources.
                ia.Dispose()
                overlayImage.Dispose()
            End If
        End With
    End Sub

    ' 選択された壁紙番号の変更
    Private Sub cmbWPaperNo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbWPaperNo.SelectedIndexChanged
        mPictureNo = cmbWPaperNo.SelectedIndex
        Select Case cmbWPaperNo.SelectedIndex
            ' Only indices 1 to 3 show the slide-show note; 4 and 5 also pass WriteImage's range
            ' check but hide it.
            Case 1, 2, 3
                ' 壁紙1～3番選択時はスライドショーモードで使用する旨のメッセージを表示
                lblUseSlideMode.Visible = True
            Case Else
                lblUseSlideMode.Visible = False
        End Select
    End Sub

    '''***************************************************************************
    '''  書き換え開始ボタン押下イベント
    '''***************************************************************************
    Private Sub btnStartChgPicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartChgPicture.Click
        WriteImage()
    End Sub

    ''' <summary>
    ''' The checks run in order (slot range, port open, version), and each failure shows its own
    ''' message and returns before any file is read or sent.
    ''' </summary>
    Public Sub WriteImage()

        ' 壁紙番号の入力チェック
        If (mPictureNo < 1) OrElse (5 < mPictureNo) Then
            MessageBox.Show("書き換え先の壁紙が選択されていません。" + vbCrLf + "書き換え先の壁紙を選択してください。", _
                            My.Resources.ID_ERROR_MSG_TITLE, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cmbWPaperNo.Select()
            Exit Sub
        End If

        ' 壁紙書き込みに必要なポートの設定とオープンを行う
        If Not (MainFormLogic.PortPicture()) Then
            MessageBox.Show(My.Resources.ID_ERROR_MSG_NOT_PORTOPEN + vbCrLf + My.Resources.ID_WARNING_MSG_USB_CONNECT, _
                            My.Resources.ID_ERROR_MSG_TITLE, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' エコノナビットバージョンチェック
        If Not (MainFormLogic.CheckEcononaviVersion) Then
            '対応していないハードウェアの場合

            MessageBox.Show(My.Resources.ID_WARNING_MSG_HARDWARE_NOT_SUPPORTED, My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If


        ' Reading the file, building the serial logic from the main form's port and uploading all
        ' share one Catch, which shows a single generic message without the exception's detail.
        Try
            'プレビュー用に作成した最新の画像を読み出し
            Dim imageBytes As Byte() = IO.File.ReadAllBytes(Combine(WorkingDirectory, My.Resources.ID_FILENAME_TEMP))

            'シリアル通信処理ロジック
            Dim sclogic As New SerialCommLogic(Me.MainForm.ComPort)
            '指定された壁紙番号に転送
            sclogic.BrivetoUploadPicture(mPictureNo, imageBytes)


        Catch ex As Exception
            '失敗
            MessageBox.Show("壁紙画像データの書き換えに失敗しました。", _
                            My.Resources.ID_ERROR_MSG_TITLE, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub

End Class
