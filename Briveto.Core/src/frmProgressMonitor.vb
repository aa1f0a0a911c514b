''' <summary>
''' Runs a task supplied by the caller on a BackgroundWorker once the dialog is shown. While the
''' task runs, the dialog shows a progress bar and a percentage; when it ends, the dialog switches
''' to a finished, aborted (exception) or cancelled view. The caller sets the task, its argument and
''' the eight title and message texts before showing the form. Each text is kept in a field and
''' written to the labels only while the matching state is active. The worker events drive the state
''' field, the OK button turns that state into the DialogResult, and ReturnValue afterwards holds
''' the task's result or Nothing.
''' </summary>
Friend Class frmProgressMonitor
    ''' <summary>
    ''' Finished and Progress are zero or positive, while the two unsuccessful endings are negative.
    ''' </summary>
    Private Enum StateValue
        NotStarted = 0
        Progress = 1
        Finished = 2
        Aborted = -1
        Cancelled = -2
    End Enum

    ''' <summary>
    ''' Decides which title and message pair the property setters may write to the labels, and which
    ''' DialogResult the OK button returns; only the Shown and RunWorkerCompleted handlers change
    ''' it.
    ''' </summary>
    Private iState As StateValue = StateValue.NotStarted

    Private sProgressTitle As String = ""
    Private sProgressMessage As String = ""
    Private sFinishedTitle As String = ""
    Private sFinishedMessage As String = ""
    Private sAbortedTitle As String = ""
    Private sAbortedMessage As String = ""
    Private sCancelledTitle As String = ""
    Private sCancelledMessage As String = ""
    ''' <summary>
    ''' Called on the worker thread; if it is still Nothing when the form is shown, the call in
    ''' DoWork throws and the form ends in the aborted view.
    ''' </summary>
    Private dBgTask As BackgroundTaskDelegate = Nothing

    ''' <summary>
    ''' Handed once to RunWorkerAsync in the Shown handler, so changing it afterwards does not reach
    ''' the task.
    ''' </summary>
    Private mArgument As Object = Nothing
    ''' <summary>
    ''' Written only by RunWorkerCompleted on the UI thread: the task's result on success, Nothing
    ''' on cancel or error.
    ''' </summary>
    Private mReturnValue As Object = Nothing

    Public Sub New()
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
    End Sub
    ''' <summary>
    ''' All eight text properties follow one pattern: the field always keeps the value, and the
    ''' label is updated at once only while the form shows that state; otherwise the text is applied
    ''' when the state is entered.
    ''' </summary>
    Public Property ProgressTitle() As String
        Get
            Return sProgressTitle
        End Get
        Set(ByVal value As String)
            ' Nothing is stored as an empty string, so neither the getter nor the labels ever
            ' receive Nothing.
            If (value Is Nothing) Then
                sProgressTitle = ""
            Else
                sProgressTitle = value
            End If

            If iState = StateValue.Progress Then
                lblTitle.Text = sProgressTitle
            End If
        End Set
    End Property
    Public Property ProgressMessage() As String
        Get
            Return sProgressMessage
        End Get
        Set(ByVal value As String)
            If (value Is Nothing) Then
                sProgressMessage = ""
            Else
                sProgressMessage = value
            End If


            ' Setting this during the Progress state replaces the visible message right away.
            If iState = StateValue.Progress Then
                lblMessage.Text = sProgressMessage
            End If
        End Set
    End Property

    Public Property FinishedTitle() As String
        Get
            Return sFinishedTitle
        End Get
        Set(ByVal value As String)
            If (value Is Nothing) Then
                sFinishedTitle = ""
            Else
                sFinishedTitle = value
            End If

            ' Before completion this only stores the text; RunWorkerCompleted copies it to the
            ' label on a normal finish.
            If iState = StateValue.Finished Then
                lblTitle.Text = sFinishedTitle
            End If
        End Set
    End Property
    Public Property FinishedMessage() As String
        Get
            Return sFinishedMessage
        End Get
        Set(ByVal value As String)
            If (value Is Nothing) Then
                sFinishedMessage = ""
            Else
                sFinishedMessage = value
            End If

            If iState = StateValue.Finished Then
                lblMessage.Text = sFinishedMessage
            End If
        End Set
    End Property

    Public Property AbortedTitle() As String
        Get
            Return sAbortedTitle
        End Get
        Set(ByVal value As String)
            If (value Is Nothing) Then
                sAbortedTitle = ""
            Else
                sAbortedTitle = value
            End If

            ' Stored until RunWorkerCompleted sees an exception from the task.
            If iState = StateValue.Aborted Then
                lblTitle.Text = sAbortedTitle
            End If
        End Set
    End Property
    Public Property AbortedMessage() As String
        Get
            Return sAbortedMessage
        End Get
        Set(ByVal value As String)
            If (value Is Nothing) Then
                sAbortedMessage = ""
            Else
                sAbortedMessage = value
            End If

            If iState = StateValue.Aborted Then
                lblMessage.Text = sAbortedMessage
            End If
        End Set
    End Property

    Public Property CancelledTitle() As String
        Get
            Return sCancelledTitle
        End Get
        Set(ByVal value As String)
            If (value Is Nothing) Then
                sCancelledTitle = ""
            Else
                sCancelledTitle = value
            End If

            ' Stored until RunWorkerCompleted sees a cancelled run.
            If iState = StateValue.Cancelled Then
                lblTitle.Text = sCancelledTitle
            End If
        End Set
    End Property
    Public Property CancelledMessage() As String
        Get
            Return sCancelledMessage
        End Get
        Set(ByVal value As String)
            If (value Is Nothing) Then
                sCancelledMessage = ""
            Else
                sCancelledMessage = value
            End If

            If iState = StateValue.Cancelled Then
                lblMessage.Text = sCancelledMessage
            End If
        End Set
    End Property

    ''' <summary>
    ''' The delegate receives the argument, the worker (for ReportProgress and CancellationPending)
    ''' and the DoWork event args, and its return value becomes the result.
    ''' </summary>
    Public Property BackgroundTask() As BackgroundTaskDelegate
        Get
            Return dBgTask
        End Get
        Set(ByVal value As BackgroundTaskDelegate)
            dBgTask = value
        End Set
    End Property
    Public Property Argument() As Object
        Get
            Return mArgument
        End Get
        Set(ByVal value As Object)
            mArgument = value
        End Set
    End Property
    ''' <summary>
    ''' Pumps pending window messages first, so that a completion event already posted to the UI
    ''' thread can store the result before it is read.
    ''' </summary>
    Public ReadOnly Property ReturnValue() As Object
        Get
            System.Windows.Forms.Application.DoEvents()
            Return mReturnValue
        End Get
    End Property

    Private Sub frmProgressMonitor_Load(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) _
                                        Handles MyBase.Load
        ' With no parent form the dialog uses a fixed caption; otherwise it copies the parent's
        ' caption.
        If (Me.ParentForm Is Nothing) Then
            Me.Text = "エコノナビット　PCツール"
        Else
            Me.Text = Me.ParentForm.Text
        End If
    End Sub

    ''' <summary>
    ''' Starting the worker here rather than in Load means the task begins only once the window is
    ''' visible. Setting the state and labels after RunWorkerAsync is in order, because the worker's
    ''' progress and completion events are posted to this UI thread and cannot run until it pumps
    ''' messages.
    ''' </summary>
    Private Sub frmProgressMonitor_Shown(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) _
                                         Handles Me.Shown
        '非同期処理を開始する
        bgWorker.RunWorkerAsync(mArgument)

        '終了状態
        iState = StateValue.Progress

        'タイトルを表示する
        lblTitle.Text = sProgressTitle

        'メッセージを表示する
        lblMessage.Text = sProgressMessage

        'プログレスバーを表示する
        pgbProgress.Visible = True

        'パーセンテージを表示する
        lblPercentage.Visible = True

        '中止ボタンを表示する
        btnCancel.Visible = True

        '実行するボタンを非表示にする
        btnOK.Visible = False

        ' Lets the new labels and bar paint, and any progress events already posted run, before
        ' the handler returns.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) _
                            Handles btnOK.Click
        ' Case Else covers NotStarted and Progress, which return No.
        Select Case iState
            Case StateValue.Finished
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Case StateValue.Cancelled
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Case StateValue.Aborted
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            Case Else
                Me.DialogResult = Windows.Forms.DialogResult.No
        End Select
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
                                Handles btnCancel.Click
        '処理の中止を要求する
        bgWorker.CancelAsync()
    End Sub

    Private Sub bgWorker_DoWork(ByVal sender As Object, _
                                ByVal e As System.ComponentModel.DoWorkEventArgs) _
                                Handles bgWorker.DoWork
        ' The sender is the form's own bgWorker; passing it on lets the task report progress and
        ' poll for cancellation.
        Dim worker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)

        ' The result goes through e.Result, so the fields are never written from the worker thread.
        e.Result = Me.dBgTask(e.Argument, worker, e)

        ' A cancel requested while the task ran marks the run as cancelled even if the task
        ' returned normally, so its result is dropped and ReturnValue stays Nothing.
        If worker.CancellationPending Then
            e.Cancel = True
        End If
    End Sub

    Private Sub bgWorker_ProgressChanged(ByVal sender As Object, _
                                         ByVal e As System.ComponentModel.ProgressChangedEventArgs) _
                                         Handles bgWorker.ProgressChanged
        'パーセンテージを表示する
        Me.pgbProgress.Value = e.ProgressPercentage
        ' For example, a report of 45 sets the bar to 45 and the label to "45%".
        Me.lblPercentage.Text = String.Format("{0}%", e.ProgressPercentage)

        ' btnOK is hidden only while the task runs, so a 100% report during the run disables
        ' Cancel; a cancel at that point would otherwise throw away a finished result.
        If (e.ProgressPercentage = 100) And (Me.btnOK.Visible = False) Then
            Me.btnCancel.Enabled = False
        End If
    End Sub

    Private Sub bgWorker_RunWorkerCompleted(ByVal sender As Object, _
                                            ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
                                            Handles bgWorker.RunWorkerCompleted
        ' Cancellation is tested before the error, and neither of those branches reads e.Result,
        ' which throws when the run was cancelled or failed.
        If (e.Cancelled) Then
            '処理が中止された
            '================================================================================
            '終了状態
            iState = StateValue.Cancelled

            'タイトルを表示する
            lblTitle.Text = sCancelledTitle

            'メッセージを表示する
            lblMessage.Text = sCancelledMessage

            'プログレスバーを非表示にする
            pgbProgress.Visible = False

            'パーセンテージを非表示にする
            lblPercentage.Visible = False

            '中止ボタンを非表示にする
            btnCancel.Visible = False

            '実行するボタンを表示する
            btnOK.Visible = True

            '再描画
            Me.Invalidate()

            ' A cancelled run always leaves ReturnValue as Nothing.
            mReturnValue = Nothing

            My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Exclamation)

            System.Windows.Forms.Application.DoEvents()
            '================================================================================
        ElseIf Not (e.Error Is Nothing) Then
            '例外が発生した
            '================================================================================
            '終了状態
            iState = StateValue.Aborted

            'タイトルを表示する
            lblTitle.Text = sAbortedTitle

            'メッセージを表示する
            lblMessage.Text = sAbortedMessage

            'プログレスバーを非表示にする
            pgbProgress.Visible = False

            'パーセンテージを非表示にする
            lblPercentage.Visible = False

            '中止ボタンを非表示にする
            btnCancel.Visible = False

            '実行するボタンを表示する
            btnOK.Visible = True

            '再描画
            Me.Invalidate()

            ' An exception in the task is caught by the BackgroundWorker and arrives here via
            ' e.Error; the exception itself is not kept.
            mReturnValue = Nothing

            My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Exclamation)

            System.Windows.Forms.Application.DoEvents()
            '================================================================================
        Else
            '================================================================================
            '終了状態
            iState = StateValue.Finished

            'タイトルを表示する
            lblTitle.Text = sFinishedTitle

            'メッセージを表示する
            lblMessage.Text = sFinishedMessage

            '中止ボタンを非表示にする
            btnCancel.Visible = False

            '実行するボタンを表示する
            btnOK.Visible = True

            'パーセンテージを表示する
            lblPercentage.Text = "100%"

            ' Unlike the other branches, this one leaves the progress bar and percentage visible,
            ' and the label shows 100% even if the last report was lower, such as 80.
            mReturnValue = e.Result

            ' A plain beep marks success, while both unsuccessful endings use the exclamation
            ' sound.
            My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Beep)

            System.Windows.Forms.Application.DoEvents()
            '================================================================================
        End If
    End Sub
End Class
