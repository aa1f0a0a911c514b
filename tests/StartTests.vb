''' <summary>
''' Drives the user-mode main form with no unit attached: the tab it opens on, switching between the
''' overview and picture tabs, the version window and the exit question. Each body runs through
''' UiThread.Run. A window the form opens is answered by an answer queued before the action that
''' raises it; an answer that no window takes stays pending until Run clears it.
''' </summary>
Public Class StartTests
    <Fact>
    Sub UserProgramStartsOnTheOverviewTabAndSwitchesTabs()
        UiThread.Run(
            Sub()
                ' This is queued before the form exists, because a window raised during startup
                ' must already have its answer waiting.
                UiThread.Answer("OK")
                Using frm As New VeltalorMainForm(False)
                    frm.Show()
                    UiThread.Pump()
                    Assert.True(frm.MainPanel.Visible)
                    Assert.Null(frm.MaintenacePanel)
                    Assert.Equal(19, frm.ComComboBox.Items.Count)

                    ' no unit: the picture tab says so, and the tabs still switch
                    UiThread.Answer("OK")
                    frm.PictureChangeButton.PerformClick()
                    Assert.True(frm.PictureChangePanel.Visible)
                    Assert.False(frm.MainPanel.Visible)
                    frm.MainButton.PerformClick()
                    Assert.True(frm.MainPanel.Visible)
                    Assert.False(frm.PictureChangePanel.Visible)
                    Assert.False(frm.DataDownloadButton.Enabled)
                    Assert.True(frm.MainButton.Width > frm.PictureChangeButton.Width)
                End Using
            End Sub)
    End Sub

    <Fact>
    Sub VersionInfoAndExitAfterConfirmation()
        UiThread.Run(
            Sub()
                UiThread.Answer("OK")
                Dim frm As New VeltalorMainForm(False)
                frm.Show()
                UiThread.Pump()
                Dim copyright As frmCopyright = Nothing
                UiThread.Answer(Function(f)
                                    copyright = TryCast(f, frmCopyright)
                                    Return UiThread.ClickButton(f, "OK")
                                End Function)
                frm.mnuVersion.PerformClick()
                Assert.NotNull(copyright)
                Assert.Equal(frmCopyright.SoftwareIconType.Main, copyright.SoftwareIcon)
                Assert.Matches("^" & frm.FormTitle & "\r?\nVersion \d+\.\d+$", copyright.lblVersion.Text)

                UiThread.Answer("No")
                frm.mnuExit.PerformClick()
                Assert.False(frm.IsDisposed)
                ' With No the form stays open; Yes closes and disposes it, which is why this form
                ' has no Using.
                UiThread.Answer("Yes")
                frm.mnuExit.PerformClick()
                Assert.True(frm.IsDisposed)
            End Sub)
    End Sub
End Class
