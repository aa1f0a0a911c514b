Public Class StartTests
    <Fact>
    Sub UserProgramStartsOnTheOverviewTab()
        UiThread.Run(
            Sub()
                UiThread.Answer("OK")
                Using frm As New VeltalorMainForm(False)
                    frm.Show()
                    Application.DoEvents()
                    Assert.True(frm.MainPanel.Visible)
                    Assert.Null(frm.MaintenacePanel)
                    Assert.Equal(19, frm.ComComboBox.Items.Count)
                End Using
            End Sub)
    End Sub
End Class
