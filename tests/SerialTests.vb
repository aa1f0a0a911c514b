Imports System.IO.Ports

Public Class SerialTests
    <Fact>
    Sub LibraryCallsWithNoCallerReturnWhatTheUnitHolds()
        Dim image As Byte() = Sample.Image(Sample.Table())
        Using unit As New Sample.Unit(image, "--monitor 0123"), port As New SerialPort("COM3", 38400)
            port.Open()
            UiThread.Run(
                Sub()
                    Assert.Equal(image, New SerialCommLogic(port).BrivetoReadEEPROMSilent())
                    Assert.Equal("0123", New SerialCommLogic(port).BrivetoGetInternalMonitorVersion())
                End Sub)
        End Using
    End Sub

    <Fact>
    Sub SignedReadsAByteAsTwosComplement()
        Assert.Equal(127S, basUtil.Signed(127))
        ' 128 is 0x80, the first byte value whose two's-complement reading is negative.
        Assert.Equal(-128S, basUtil.Signed(128))
    End Sub

    <Fact>
    Sub ABlockWithAWrongChecksumIsAnsweredWithNakAndNoFileIsWritten()
        Using unit As New Sample.Unit(Sample.Image(Sample.Table()), "--corrupt-block 3")
            UiThread.Run(
                Sub()
                    Using frm As New VeltalorMainForm(True)
                        frm.Show()
                        UiThread.Pump()
                        ' The count is taken first because the working folder keeps dumps from
                        ' earlier runs, so an equal count afterwards means no file was added.
                        Dim before As Integer = Directory.GetFiles(basUtil.WorkingDirectory, "pmd47c_r*.bin").Length
                        ' This answer goes to the first modal window that appears. If that window
                        ' lacks the text, the handling keeps returning False and Run fails on its
                        ' 90-second wait.
                        UiThread.Answer(Function(f) f.Controls.Cast(Of Control)().Any(Function(c) c.Text.Contains("タイムアウトエラー")) AndAlso UiThread.ClickButton(f, "OK"))
                        With frm.MaintenacePanel
                            .cboConnectPoint.SelectedItem = Briveto.Core.My.Resources.ID_COMBO_CP_PMD47C
                            .cboWork.SelectedItem = Briveto.Core.My.Resources.ID_COMBO_WORK_DATA_GET_PMD47C
                            .btnExecute.PerformClick()
                        End With
                        ' Nothing pending means a window with that text came up and was closed.
                        Assert.Equal(0, UiThread.Pending)
                        Assert.Equal(before, Directory.GetFiles(basUtil.WorkingDirectory, "pmd47c_r*.bin").Length)
                        Assert.Contains("eeprom read NAK", unit.Log())
                    End Using
                End Sub)
        End Using
    End Sub

    <Fact>
    Sub WallpaperTabShowsThumbnailsAndAnotherPortReopens()
        Using unit As New Sample.Unit(Sample.Image(Sample.Table()))
            UiThread.Run(
                Sub()
                    Using frm As New VeltalorMainForm(False)
                        frm.Show()
                        UiThread.Pump()
                        frm.PictureChangeButton.PerformClick()
                        frm.MainButton.PerformClick()
                        Assert.Equal({"thumbnail show", "thumbnail hide"}, unit.Log().Where(Function(l) l.StartsWith("thumbnail")).ToArray())

                        ' COM1 has no unit: the lamp goes off and the code says so.
                        UiThread.Answer("OK")
                        frm.ComComboBox.SelectedItem = "COM1"
                        Assert.False(frm.ComState.Connected)
                        Assert.Equal(0, UiThread.Pending)
                        frm.ComComboBox.SelectedItem = "COM3"
                        Assert.True(frm.ComState.Connected)
                        Assert.Equal(4, unit.Log().Count(Function(l) l = "version"))
                    End Using
                End Sub)
        End Using
    End Sub
End Class
