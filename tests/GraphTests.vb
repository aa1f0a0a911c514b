Imports System.Drawing.Printing

Public Class GraphTests
    ''' <summary>The history the graph tests draw from: the sample unit's image, converted and merged as a download does.</summary>
    Private Shared Sub LoadHistory(ByVal logic As MainFormLogic)
        ' A new middle-file table receives the converted sample image, and the conversion must
        ' succeed before there is anything to merge.
        Dim mf1 As New basMainTable.NewMiddleFile1_tbl
        Assert.True(basConvert3.ConvertEcoData(Sample.Image(Sample.Table()), mf1))
        ' The merge goes into the form logic's own history table, which is initialized first, so
        ' the graphs drawn afterwards read this sample merge from frm.FormLogic.MF2.
        logic.MF2.Initialize()
        Assert.True(basConvert3.MergeEcoData(mf1, logic.MF2))
    End Sub

    ''' <summary>The screen's pixels of a control, as the user sees them.</summary>
    Private Shared Function Shot(ByVal c As Control) As Bitmap
        ' The bitmap is the control's size, so GetPixel coordinates on the result count from the
        ' control's top-left corner.
        Dim bmp As New Bitmap(c.Width, c.Height)
        Using g As Graphics = Graphics.FromImage(bmp)
            ' CopyFromScreen reads what the screen shows, so the control must be shown, painted
            ' and uncovered when this runs; a window over it would change the pixels.
            g.CopyFromScreen(c.PointToScreen(Point.Empty), Point.Empty, c.Size)
        End Using
        Return bmp
    End Function

    ''' <summary>
    ''' A download today, so that the power tab and the update ask nothing, and no graph condition
    ''' saved by an earlier run.
    ''' </summary>
    Private Shared Sub DownloadedToday()
        ' Passing False lets this run when no condition has been saved yet. Keys under "VB and VBA
        ' Program Settings" are where VB's SaveSetting and GetSetting keep their values.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\VB and VBA Program Settings\BRIVETO\GRAPH", False)
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\VB and VBA Program Settings\BRIVETO\LASTDOWNLOAD")
            ' Today's date goes in with the current culture's short date pattern "d", so the last
            ' download is the run's own day whenever the test runs.
            key.SetValue("EEPROMLastDownload", Date.Today.ToString("d"))
        End Using
    End Sub

    ''' <summary>
    ''' Sets graph kind, year and month as a user would, then clicks update and pumps, so the redraw
    ''' and any box it raises are finished before the caller asserts.
    ''' </summary>
    Private Shared Sub Draw(ByVal panel As ucElectric, ByVal kind As Integer, ByVal year As String, ByVal month As Integer)
        With panel
            .cmbGraphKind.SelectedIndex = kind
            .cmbGraphYear.SelectedItem = year
            .chkMonthAppoint.Checked = month > 0
            ' With month 0 the month check is cleared and the month combo is left as it stands,
            ' which gives a whole-year graph.
            If month > 0 Then .cmbGraphMonth.SelectedIndex = month
            .btnGraphUpdate.PerformClick()
        End With
        UiThread.Pump()
    End Sub

    ''' <summary>
    ''' Draws four graphs from the merged sample, then opens a second form to check that it starts
    ''' on the last drawn condition; the GRAPH key removed by DownloadedToday means that condition
    ''' can only come from this run.
    ''' </summary>
    <Fact>
    Sub GraphsOfAYearAndOfAMonthFromTheHistoryAndTheConditionsComeBack()
        DownloadedToday()
        UiThread.Run(
            Sub()
                ' False opens the form in its ordinary mode, with the power management tab; the
                ' maintenance tests pass True.
                Using frm As New VeltalorMainForm(False)
                    frm.Show()
                    UiThread.Pump()
                    frm.PowerManagementButton.PerformClick()
                    ' The history is loaded after the tab opens and before the first draw.
                    LoadHistory(frm.FormLogic)
                    Dim panel As ucElectric = frm.PowerManagementPanel
                    ' Kind 0 for 2024 with no month gives a year graph of generation and of
                    ' consumption against the goal, in kWh.
                    Draw(panel, 0, "2024年", 0)
                    Assert.Equal("発電　45,000kWh", panel.lblHatuden.Text)
                    Assert.Equal("消費／目標　63,000kWh／5,400kWh", panel.lblTassei.Text)
                    ' Kind 2 shows sold and bought energy in kWh.
                    Draw(panel, 2, "2024年", 0)
                    Assert.Equal("売電／買電　4,500kWh／22,500kWh", panel.lblTassei.Text)
                    ' Queued before the next draw: the kind 3 month graph raises a box, and this
                    ' answer clicks its OK.
                    UiThread.Answer("OK")
                    Draw(panel, 3, "2024年", 10)
                    Assert.Equal("売電／買電　5,865円／70,265円", panel.lblTassei.Text)
                    ' Kind 1 is consumption against the goal in yen. It is drawn last, so it is
                    ' the condition the second form must show.
                    Draw(panel, 1, "2024年", 10)
                    Assert.Equal("消費／目標　88,665円／10,323円", panel.lblTassei.Text)
                End Using
                ' the next start shows what was drawn last
                Using frm As New VeltalorMainForm(False)
                    frm.Show()
                    UiThread.Pump()
                    With frm.PowerManagementPanel
                        Assert.Equal("2024年", .cmbGraphYear.Text)
                        ' Month index 10 and kind 1 are exactly what the last Draw call set.
                        Assert.Equal(10, .cmbGraphMonth.SelectedIndex)
                        Assert.Equal(1, .cmbGraphKind.SelectedIndex)
                        Assert.True(.chkMonthAppoint.Checked)
                    End With
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' Draws the October 2024 day graph and checks the first bar's pixel before and after
    ''' scrolling. It then prints into memory and checks there is one landscape page and the
    ''' document name.
    ''' </summary>
    <Fact>
    Sub ADailyGraphScrollsAndPrintsOnALandscapePage()
        DownloadedToday()
        UiThread.Run(
            Sub()
                Using frm As New VeltalorMainForm(False)
                    frm.Show()
                    UiThread.Pump()
                    frm.PowerManagementButton.PerformClick()
                    LoadHistory(frm.FormLogic)
                    Dim panel As ucElectric = frm.PowerManagementPanel
                    Draw(panel, 0, "2024年", 10)
                    ' day 1's bar stands at the plot's left edge until the graph scrolls past it
                    Dim barAt As New Point(60 + 20, 55)
                    Assert.Equal(Color.Orange.ToArgb(), Shot(panel.pbxGraph).GetPixel(barAt.X, barAt.Y).ToArgb())
                    ' Refresh repaints at once and Pump handles what is left, so the second Shot
                    ' sees the scrolled graph.
                    panel.barHScrollGraph.Value = 12
                    panel.pbxGraph.Refresh()
                    UiThread.Pump()
                    Assert.NotEqual(Color.Orange.ToArgb(), Shot(panel.pbxGraph).GetPixel(barAt.X, barAt.Y).ToArgb())

                    ' DrawGraph returns True when the printer graph can be built; the empty-year
                    ' test shows it returning False.
                    Assert.True(panel.DrawGraph(basGraphDraw.GraphDrawTarget.Printer))
                    ' A PreviewPrintController renders the pages into memory instead of sending
                    ' them to a printer, so GetPreviewPageInfo can count them.
                    Dim preview As New PreviewPrintController()
                    panel.pdGraph.PrintController = preview
                    ' The handler clicks OK if the box has it and Print otherwise, so one queued
                    ' answer covers either box that printing may raise.
                    UiThread.Answer(Function(f) UiThread.ClickButton(f, "OK") OrElse UiThread.ClickButton(f, "Print"))
                    panel.btnPrint.PerformClick()
                    Dim pages As PreviewPageInfo() = preview.GetPreviewPageInfo()
                    ' If the page count is wrong, the failure message joins what UiThread.Shown
                    ' recorded, to show which boxes came up instead.
                    Assert.True(pages.Length = 1, String.Join(" / ", UiThread.Shown))
                    Assert.True(panel.pdGraph.DefaultPageSettings.Landscape)
                    ' The document name is the title resource followed by the year and month of
                    ' the graph that was printed.
                    Assert.Equal(Briveto.Core.My.Resources.ID_GRAPH_TITLE1 & "2024年10月", panel.pdGraph.DocumentName)
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' Checks that Cancel in the goal dialog leaves the condition unchanged and OK stores what was
    ''' typed. It then checks that the next update uses the new values and that a yen goal too large
    ''' for the kWh box is shown as 9999.
    ''' </summary>
    <Fact>
    Sub SettingsOkKeepsWhatWasTypedAndCancelDropsIt()
        DownloadedToday()
        UiThread.Run(
            Sub()
                Using frm As New VeltalorMainForm(False)
                    frm.Show()
                    UiThread.Pump()
                    frm.PowerManagementButton.PerformClick()
                    LoadHistory(frm.FormLogic)
                    Dim cond As GraphCondition = frm.FormLogic.GraphCondition
                    ' Selects electric-value goals, turns lump set off, types 100 into month box
                    ' 10 and 30 as the unit price, then clicks the named button. It returns
                    ' ClickButton's result, so the Answer handler reports whether it handled the
                    ' form.
                    Dim typing As Func(Of Form, String, Boolean) =
                        Function(f, button)
                            With CType(f, frmGoalSetting)
                                .ucGoalValue.optElectricValue.Checked = True
                                .ucGoalValue.chkLumpSet.Checked = False
                                .ucGoalValue.txtElectricValue(10).Text = "100"
                                .ucElectricCost.txtUseElectricCost.Text = "30"
                            End With
                            Return UiThread.ClickButton(f, button)
                        End Function
                    UiThread.Answer(Function(f) typing(f, "キャンセル"))
                    frm.PowerManagementPanel.btnSetting.PerformClick()
                    Assert.NotEqual(100, cond.TargetEnergy(10))
                    ' No pending answer means the dialog did open and the typing ran before Cancel
                    ' was clicked.
                    Assert.Equal(0, UiThread.Pending)

                    ' The dialog's OK button is labelled in full-width letters, unlike the plain
                    ' "OK" of the message boxes.
                    UiThread.Answer(Function(f) typing(f, "ＯＫ"))
                    frm.PowerManagementPanel.btnSetting.PerformClick()
                    Assert.Equal(100, cond.TargetEnergy(10))
                    Assert.Equal(30, cond.ConsumeCost)
                    Assert.True(cond.SetElectricTargetValue)

                    ' the goal line and the yen follow at the next update
                    Draw(frm.PowerManagementPanel, 0, "2024年", 10)
                    ' The yen label below is this consumption times the typed price: 3,855 kWh ×
                    ' 30 = 115,650 yen.
                    Assert.Equal("消費／目標　3,855kWh／93kWh", frm.PowerManagementPanel.lblTassei.Text)
                    UiThread.Answer("OK")
                    Draw(frm.PowerManagementPanel, 1, "2024年", 10)
                    Assert.Equal("消費／目標　115,650円／2,976円", frm.PowerManagementPanel.lblTassei.Text)

                    ' yen goals turned into kWh at a lower price stay within the four-digit box
                    Dim kWh As String = Nothing
                    ' In yen mode a goal of 270000 yen at 1 yen per kWh comes to 270000 kWh, which
                    ' is more than four digits. The shown kWh text is captured before Cancel, so
                    ' nothing is stored.
                    UiThread.Answer(Function(f)
                                        With CType(f, frmGoalSetting)
                                            .ucGoalValue.optMoneyValue.Checked = True
                                            .ucGoalValue.txtElectricCost(1).Text = "270000"
                                            .ucElectricCost.txtUseElectricCost.Text = "1"
                                            kWh = .ucGoalValue.txtElectricValue(1).Text
                                        End With
                                        Return UiThread.ClickButton(f, "キャンセル")
                                    End Function)
                    frm.PowerManagementPanel.btnSetting.PerformClick()
                    Assert.Equal("9999", kWh)
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' The combo's last years draw; so does a year while some of its months are still marked
    ''' empty (FF FF), and not once all twelve are.
    ''' </summary>
    <Fact>
    Sub TheLastYearsOfTheComboAndYearsWithEmptyMonthsDraw()
        ' No history is loaded in this test. The draws read whatever MF2 the form holds, changed
        ' directly below.
        DownloadedToday()
        UiThread.Run(
            Sub()
                Using frm As New VeltalorMainForm(False)
                    frm.Show()
                    UiThread.Pump()
                    frm.PowerManagementButton.PerformClick()
                    Dim panel As ucElectric = frm.PowerManagementPanel
                    panel.cmbGraphYear.SelectedItem = "2050年"
                    panel.chkMonthAppoint.Checked = True
                    ' Month index 12 on the last year in the combo checks the far end of both
                    ' combos; the next draw repeats it for the whole year.
                    panel.cmbGraphMonth.SelectedIndex = 12
                    Assert.True(panel.DrawGraph(basGraphDraw.GraphDrawTarget.Screen))
                    panel.chkMonthAppoint.Checked = False
                    Assert.True(panel.DrawGraph(basGraphDraw.GraphDrawTarget.Screen))

                    panel.cmbGraphYear.SelectedItem = "2024年"
                    For m As Integer = 0 To 10
                        ' Slot 24 is 2024, as in the merge tests. Months 0 to 10 are marked empty
                        ' here, leaving index 11 with data, so the next draw still succeeds.
                        frm.FormLogic.MF2.YearData1year(24).YearData1year(m).Years = New Byte() {&HFF, &HFF}
                    Next
                    Assert.True(panel.DrawGraph(basGraphDraw.GraphDrawTarget.Screen))
                    frm.FormLogic.MF2.YearData1year(24).YearData1year(11).Years = New Byte() {&HFF, &HFF}
                    ' Once all twelve months of 2024 are marked empty, DrawGraph returns False.
                    Assert.False(panel.DrawGraph(basGraphDraw.GraphDrawTarget.Screen))
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' A worked example without the form. The maximum over the scale is 11560 / 2890 = 4, so zero
    ''' sits 4 GeoScale below the graph's top, and the graph is 10 GeoScale high.
    ''' </summary>
    <Fact>
    Sub ZeroLiesBelowTheTopLineByTheMaximumOverTheScale()
        Dim gd As New basGraphDraw.GraphData With {.Count = 31, .MaximumValue = 11560, .Scale = 2890}
        Dim gp As New basGraphDraw.GraphParameters
        Using f As New Font("Arial", 12)
            ' The screen target gives 40 per item for 31 items.
            basGraphDraw.CreateGraphParameter(basGraphDraw.GraphDrawTarget.Screen, gd, f, gp)
            Assert.Equal(gp.GraphRect.Top + 4 * gp.GeoScale, gp.ZeroY)
            Assert.Equal(10 * gp.GeoScale, gp.GraphRect.Height)
            Assert.Equal(40, gp.ItemWidth)
            ' The same gp is filled again for the printer. The zero line keeps its place, and 31
            ' items from the left edge must end at 1800 or less.
            basGraphDraw.CreateGraphParameter(basGraphDraw.GraphDrawTarget.Printer, gd, f, gp)
            Assert.Equal(gp.GraphRect.Top + 4 * gp.GeoScale, gp.ZeroY)
            Assert.True(gp.GraphRect.Left + 31 * gp.ItemWidth <= 1800)
        End Using
    End Sub
End Class
