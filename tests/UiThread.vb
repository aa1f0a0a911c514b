Imports System.Threading

''' <summary>
''' Runs a test body on its own STA thread, as the program's UI runs, and answers the modal
''' dialogs the body opens in the order given, as a user would click them.
''' </summary>
Module UiThread
    Private ReadOnly mAnswers As New Queue(Of Action(Of Form))

    ''' <summary>The next modal window gets this handling: a button click, or anything else.</summary>
    Sub Answer(ByVal handling As Action(Of Form))
        SyncLock mAnswers
            mAnswers.Enqueue(handling)
        End SyncLock
    End Sub

    ''' <summary>Clicks the button of the next modal window whose text or result fits.</summary>
    Sub Answer(ByVal button As String)
        Answer(Sub(f) ClickButton(f, button))
    End Sub

    Sub ClickButton(ByVal f As Control, ByVal button As String)
        For Each c As Control In f.Controls
            If TypeOf c Is Button AndAlso (c.Text.Replace("&", "") = button OrElse CType(c, Button).DialogResult.ToString() = button) Then
                CType(c, Button).PerformClick()
                Return
            End If
            If c.HasChildren Then ClickButton(c, button)
        Next
    End Sub

    ReadOnly Property Pending As Integer
        Get
            SyncLock mAnswers
                Return mAnswers.Count
            End SyncLock
        End Get
    End Property

    ''' <summary>Opened modal windows that no answer was queued for, by their texts.</summary>
    Public Unanswered As New List(Of String)

    Sub Run(ByVal body As Action)
        Dim failure As Exception = Nothing
        Unanswered.Clear()
        Dim t As New Thread(
            Sub()
                Dim seen As New HashSet(Of Form)
                Dim timer As New Windows.Forms.Timer With {.Interval = 200}
                AddHandler timer.Tick,
                    Sub()
                        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                            If f.Modal AndAlso f.Visible AndAlso Not seen.Contains(f) Then
                                seen.Add(f)
                                Dim handling As Action(Of Form) = Nothing
                                SyncLock mAnswers
                                    If mAnswers.Count > 0 Then handling = mAnswers.Dequeue()
                                End SyncLock
                                If handling Is Nothing Then
                                    Unanswered.Add(f.Text & ": " & String.Join(" ", f.Controls.Cast(Of Control)().Select(Function(c) c.Text)))
                                    f.Close()
                                Else
                                    handling(f)
                                End If
                            End If
                        Next
                    End Sub
                timer.Start()
                Try
                    body()
                Catch ex As Exception
                    failure = ex
                Finally
                    timer.Dispose()
                End Try
            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        t.Join()
        SyncLock mAnswers
            mAnswers.Clear()
        End SyncLock
        If failure IsNot Nothing Then Throw New Exception("UI thread: " & failure.Message, failure)
    End Sub
End Module
