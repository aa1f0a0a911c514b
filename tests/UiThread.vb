Imports System.Threading

' The tests share one display, one COM3 and the program's files, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs every test body on one UI thread, one after another, as the program has one UI thread,
''' and answers the modal windows the body opens in the order given, as a user would.
''' </summary>
Module UiThread
    Private ReadOnly mAnswers As New Queue(Of Func(Of Form, Boolean))
    Private ReadOnly mWork As New Concurrent.BlockingCollection(Of Action)
    Private mThread As Thread

    ''' <summary>The texts of the modal windows that came up, in order, answered or not.</summary>
    Public ReadOnly Shown As New List(Of String)

    ''' <summary>The next modal window gets this handling, tried until it returns True.</summary>
    Sub Answer(ByVal handling As Func(Of Form, Boolean))
        SyncLock mAnswers
            mAnswers.Enqueue(handling)
        End SyncLock
    End Sub

    ''' <summary>The next modal window gets a click on the button with this text, once it can be clicked.</summary>
    Sub Answer(ByVal button As String)
        Answer(Function(f) ClickButton(f, button))
    End Sub

    ''' <summary>Answers given that no window has taken yet.</summary>
    ReadOnly Property Pending As Integer
        Get
            SyncLock mAnswers
                Return mAnswers.Count
            End SyncLock
        End Get
    End Property

    Function ClickButton(ByVal parent As Control, ByVal button As String) As Boolean
        For Each c As Control In parent.Controls
            If TypeOf c Is Button AndAlso c.Text.Replace("&", "").StartsWith(button) Then
                If Not (c.Visible AndAlso c.Enabled) Then Return False
                ' The click runs after this tick, so a window it opens is answered too.
                c.BeginInvoke(New Action(AddressOf CType(c, Button).PerformClick))
                Return True
            End If
            If c.HasChildren AndAlso ClickButton(c, button) Then Return True
        Next
        Return False
    End Function

    Private Function Describe(ByVal c As Control) As String
        Return c.Text & " " & String.Join(" ", c.Controls.Cast(Of Control)().Select(Function(x) Describe(x)))
    End Function

    Sub Run(ByVal body As Action)
        SyncLock mWork
            If mThread Is Nothing Then
                mThread = New Thread(AddressOf RunLoop) With {.IsBackground = True}
                mThread.SetApartmentState(ApartmentState.STA)
                mThread.Start()
            End If
        End SyncLock
        Dim failure As Exception = Nothing
        Shown.Clear()
        Using done As New ManualResetEventSlim()
            mWork.Add(
                Sub()
                    Try
                        body()
                    Catch ex As Exception
                        failure = ex
                    Finally
                        done.Set()
                    End Try
                End Sub)
            If Not done.Wait(TimeSpan.FromSeconds(90)) Then
                Throw New TimeoutException("UI thread still busy; windows shown: " & String.Join(" / ", Shown))
            End If
        End Using
        SyncLock mAnswers
            mAnswers.Clear()
        End SyncLock
        If failure IsNot Nothing Then Throw New Exception("UI thread: " & failure.ToString(), failure)
    End Sub

    Private Sub RunLoop()
        ' The program runs on Japanese systems (the PMD47A conversion reads dates as yy/M/d).
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("ja-JP")
        Dim handled As New Dictionary(Of Form, Func(Of Form, Boolean))
        Dim timer As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    If Not (f.Modal AndAlso f.Visible) Then Continue For
                    If Not handled.ContainsKey(f) Then
                        Shown.Add(Describe(f))
                        Dim handling As Func(Of Form, Boolean) = Nothing
                        SyncLock mAnswers
                            If mAnswers.Count > 0 Then handling = mAnswers.Dequeue()
                        End SyncLock
                        ' A window nobody expected is closed, and the test sees it in Shown.
                        If handling Is Nothing Then handling = Function(x) ClickButton(x, "OK") OrElse ClickButton(x, "No")
                        handled(f) = handling
                        ' A window that closes may come back as the same form (a file dialog does).
                        AddHandler f.VisibleChanged, Sub(sender, e) If Not CType(sender, Form).Visible Then handled.Remove(CType(sender, Form))
                    End If
                    Try
                        If handled(f) IsNot Nothing AndAlso handled(f)(f) Then handled(f) = Nothing
                    Catch ex As Exception
                        Shown.Add("answer failed: " & ex.ToString())
                        handled(f) = Nothing
                    End Try
                Next
            End Sub
        timer.Start()
        For Each work As Action In mWork.GetConsumingEnumerable()
            handled.Clear()
            work()
        Next
    End Sub

    ''' <summary>Lets the form handle its messages for a while, as it would between clicks.</summary>
    Sub Pump(Optional ByVal milliseconds As Integer = 300)
        Dim until As Date = Date.Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While Date.Now < until
    End Sub
End Module
