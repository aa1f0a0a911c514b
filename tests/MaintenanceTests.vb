''' <summary>
''' These tests drive the maintenance tab of the form opened with True against a Sample.Unit built
''' from the sample image. They cover start-up, a PMD47C data read, an image written back and read
''' again, a firmware upload that ends normally, one that times out, and a unit whose version is too
''' low. Each test creates the unit before the form and keeps it until the form is gone. Boxes the
''' work will raise are queued with UiThread.Answer before Execute, and results are checked through
''' the files the tool writes, the unit's folder and its log.
''' </summary>
Public Class MaintenanceTests
    ''' <summary>Chooses connect point and work in the maintenance tab, as the user does, and runs it.</summary>
    Private Shared Sub Execute(ByVal frm As VeltalorMainForm, ByVal connectPoint As String, ByVal work As String, Optional ByVal file As String = "")
        With frm.MaintenacePanel
            .cboConnectPoint.SelectedItem = connectPoint
            .cboWork.SelectedItem = work
            ' txtReferenceWork carries the upload file's path; reads leave it empty.
            .txtReferenceWork.Text = file
            .btnExecute.PerformClick()
        End With
        ' Pumping lets the work and its boxes finish before the caller asserts.
        UiThread.Pump()
    End Sub

    <Fact>
    Sub MaintenanceToolStartsOnItsTabWithItsColours()
        Using unit As New Sample.Unit(Sample.Image(Sample.Table()))
            UiThread.Run(
                Sub()
                    Using frm As New VeltalorMainForm(True)
                        frm.Show()
                        UiThread.Pump()
                        ' the unit is attached: no box at the start, and the lamp says so
                        Assert.Empty(UiThread.Shown)
                        Assert.True(frm.ComState.Connected)
                        ' In maintenance mode the form builds no main button or main panel, and
                        ' the maintenance panel is the one visible.
                        Assert.Null(frm.MainButton)
                        Assert.Null(frm.MainPanel)
                        Assert.True(frm.MaintenacePanel.Visible)
                        Assert.True(frm.MaintenanceButton.Width > frm.PowerManagementButton.Width)
                        Assert.Equal(Color.FromArgb(51, 51, 51), frm.MaintenacePanel.BackColor)
                        ' The connect point combo offers four entries.
                        Assert.Equal(4, frm.MaintenacePanel.cboConnectPoint.Items.Count)
                    End Using
                End Sub)
        End Using
    End Sub

    <Fact>
    Sub ReadWriteBackAndReadAgainAPMD47C()
        Dim image As Byte() = Sample.Image(Sample.Table())
        Using unit As New Sample.Unit(image)
            UiThread.Run(
                Sub()
                    Using frm As New VeltalorMainForm(True)
                        frm.Show()
                        UiThread.Pump()
                        ' Two answers are queued because a read raises two boxes; the Pending
                        ' checks elsewhere show unanswered boxes would be left over.
                        UiThread.Answer("OK")
                        UiThread.Answer("OK")
                        Execute(frm, Briveto.Core.My.Resources.ID_COMBO_CP_PMD47C, Briveto.Core.My.Resources.ID_COMBO_WORK_DATA_GET_PMD47C)
                        ' Newest picks the latest file that matches the pattern. The saved dump
                        ' must equal the unit's image byte for byte.
                        Assert.Equal(image, File.ReadAllBytes(Newest("pmd47c_r*.bin")))
                        ' The history CSV is written in code page 932 (Shift-JIS), so it is read
                        ' back in that encoding to find the 2024-10-03 day record.
                        Assert.Contains("2024/10/03,103,23,303", File.ReadAllText(Newest(Date.Today.ToString("yyyy-MM-dd") & "_history*.csv"), Text.Encoding.GetEncoding(932)))

                        ' An image whose path names PMD47C goes to the unit as it is.
                        Dim changed As Byte() = CType(image.Clone(), Byte())
                        ' A single changed byte makes the uploaded image distinguishable from the
                        ' one the unit started with.
                        changed(700) = 42
                        Dim upload As String = Path.Combine(unit.Folder, "PMD47C_new.bin")
                        IO.File.WriteAllBytes(upload, changed)
                        UiThread.Answer("OK")
                        Execute(frm, Briveto.Core.My.Resources.ID_COMBO_CP_PMD47C, Briveto.Core.My.Resources.ID_COMBO_WORK_DATA_UPLOAD, upload)
                        ' After the upload, the unit's stored image is the changed file.
                        Assert.Equal(changed, IO.File.ReadAllBytes(unit.ImagePath))

                        UiThread.Answer("OK")
                        UiThread.Answer("OK")
                        Execute(frm, Briveto.Core.My.Resources.ID_COMBO_CP_PMD47C, Briveto.Core.My.Resources.ID_COMBO_WORK_DATA_GET_PMD47C)
                        ' Reading the unit again returns the uploaded image, not the first dump.
                        Assert.Equal(changed, IO.File.ReadAllBytes(Newest("pmd47c_r*.bin")))
                    End Using
                End Sub)
        End Using
    End Sub

    <Fact>
    Sub FirmwareUpdateReachesTheUnitAndTheEndButtonCloses()
        Using unit As New Sample.Unit(Sample.Image(Sample.Table()))
            UiThread.Run(
                Sub()
                    Dim frm As New VeltalorMainForm(True)
                    frm.Show()
                    UiThread.Pump()
                    ' A four-byte header followed by 300 bytes that count 0 to 250 and start
                    ' again, so a wrong offset or a dropped byte would show in the comparison.
                    Dim firmware As Byte() = New Byte() {6, &HA0, 9, 0}.Concat(Enumerable.Range(0, 300).Select(Function(i) CByte(i Mod 251))).ToArray()
                    Dim upload As String = Path.Combine(unit.Folder, "PMD47C_fw.bin")
                    IO.File.WriteAllBytes(upload, firmware)
                    UiThread.Answer("OK")
                    Execute(frm, Briveto.Core.My.Resources.ID_COMBO_CP_PMD47C, Briveto.Core.My.Resources.ID_COMBO_WORK_FIRMWARE_UPLOAD, upload)
                    Assert.Equal(firmware, IO.File.ReadAllBytes(Path.Combine(unit.Folder, "firmware.bin")))
                    ' The port is closed once the update ends.
                    Assert.False(frm.ComPort.IsOpen)

                    ' "Yes" answers the confirmation that the End button raises.
                    UiThread.Answer("Yes")
                    frm.MaintenacePanel.btnEnd.PerformClick()
                    UiThread.Pump()
                    Assert.True(frm.IsDisposed OrElse Not frm.Visible)
                End Sub)
        End Using
    End Sub

    <Fact>
    Sub AFirmwareUpdateThatTheUnitStopsAnsweringEndsInATimeout()
        Using unit As New Sample.Unit(Sample.Image(Sample.Table()), "--silent 46")
            UiThread.Run(
                Sub()
                    Using frm As New VeltalorMainForm(True)
                        frm.Show()
                        UiThread.Pump()
                        Dim upload As String = Path.Combine(unit.Folder, "PMD47C_fw.bin")
                        IO.File.WriteAllBytes(upload, New Byte() {6, &HA0, 9, 0}.Concat(New Byte(299) {}).ToArray())
                        ' This handler clicks OK only on a box that shows the timeout error text.
                        ' Any other box is left unanswered and would leave an answer pending.
                        UiThread.Answer(Function(f) f.Controls.Cast(Of Control)().Any(Function(c) c.Text.Contains("タイムアウトエラー")) AndAlso UiThread.ClickButton(f, "OK"))
                        Execute(frm, Briveto.Core.My.Resources.ID_COMBO_CP_PMD47C, Briveto.Core.My.Resources.ID_COMBO_WORK_FIRMWARE_UPLOAD, upload)
                        ' Zero pending shows the timeout box came up and was answered.
                        Assert.Equal(0, UiThread.Pending)
                        ' No firmware.bin in the unit's folder means the unit did not take the
                        ' upload.
                        Assert.False(IO.File.Exists(Path.Combine(unit.Folder, "firmware.bin")))
                    End Using
                End Sub)
        End Using
    End Sub

    <Fact>
    Sub AUnitBelowTheSupportedVersionGetsNoImage()
        Dim image As Byte() = Sample.Image(Sample.Table())
        Using unit As New Sample.Unit(image, "--version PMD47C\,0269")
            UiThread.Run(
                Sub()
                    Using frm As New VeltalorMainForm(True)
                        frm.Show()
                        UiThread.Pump()
                        Dim upload As String = Path.Combine(unit.Folder, "PMD47C_new.bin")
                        IO.File.WriteAllBytes(upload, image)
                        UiThread.Answer("OK")
                        Execute(frm, Briveto.Core.My.Resources.ID_COMBO_CP_PMD47C, Briveto.Core.My.Resources.ID_COMBO_WORK_DATA_UPLOAD, upload)
                        ' one box, the unsupported unit's; the unit was asked its version and got nothing more
                        Assert.Single(UiThread.Shown)
                        Assert.Contains("version", unit.Log())
                        ' No log line starts with "receive", so the image was not sent.
                        Assert.DoesNotContain(unit.Log(), Function(l) l.StartsWith("receive"))
                    End Using
                End Sub)
        End Using
    End Sub
End Class
