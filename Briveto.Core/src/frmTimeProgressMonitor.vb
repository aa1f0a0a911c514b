' A Windows Forms dialog that runs a caller-supplied BackgroundTaskDelegate on a BackgroundWorker
' and shows progress estimated from elapsed time against RequiredTime, not from progress reported
' by the task. The caller sets the texts, BackgroundTask, Argument and RequiredTime and then shows
' the form. The Shown handler starts the timer, the stopwatch and the worker, and DoWork invokes
' the delegate on the worker thread. RunWorkerCompleted, back on the UI thread, stops timing and
' switches to the finished, aborted or cancelled display, and only a finished run stores
' ReturnValue. iState decides which label a text setter refreshes and which DialogResult OK
' returns.
Option Strict On
Option Explicit On

Imports System.ComponentModel

'*時間経過で進捗するProgressMonitor
Friend Class frmTimeProgressMonitor

#Region "状態"
    '●状態
    Private Enum StateValue
        '未開始
        NotStarted = 0
        '進捗中
        Progress = 1
        '正常終了
        Finished = 2
        '異常終了
        Aborted = -1
        'キャンセル
        Cancelled = -2
    End Enum
    ''' <summary>
    ''' Current phase: set to Progress in Shown, then to an ending by the Cancel button or
    ''' RunWorkerCompleted; nothing here returns it to NotStarted.
    ''' </summary>
    Private iState As StateValue


#End Region

#Region "プロパティ変数"
    '●画面設定値
    '進捗中タイトル
    Private sProgressTitle As String
    '進捗中メッセージ
    Private sProgressMessage As String
    '正常終了タイトル
    Private sFinishedTitle As String
    '正常終了メッセージ
    Private sFinishedMessage As String
    '異常終了タイトル
    Private sAbortedTitle As String
    '異常終了メッセージ
    Private sAbortedMessage As String
    'キャンセルタイトル
    Private sCancelledTitle As String
    'キャンセルメッセージ
    Private sCancelledMessage As String

    '●機能設定値
    'バックグラウンドで処理するメソッド
    Private dBgTask As BackgroundTaskDelegate


    '引数
    Private mArgument As Object
    '所要時間(単位:ミリ秒)
    Private mRequiredTime As Long
    '戻り値
    Private mReturnValue As Object

#End Region


#Region "内部変数"

    '＊＊時間計測＊＊
    'ストップウォッチ
    Private mStopWatch As Stopwatch

    '経過時間
    Private mElapsedTime As Long

#End Region

#Region "外部プロパティ"

#Region "画面設定"
    '●プロパティ
    '●進捗中タイトル
    Public Property ProgressTitle() As String
        Set(ByVal Value As String)

            ' Nothing is stored as an empty string, so a label never receives Nothing; all eight
            ' text setters repeat this pattern.
            If Value Is Nothing Then
                sProgressTitle = ""
            Else
                sProgressTitle = Value
            End If

            '現在表示中なら反映
            If iState = StateValue.Progress Then
                ' The label changes only while the form is in the matching state; otherwise the
                ' text is just stored and appears when that state is entered. For example, setting
                ' FinishedTitle during progress changes nothing on screen until the task finishes.
                lblTitle.Text = sProgressTitle
            End If

        End Set
        Get
            Return sProgressTitle
        End Get
    End Property

    '●進捗中メッセージ
    Public Property ProgressMessage() As String
        Set(ByVal Value As String)

            If Value Is Nothing Then
                sProgressMessage = ""
            Else
                sProgressMessage = Value
            End If

            '現在表示中なら反映
            If iState = StateValue.Progress Then
                lblMessage.Text = sProgressMessage
            End If

        End Set
        Get
            Return sProgressMessage
        End Get
    End Property

    '●正常終了タイトル
    Public Property FinishedTitle() As String
        Set(ByVal Value As String)

            If Value Is Nothing Then
                sFinishedTitle = ""
            Else
                sFinishedTitle = Value
            End If

            '現在表示中なら反映
            If iState = StateValue.Finished Then
                lblTitle.Text = sFinishedTitle
            End If

        End Set
        Get
            Return sFinishedTitle
        End Get
    End Property

    '●正常終了メッセージ
    Public Property FinishedMessage() As String
        Set(ByVal Value As String)

            If Value Is Nothing Then
                sFinishedMessage = ""
            Else
                sFinishedMessage = Value
            End If

            '現在表示中なら反映
            If iState = StateValue.Finished Then
                lblMessage.Text = sFinishedMessage
            End If

        End Set
        Get
            Return sFinishedMessage
        End Get
    End Property

    '●異常終了タイトル
    Public Property AbortedTitle() As String
        Set(ByVal Value As String)

            If Value Is Nothing Then
                sAbortedTitle = ""
            Else
                sAbortedTitle = Value
            End If

            '現在表示中なら反映
            If iState = StateValue.Aborted Then
                lblTitle.Text = sAbortedTitle
            End If

        End Set
        Get
            Return sAbortedTitle
        End Get
    End Property

    '●異常終了メッセージ
    Public Property AbortedMessage() As String
        Set(ByVal Value As String)

            If Value Is Nothing Then
                sAbortedMessage = ""
            Else
                sAbortedMessage = Value
            End If

            '現在表示中なら反映
            If iState = StateValue.Aborted Then
                lblMessage.Text = sAbortedMessage
            End If

        End Set
        Get
            Return sAbortedMessage
        End Get
    End Property

    '●キャンセルタイトル
    Public Property CancelledTitle() As String
        Set(ByVal Value As String)

            If Value Is Nothing Then
                sCancelledTitle = ""
            Else
                sCancelledTitle = Value
            End If

            '現在表示中なら反映
            If iState = StateValue.Cancelled Then
                lblTitle.Text = sCancelledTitle
            End If

        End Set
        Get
            Return sCancelledTitle
        End Get
    End Property

    '●キャンセルメッセージ
    Public Property CancelledMessage() As String
        Set(ByVal Value As String)

            If Value Is Nothing Then
                sCancelledMessage = ""
            Else
                sCancelledMessage = Value
            End If

            '現在表示中なら反映
            If iState = StateValue.Cancelled Then
                lblMessage.Text = sCancelledMessage
            End If

        End Set
        Get
            Return sCancelledMessage
        End Get
    End Property
#End Region

#Region "機能設定"
    '●バックグラウンドで処理するメソッド
    Public Property BackgroundTask() As BackgroundTaskDelegate
        Set(ByVal Value As BackgroundTaskDelegate)
            ' Must be set before the form is shown, because DoWork invokes it directly.
            dBgTask = Value
        End Set
        Get
            Return dBgTask
        End Get
    End Property

    '●バックグラウンドで処理するメソッドへの引数
    Public Property Argument() As Object
        Set(ByVal Value As Object)
            ' Passed to RunWorkerAsync in Shown, and from there to the delegate as e.Argument.
            mArgument = Value
        End Set
        Get
            Return mArgument
        End Get
    End Property

    '●所要時間(ミリ秒)
    Public Property RequiredTime() As Long
        Set(ByVal Value As Long)

            ' Zero and negatives are rejected because Tick divides elapsed milliseconds by this
            ' value; the constructor leaves it at 0, so a positive value must be set before the
            ' form is shown.
            If Value <= 0 Then
                Throw New ArgumentOutOfRangeException
            End If

            mRequiredTime = Value

        End Set
        Get
            Return mRequiredTime
        End Get
    End Property


    '●結果
    Public ReadOnly Property ReturnValue() As Object
        Get
            ' Holds e.Result only after a normal finish; cancellation and errors leave it Nothing.
            Return mReturnValue
        End Get
    End Property

#End Region

#Region "時間計測"
    '●実測時間(単位:ミリ秒)
    Public ReadOnly Property ElapsedTime() As Long
        Get

            'ストップウォッチ稼働中なら計測時間
            If mStopWatch IsNot Nothing Then
                ' Before Shown this is Nothing and the recorded 0 is returned. Afterwards the
                ' stopwatch is read, and its reading stops changing once RunWorkerCompleted stops
                ' it, matching mElapsedTime.
                Return mStopWatch.ElapsedMilliseconds
            End If

            'ストップウォッチ完了なら記録値
            Return mElapsedTime
        End Get
    End Property

#End Region
#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' Only sets initial values; nothing starts until the form is shown, so a configured instance
    ''' does no work before then.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        iState = StateValue.NotStarted

        '画面設定
        sProgressTitle = ""
        sProgressMessage = ""
        sFinishedTitle = ""
        sFinishedMessage = ""
        sAbortedTitle = ""
        sAbortedMessage = ""
        sCancelledTitle = ""
        sCancelledMessage = ""


        '機能設定
        dBgTask = Nothing
        mArgument = Nothing
        mRequiredTime = 0
        mReturnValue = Nothing

        '時間計測用
        mStopWatch = Nothing
        mElapsedTime = 0

        '再利用性を鑑み自動でスタートしない
    End Sub

#End Region

    '●フォームロード
    Private Sub frmTimeProgressMonitor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '必須項目の確認用
        If Me.ParentForm Is Nothing Then
            ' Without a ParentForm a fixed caption is used; otherwise the caption is copied from
            ' the parent form.
            Me.Text = "エコノナビット　PCツール"
        Else
            Me.Text = Me.ParentForm.Text
        End If

    End Sub

#Region "処理の開始"
    '●フォームの表示
    'ここでは制御権を受け取っていない
    'よってまだ別スレッド起動していない
    'そのため別スレッド起動はここ以降で起こなう
    Private Sub frmTimeProgressMonitor_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown


        '所要時間の1%間隔でTimerイベント発生
        'Timer開始とStopWatch開始はほぼ同時
        '所要時間の1/100が100未満なら100(0.1秒間隔)とする
        Dim iInterval As Integer = System.Math.Max(CInt(mRequiredTime / 100), 100)
        ' There is one tick per 1% of RequiredTime, never less than 100 ms. For example, 30000 ms
        ' gives 300 ms ticks, and 5000 ms gives 50, which is raised to 100. No messages are pumped
        ' between starting the timer and starting the stopwatch, so the first Tick always finds
        ' mStopWatch set. Both run before the worker starts: a short task can complete during the
        ' DoEvents below, and its RunWorkerCompleted stops them.
        bgTimer.Interval = iInterval

        'Timer開始
        bgTimer.Start()

        '時間計測ON
        mStopWatch = System.Diagnostics.Stopwatch.StartNew()

        '別スレッドとして起動する
        bgWorker.RunWorkerAsync(mArgument)

        'このタイミングで制御権が移り開始がユーザーに通知される
        'ここでようやく開始が画面に反映される
        '進捗表示にする
        iState = StateValue.Progress
        ' No messages are pumped between RunWorkerAsync and these lines, and RunWorkerCompleted
        ' runs on the UI thread, so the progress display is always in place before any ending
        ' display can replace it.
        lblTitle.Text = sProgressTitle
        lblMessage.Text = sProgressMessage

        pgbProgress.Visible = True
        lblPercentage.Visible = True
        btnCancel.Visible = True
        btnOK.Visible = False

        '再描画
        Application.DoEvents()

    End Sub
#End Region

#Region "OK処理"

    '●OKボタン
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        '現在の状態によって処理を切り替える
        Select Case iState

            ' Setting DialogResult closes a form shown with ShowDialog and returns this value to
            ' the caller, which is how the caller learns how the run ended.
            Case StateValue.Finished

                '正常終了
                Me.DialogResult = System.Windows.Forms.DialogResult.OK

            Case StateValue.Cancelled

                'キャンセル
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

            Case StateValue.Aborted

                '異常終了
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort

            ' NotStarted and Progress both map to No.
            Case Else

                'それ以外なら進捗中
                Me.DialogResult = System.Windows.Forms.DialogResult.No


        End Select

    End Sub

#End Region

#Region "キャンセル処理"
    '●キャンセルボタン
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        'キャンセル
        bgWorker.CancelAsync()

        'キャンセル
        iState = StateValue.Cancelled

        'ラベル変更
        lblTitle.Text = sCancelledTitle
        ' The ending display appears at once, without waiting for the worker. CancelAsync only
        ' sets CancellationPending, so the delegate keeps running until it checks the worker it
        ' was given or returns.
        lblMessage.Text = sCancelledMessage

        'ボタン変更
        pgbProgress.Visible = False
        lblPercentage.Visible = False
        btnCancel.Visible = False
        btnOK.Visible = True

        '全体再描画
        Me.Invalidate()

        '結果なし
        mReturnValue = Nothing

        '音を鳴らす
        My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Exclamation)

        '再描画
        Application.DoEvents()

    End Sub
#End Region

#Region "処理本体"
    '＊処理本体
    Private Sub bgWorker_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorker.DoWork

        'キャストする
        Dim oCurrentWorker As BackgroundWorker = CType(sender, BackgroundWorker)

        '実態の実行と戻り値の取得
        e.Result = dBgTask(e.Argument, oCurrentWorker, e)

        'キャンセル確認
        If oCurrentWorker.CancellationPending Then
            ' The delegate's return value is already in e.Result; setting e.Cancel makes
            ' RunWorkerCompleted report Cancelled and discard it. An exception thrown by the
            ' delegate is not caught here and reaches RunWorkerCompleted as e.Error.
            e.Cancel = True
        End If
    End Sub


#End Region


#Region "時間計測"

    '●Timerイベントコールバック
    Private Sub bgTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bgTimer.Tick
        '経過率の計算
        Dim iPercentage As Integer = CInt((100 * mStopWatch.ElapsedMilliseconds) / mRequiredTime)

        '経過率の切り上げ(100%は正常終了に割り当てておく)
        If iPercentage > 99 Then
            ' The ratio is rounded, not truncated, and capped at 99 so that 100% appears only on a
            ' normal finish. For example, 14950 of 30000 ms gives 49.83, shown as 50, and an
            ' overrun to 36000 ms gives 120, shown as 99.
            iPercentage = 99
        End If

        '経過率表示
        pgbProgress.Value = iPercentage
        lblPercentage.Text = String.Format("{0}%", iPercentage)

    End Sub

#End Region

#Region "終了処理"
    '●処理の完了
    Private Sub bgWorker_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorker.RunWorkerCompleted

        '経過時間の停止
        bgTimer.Stop()

        '計測時間停止
        mStopWatch.Stop()
        ' The final reading is stored so that ElapsedTime has a value for every ending.
        mElapsedTime = mStopWatch.ElapsedMilliseconds

        ' Cancelled is checked before Error, and e.Result is read only on the success path,
        ' because RunWorkerCompletedEventArgs.Result throws when the run was cancelled or failed.
        If e.Cancelled = True Then
            'キャンセルの場合

            'キャンセル
            iState = StateValue.Cancelled

            'キャンセルのラベル描画
            lblTitle.Text = sCancelledTitle
            lblMessage.Text = sCancelledMessage

            'ボタン変更
            pgbProgress.Visible = False
            ' Unlike the error path, this path plays no sound; the Cancel button handler plays one
            ' when the user cancels.
            lblPercentage.Visible = False
            btnCancel.Visible = False
            btnOK.Visible = True

            '全体再描画
            Me.Invalidate()

            '結果なし
            mReturnValue = Nothing

            '再描画
            Application.DoEvents()

            '終了
            Exit Sub
        End If

        ' Reached when the delegate threw; the aborted texts are shown and the result stays
        ' Nothing.
        If e.Error IsNot Nothing Then
            'エラーの場合

            '異常
            iState = StateValue.Aborted

            'ラベル描画
            lblTitle.Text = sAbortedTitle
            lblMessage.Text = sAbortedMessage

            'ボタン変更
            pgbProgress.Visible = False
            lblPercentage.Visible = False
            btnCancel.Visible = False
            btnOK.Visible = True

            '全体再描画
            Me.Invalidate()

            '結果なし
            mReturnValue = Nothing

            '音を鳴らす
            My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Exclamation)

            '再描画
            Application.DoEvents()

            '終了
            Exit Sub
        End If

        '＊正常処理の場合の処理
        '正常完了
        iState = StateValue.Finished

        '正常終了のラベル描画
        lblTitle.Text = sFinishedTitle
        lblMessage.Text = sFinishedMessage
        ' Unlike the other endings, the progress bar stays visible here, so the forced 100% is
        ' shown.
        btnCancel.Visible = False
        btnOK.Visible = True

        '終了表示
        lblPercentage.Text = "100%"
        ' The timer was stopped at the top of this handler, so Tick's 99 cap cannot overwrite this
        ' 100.
        pgbProgress.Value = 100

        '結果情報を変数にセーブ
        mReturnValue = e.Result

        '音を鳴らす
        My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Beep)

        '再描画
        Application.DoEvents()

    End Sub


#End Region

End Class
