Imports System.Drawing.Imaging

''' <summary>
''' Each test picks a generated picture through the program's file dialog, answered by Choose, and
''' checks what the picture tab shows, saves or sends.
''' </summary>
Public Class WallpaperTests
    ''' <summary>
    ''' Answers a file dialog as a user would: types the name and presses its button, again every
    ''' second while the dialog stays up (a click before it is ready is lost).
    ''' </summary>
    Private Shared Function Choose(ByVal path As String) As Func(Of Form, Boolean)
        Dim ticks As Integer = 0
        Return Function(f)
                   ticks += 1
                   ' The timer ticks every 100 ms, so the name is entered on ticks 2, 12, 22 and
                   ' so on: about 200 ms after the dialog appears and then once a second.
                   If ticks Mod 10 <> 2 Then Return False
                   ' The file-name box is the first drop-down ComboBox found depth first in the
                   ' dialog's control tree.
                   Dim box As ComboBox = Controls(f).OfType(Of ComboBox)().FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                   If box Is Nothing Then Return False
                   box.Text = path
                   ' Trying Open first and then Save lets one helper serve both kinds of file
                   ' dialog.
                   If Not UiThread.ClickButton(f, "Open") Then UiThread.ClickButton(f, "Save")
                   ' This always returns False, so the handling stays attached until the dialog
                   ' closes and UiThread's VisibleChanged hook drops it.
                   Return False
               End Function
    End Function

    Private Shared Function Controls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(Controls(c)))
    End Function

    ''' <summary>A 640×240 picture, left half red and right half blue, in the given format.</summary>
    Private Shared Function Picture(ByVal folder As String, ByVal ext As String, ByVal format As ImageFormat) As String
        Dim file As String = Path.Combine(folder, "wall." & ext)
        Using bmp As New Bitmap(640, 240), g As Graphics = Graphics.FromImage(bmp)
            g.FillRectangle(Brushes.Red, 0, 0, 320, 240)
            g.FillRectangle(Brushes.Blue, 320, 0, 320, 240)
            bmp.Save(file, format)
        End Using
        Return file
    End Function

    Private Shared Function Folder() As String
        ' A fresh folder per test keeps fixed names such as wall.bmp and copy.bmp apart from files
        ' left by earlier runs.
        Dim dir As String = Path.Combine(Path.GetTempPath(), "wall-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    Private Shared ReadOnly Property TempAsset As String
        Get
            ' This is the converted picture the program writes to its working folder; the tests
            ' compare it with what the unit receives.
            Return basUtil.Combine(basUtil.WorkingDirectory, Briveto.Core.My.Resources.ID_FILENAME_TEMP)
        End Get
    End Property

    <Fact>
    Sub APictureIsFittedReducedAndShownAndItsOverlaysCycle()
        Dim dir As String = Folder()
        UiThread.Run(
            Sub()
                UiThread.Answer("OK")
                Using frm As New VeltalorMainForm(False)
                    frm.Show()
                    UiThread.Pump()
                    UiThread.Answer("OK")
                    frm.PictureChangeButton.PerformClick()
                    Dim panel As ucPicture = frm.PictureChangePanel
                    For Each kind In {Tuple.Create("bmp", ImageFormat.Bmp), Tuple.Create("gif", ImageFormat.Gif), Tuple.Create("jpg", ImageFormat.Jpeg)}
                        Dim file As String = Picture(dir, kind.Item1, kind.Item2)
                        UiThread.Answer(Choose(file))
                        ' No declines the question that follows the choice. The next test answers
                        ' Yes there and gets a save dialog.
                        UiThread.Answer("No")
                        panel.ReferImage()
                        Assert.Equal(0, UiThread.Pending)
                        Assert.Equal(file, panel.txtReferenceWPaper.Text)
                        Dim shown As Bitmap = CType(panel.picTarget.BackgroundImage, Bitmap)
                        ' Fitting 640×240 into 320×240 scales by min(320/640, 240/240) = 0.5,
                        ' giving 320×120 at rows 60 to 179, with red at columns 0 to 159 and blue
                        ' at 160 to 319.
                        Assert.Equal(New Size(320, 240), shown.Size)
                        Assert.Equal(PixelFormat.Format8bppIndexed, shown.PixelFormat)
                        ' fitted on white: 320×120 in the middle
                        Assert.Equal(Color.White.ToArgb(), shown.GetPixel(10, 30).ToArgb())
                        ' The preview is 8-bit indexed, so its colours are palette approximations;
                        ' thresholds are used instead of exact red and blue.
                        Assert.True(shown.GetPixel(10, 120).R > 200 AndAlso shown.GetPixel(10, 120).B < 60)
                        Assert.True(shown.GetPixel(300, 120).B > 200 AndAlso shown.GetPixel(300, 120).R < 60)
                        ' the file for the unit is the OS/2 bitmap: 12-byte header, 8 bits
                        Dim os2 As Byte() = IO.File.ReadAllBytes(TempAsset)
                        ' Offset 14 holds the info header's size, which is 12 for the OS/2 core
                        ' header. Its bit count follows size, width, height and planes, at 14 + 4
                        ' + 2 + 2 + 2 = 24.
                        Assert.Equal(12, BitConverter.ToInt32(os2, 14))
                        Assert.Equal(8, BitConverter.ToInt16(os2, 24))
                    Next

                    ' mPreviewState is private and read by reflection, so renaming it fails this
                    ' test.
                    Dim state As Reflection.FieldInfo = GetType(ucPicture).GetField("mPreviewState", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    Dim seen As New List(Of String)
                    ' OnClick is protected; invoking it raises the picture box's Click as a user's
                    ' click would.
                    Dim click As Reflection.MethodInfo = GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    For i As Integer = 1 To 4
                        click.Invoke(panel.picTarget, {EventArgs.Empty})
                        seen.Add(state.GetValue(panel).ToString())
                    Next
                    ' Four clicks go through the three overlays and back to Normal, matched
                    ' against the state's ToString names.
                    Assert.Equal({"OverlayPowerGraph", "OverlaySystemMap", "OverlayBanner", "Normal"}, seen)

                    ' another kind of file is refused and the preview stays
                    Dim other As String = Path.Combine(dir, "wall.png")
                    ' wall.png holds BMP bytes, so only its name marks it as another kind.
                    IO.File.Copy(Path.Combine(dir, "wall.bmp"), other)
                    UiThread.Answer(Choose(other))
                    UiThread.Answer("OK")
                    panel.ReferImage()
                    Assert.Equal(0, UiThread.Pending)
                    Assert.Equal(Path.Combine(dir, "wall.jpg"), panel.txtReferenceWPaper.Text)
                End Using
            End Sub)
    End Sub

    <Fact>
    Sub ASavedCopyIsReadOnlyAndSavingOverItAsksFirst()
        Dim dir As String = Folder()
        Dim copy As String = Path.Combine(dir, "copy.bmp")
        UiThread.Run(
            Sub()
                UiThread.Answer("OK")
                Using frm As New VeltalorMainForm(False)
                    frm.Show()
                    UiThread.Pump()
                    UiThread.Answer("OK")
                    frm.PictureChangeButton.PerformClick()
                    Dim file As String = Picture(dir, "bmp", ImageFormat.Bmp)
                    ' The second pass saves over the read-only copy left by the first.
                    For Each again As Boolean In {False, True}
                        UiThread.Answer(Choose(file))
                        ' Yes accepts the question after the choice, which opens the save dialog
                        ' answered by Choose(copy).
                        UiThread.Answer("Yes")
                        UiThread.Answer(Choose(copy))
                        If again Then
                            ' the file dialog's own question, then the program's about the read-only copy
                            UiThread.Answer("OK")
                            UiThread.Answer("Yes")
                        End If
                        frm.PictureChangePanel.ReferImage()
                        Assert.Equal(0, UiThread.Pending)
                        ' The copy is read-only after each pass, so the second pass also shows
                        ' that overwriting it succeeds once confirmed.
                        Assert.True(IO.File.GetAttributes(copy).HasFlag(FileAttributes.ReadOnly))
                        Using saved As Drawing.Image = Drawing.Image.FromFile(copy)
                            Assert.Equal(New Size(320, 240), saved.Size)
                        End Using
                    Next
                End Using
            End Sub)
    End Sub

    <Fact>
    Sub TheReducedPictureIsWrittenToTheChosenSlot()
        Dim dir As String = Folder()
        Using unit As New Sample.Unit(Sample.Image(Sample.Table()))
            UiThread.Run(
                Sub()
                    Using frm As New VeltalorMainForm(False)
                        frm.Show()
                        UiThread.Pump()
                        frm.PictureChangeButton.PerformClick()
                        Dim panel As ucPicture = frm.PictureChangePanel
                        UiThread.Answer(Choose(Picture(dir, "jpg", ImageFormat.Jpeg)))
                        UiThread.Answer("No")
                        panel.ReferImage()

                        ' no slot chosen: the code says so and sends nothing
                        UiThread.Answer("OK")
                        panel.btnStartChgPicture.PerformClick()
                        Assert.Equal(0, UiThread.Pending)

                        ' Index 2 makes the unit store the picture as picture2.bmp, which is
                        ' checked below.
                        panel.cmbWPaperNo.SelectedIndex = 2
                        Assert.True(panel.lblUseSlideMode.Visible)
                        UiThread.Answer("OK")
                        panel.btnStartChgPicture.PerformClick()
                        Assert.Equal(0, UiThread.Pending)
                        ' The unit received exactly the bytes of the converted file.
                        Assert.Equal(IO.File.ReadAllBytes(TempAsset), IO.File.ReadAllBytes(Path.Combine(unit.Folder, "picture2.bmp")))
                        Assert.True(frm.ComPort.IsOpen)
                        Assert.Equal("thumbnail show", unit.Log().Last())
                    End Using
                End Sub)
        End Using
    End Sub

    <Fact>
    Sub APictureIsFittedKeepingItsShape()
        Dim box As New Rectangle(0, 0, 320, 240)
        ' 640×240 scales by min(320/640, 240/240) = 0.5 to 320×120, centred at y = (240 − 120) / 2
        ' = 60.
        Assert.Equal(New Rectangle(0, 60, 320, 120), basUtil.GetDrawRect(box, New Size(640, 240), False))
        ' With False, a picture smaller than the box keeps its size: 100×50 sits at ((320 − 100) /
        ' 2, (240 − 50) / 2) = (110, 95).
        Assert.Equal(New Rectangle(110, 95, 100, 50), basUtil.GetDrawRect(box, New Size(100, 50), False))
        ' With True it is enlarged by min(3.2, 4.8) = 3.2 to 320×160, at y = 40.
        Assert.Equal(New Rectangle(0, 40, 320, 160), basUtil.GetDrawRect(box, New Size(100, 50), True))
        ' 400×600 scales by min(0.8, 0.4) = 0.4 to 160×240, centred at x = 80.
        Assert.Equal(New Rectangle(80, 0, 160, 240), basUtil.GetDrawRect(box, New Size(400, 600), False))
    End Sub
End Class
