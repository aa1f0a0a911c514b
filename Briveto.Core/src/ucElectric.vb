' A user control that renders an electricity graph for the selected year or month, both on screen
' and as a printout, and keeps the chosen graph condition on the main form's logic object.
' GraphUpdate checks data freshness, calls DrawGraph and then saves the condition. DrawGraph asks
' basGraphDraw to build the data, parameters, axes, bars and legend. For the screen, it keeps
' separate axis and bar bitmaps that pbxGraph_Paint combines at the scroll offset. For printing,
' it draws a single large bitmap that pdGraph_PrintPage later scales to the page, so
' DrawGraph(Printer) must run before Print.
Imports System.Text
Imports System.Drawing.Drawing2D

Public Class ucElectric

#Region "フィールド変数"
  ' グラフ作成用
  Private imgAxes As Image = Nothing
  Private imgBars As Image = Nothing
  ''' <summary>
  ''' Handed to pbxLegends, which owns it afterwards; the next screen draw disposes it through
  ''' pbxLegends.Image.
  ''' </summary>
  Private imgLegend As Image = Nothing
  ''' <summary>
  ''' Kept between DrawGraph(Printer) and pdGraph_PrintPage, which reads it without a null check.
  ''' </summary>
  Private imgPrint As Image = Nothing
  ''' <summary>
  ''' Copies of the last screen GraphParameters, kept so the Paint handler can place and key the bar
  ''' bitmap without rebuilding parameters.
  ''' </summary>
  Private mKeyColor As Color
  Private mGraphRect As Rectangle
  Private mItemWidth As Integer

#End Region

  Public Sub New()
    InitializeComponent()
    ' The graph box has no Handles clause, so its Paint handler is attached here.
    AddHandler Me.pbxGraph.Paint, AddressOf Me.pbxGraph_Paint
  End Sub

#Region "特性"
  Private ReadOnly Property MainForm() As IVeltalorMainForm
    Get
      ' This is Nothing when the control has no parent form or the form does not implement
      ' IVeltalorMainForm.
      Return TryCast(Me.ParentForm, IVeltalorMainForm)
    End Get
  End Property

  ''' <summary>
  ''' Returns Nothing while the control is not hosted on a main form. This is why the selection
  ''' event handlers test it before writing the condition.
  ''' </summary>
  Private ReadOnly Property MainFormLogic() As MainFormLogic
    Get
      If MainForm Is Nothing Then
        Return Nothing
      Else
        Return MainForm.FormLogic
      End If
    End Get
  End Property

#End Region

#Region "メソッド(Private)"
  ''' <summary>
  ''' Returns False only when the selection has no data for it. "No year" and "no month" selections
  ''' return True and are left to the drawing code.
  ''' </summary>
  Private Function CheckDrawCondition() As Boolean
    Dim monthIndex As Integer
    ' メイングラフを描画できるかチェック
    Dim yearSlot As Integer
    ' The year index is offset by 4 to index the MF2 year tables (year - 2000); for 2005 (index 1)
    ' this gives 5.
    yearSlot = Me.cmbGraphYear.SelectedIndex + 4
    ' Month combobox index 1 is the first month, so it maps to table slot 0; index 0 (no month)
    ' gives -1.
    monthIndex = Me.cmbGraphMonth.SelectedIndex - 1

    ' 更新モード: 指定なし、なにもしない
    If Me.cmbGraphYear.SelectedIndex = 0 Then
      Return True
    End If

    ' 更新モード:選択 年月指定
    If Me.chkMonthAppoint.Checked AndAlso monthIndex = -1 Then
      Return True
    End If

    ' 年と月に合ったデータがあるならば
    If Me.chkMonthAppoint.Checked Then
      ' If MainFormLogic is Nothing, this With block throws. DrawGraph's Catch then turns the
      ' exception into False.
      With Me.MainFormLogic
        ' 年月指定がある場合
        If .MF2.YearData1day(yearSlot).YearData1Day(monthIndex).Days(0) = &HFF AndAlso .MF2.YearData1day(yearSlot).YearData1Day(monthIndex).Days(1) = &HFF Then
          Return False
        End If
      End With
    Else
      With Me.MainFormLogic
        ' In yearly mode, one month with data is enough to draw the year.
        For month As Integer = 0 To 11
          If Not (.MF2.YearData1year(yearSlot).YearData1year(month).Years(0) = &HFF AndAlso .MF2.YearData1year(yearSlot).YearData1year(month).Years(1) = &HFF) Then
            Return True
          End If
        Next
        Return False
      End With
    End If
    Return True
  End Function

  ''' <summary>
  ''' Builds the graph for either the screen or the printer and returns False on any failed step or
  ''' exception. Screen output goes into the fields and labels; printer output goes into imgPrint.
  ''' </summary>
  Friend Function DrawGraph(ByVal iTarget As basGraphDraw.GraphDrawTarget) As Boolean
    Dim graphData As New basGraphDraw.GraphData
    Dim graphParams As New basGraphDraw.GraphParameters

    Try
      If Not CheckDrawCondition() Then
        ' 更新モード:選択 年月指定 で、その年月の指定がデータ上なし
        Return False
      End If

      '*** グラフデータ作成
      Call basGraphDraw.CreateGraphData(Me.MainFormLogic.GraphCondition, Me.MainFormLogic.MF2, graphData)

      ' 描画に必要なパラメタ作成
      Call basGraphDraw.CreateGraphParameter(iTarget, graphData, Me.Font, graphParams)

      If iTarget = basGraphDraw.GraphDrawTarget.Screen Then
        If imgAxes IsNot Nothing Then imgAxes.Dispose()
        If imgBars IsNot Nothing Then imgBars.Dispose()
        ' Bar bitmap width is 40 pixels per data item. For example, 31 items give 1240 pixels,
        ' wider than the 600-pixel axes, so the scroll bar picks which part shows.
        imgAxes = New Bitmap(600, 240)
        imgBars = New Bitmap(40 * graphData.Count, 240)
        ' imgLegend is not disposed here; the previous legend is disposed below through
        ' pbxLegends.Image, just before the new one replaces it.
        imgLegend = New Bitmap(100, 100)

        mGraphRect = graphParams.GraphRect
        mItemWidth = graphParams.ItemWidth
        mKeyColor = graphParams.GraphKeyColor

        '*** 軸作成
        Using grAxes As Graphics = Graphics.FromImage(imgAxes)
          grAxes.Clear(graphParams.GraphBackColor)
          If Not basGraphDraw.DrawAxes(grAxes, graphData, graphParams) Then
            Return False
          End If
        End Using

        '*** 棒作成
        Using grBars As Graphics = Graphics.FromImage(imgBars)
          ' The bar background is filled with the key color so pbxGraph_Paint can make it
          ' transparent over the axes.
          grBars.Clear(graphParams.GraphKeyColor)
          If Not basGraphDraw.DrawBars(grBars, graphData, graphParams) Then
            Return False
          End If
        End Using

        '*** 凡例作成
        Using grLegend As Graphics = Graphics.FromImage(imgLegend)
          grLegend.Clear(graphParams.GraphBackColor)
          If Not basGraphDraw.DrawLegend(grLegend, graphData, graphParams) Then
            Return False
          End If
        End Using

        '*** イメージ反映
        ' 軸はハコのpbxのPaintイベント
        Me.pbxGraph.Invalidate()  ' 軸
        ' Dispose the old picture before assigning the new one; once the reference is overwritten,
        ' the old bitmap would no longer be reachable here.
        If Me.pbxLegends.Image IsNot Nothing Then Me.pbxLegends.Image.Dispose()
        Me.pbxLegends.Image = imgLegend ' 凡例

        '******************************************************************************
        '** 追加項目 20091113 - s
        '******************************************************************************
        '*** 文字反映

        Select Case graphData.Kind
          ' Kinds 0 and 1 show the upward total and the downward total against the goal. Kind 2
          ' shows the upward total plus the UriKai pair. Kind 3 hides lblHatuden. Any other Kind
          ' leaves the labels unchanged.
          Case 0, 1 ' 発電・消費電力量／発電・消費  金額
            Me.ap.AchievementIndexName = "省エネ達成度"
            Me.ap.Ratio = graphData.AchievementRatio
            Me.ap.Achieved = graphData.Achieved
            Me.lblHatuden.Visible = True
            Me.lblHatuden.Text = String.Format("発電　{0:N0}{1}", graphData.UpwardTotal, graphData.Unit)
            Me.lblTassei.Text = String.Format("消費／目標　{0:N0}{2}／{1:N0}{2}", graphData.DownwardTotal, graphData.GoalTotal, graphData.Unit)
          Case 2 ' 売電・買電電力量
            Me.ap.AchievementIndexName = "発電売電比率"
            Me.ap.Ratio = graphData.AchievementRatio
            Me.ap.Achieved = graphData.Achieved
            Me.lblHatuden.Visible = True
            Me.lblHatuden.Text = String.Format("発電　{0:N0}{1}", graphData.UpwardTotal, graphData.Unit)
            Me.lblTassei.Text = String.Format("売電／買電　{0:N0}{2}／{1:N0}{2}", graphData.UpwardTotalUriKai, graphData.DownwardTotalUriKai, graphData.Unit)
          Case 3 ' 売電・買電　金額
            Me.ap.AchievementIndexName = "発電売電比率"
            Me.ap.Ratio = graphData.AchievementRatio
            Me.ap.Achieved = graphData.Achieved
            Me.lblHatuden.Visible = False
            Me.lblTassei.Text = String.Format("売電／買電　{0:N0}{2}／{1:N0}{2}", graphData.UpwardTotalUriKai, graphData.DownwardTotalUriKai, graphData.Unit)
        End Select
        '******************************************************************************
        '** 追加項目 20091113 - e
        '******************************************************************************

      Else

        ' イメージ作成
        If imgPrint IsNot Nothing Then imgPrint.Dispose()
        ' The printer image is one 2100x720 bitmap; pdGraph_PrintPage scales it down to the page.
        imgPrint = New Bitmap(2100, 720)

        '*** イメージに描画
        Using grPrint As Graphics = Graphics.FromImage(imgPrint)
          grPrint.Clear(graphParams.GraphBackColor)

          '*** 軸作成
          If Not basGraphDraw.DrawAxes(grPrint, graphData, graphParams) Then
            Return False
          End If

          '*** 棒作成
          '※構造化してるのにグラフの描画処理が外から見えてるとやりにくいので、座標の受け渡しで
          ' 対応する。
          Dim scale As System.Drawing.Drawing2D.GraphicsContainer = grPrint.BeginContainer()
          Try
            grPrint.TranslateTransform(graphParams.GraphRect.Left, 0)
            If Not basGraphDraw.DrawBars(grPrint, graphData, graphParams) Then
              Return False
            End If
          Finally
            grPrint.EndContainer(scale)
          End Try
          Dim rect As New Rectangle(1800, 200, 200, 200)
          ' The legend is confined to the 200x200 box at (1800, 200); anything it draws outside
          ' that box is clipped.
          grPrint.SetClip(rect)

          '*** 凡例作成
          If Not basGraphDraw.DrawLegend(grPrint, graphData, graphParams) Then
            Return False
          End If
        End Using
      End If

      ' Setting the function name supplies True as the return value when the Try block ends
      ' normally.
      DrawGraph = True

    Catch ex As Exception
      Return False
    End Try
  End Function

#End Region


#Region "メソッド(Public)"
  ''' <summary>
  ''' Runs the full update. The button is disabled for the whole run and re-enabled by Finally on
  ''' every exit, including a declined prompt or a failed draw.
  ''' </summary>
  Public Sub GraphUpdate()

    Me.pbxGraph.Invalidate()

    Try
      Me.btnGraphUpdate.Enabled = False

      ' 最新データか否か
      If Me.MainFormLogic.LastDownloadDate < Date.Today Then
        Dim sb As New StringBuilder
        sb.AppendLine("表示機を接続してデータの読み出しを実施してください。")
        sb.Append("表示機からデータを読み出しますか？")
        Dim result As DialogResult = MessageBox.Show(sb.ToString, Me.MainForm.FormTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information)
        If result <> DialogResult.Yes Then
          Exit Sub
        End If
        Call Me.MainFormLogic.GetElectricData()
      End If

      Try
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' Scroll range is reset before drawing, so the bars always reappear scrolled to the first
        ' item.
        Call Me.SetScrollBarVisibility()
        If DrawGraph(basGraphDraw.GraphDrawTarget.Screen) = False Then
          Exit Sub
        End If
      Finally
        System.Windows.Forms.Cursor.Current = Cursors.Default
      End Try

      ' 料金初期値のワーニングはグラフでのみ通知
      If Me.MainFormLogic.NeedInitialCostWarning Then
        ' The initial-cost warning is shown only for kinds 1 and 3 and then cleared, so it appears
        ' at most once. A failed draw exits earlier and skips both this warning and the registry
        ' save.
        If cmbGraphKind.SelectedIndex = 1 OrElse cmbGraphKind.SelectedIndex = 3 Then
          Dim msg As String = My.Resources.ID_WARNING_MSG_RYOKIN_KANZAN_1 & vbCrLf & My.Resources.ID_WARNING_MSG_RYOKIN_KANZAN_2 & vbCrLf & My.Resources.ID_WARNING_MSG_RYOKIN_KANZAN_3 & vbCrLf & My.Resources.ID_WARNING_MSG_RYOKIN_KANZAN_4
          MessageBox.Show(msg, Me.MainForm.FormTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
          Me.MainFormLogic.NeedInitialCostWarning = False
        End If
      End If

      Call basRegistry.SetGraphCondition(Me.MainFormLogic.GraphCondition)
    Finally
      Me.btnGraphUpdate.Enabled = True
    End Try

  End Sub

  ''' <summary>
  ''' Scroll positions are item steps of mItemWidth pixels. The bar is hidden when the year or month
  ''' is "none"; because the month check ignores the mode, this applies in yearly mode too.
  ''' </summary>
  Public Sub SetScrollBarVisibility()
    With Me.barHScrollGraph
      .Visible = Me.chkMonthAppoint.Checked
      ' 初期表示の設定
      ' グラフを更新するまでなんも更新しない
      If Me.cmbGraphYear.SelectedIndex = 0 Or Me.cmbGraphMonth.SelectedIndex = 0 Then
        .Minimum = 1
        .Maximum = 1
        .Value = 1
        Me.barHScrollGraph.Visible = False
      ElseIf Me.chkMonthAppoint.Checked Then
        .Minimum = 1
        ' The year is the index plus 2004 and the month is the index itself. For example, indexes
        ' 16 and 2 give February 2020, so the maximum is 29.
        .Maximum = System.DateTime.DaysInMonth(Me.cmbGraphYear.SelectedIndex + 2004, Me.cmbGraphMonth.SelectedIndex)
        .Value = 1
      Else
        .Minimum = 1
        .Maximum = 12
        .Value = 1
      End If
    End With
  End Sub

  Public Sub ShowSetting()
    Dim frm As New frmGoalSetting()
    frm.GraphCondition = Me.MainFormLogic.GraphCondition
    frm.ShowDialog()
    frm.Dispose()
  End Sub

  Public Sub PrintGraph()
    Dim graphKind As Integer = Me.cmbGraphKind.SelectedIndex
    ' Option Strict is off here, so the integer becomes text. Index 16 gives "2020", and the month
    ' index gives the bare month number.
    Dim yearText As String = Me.cmbGraphYear.SelectedIndex + 2004
    Dim monthText As String = Me.cmbGraphMonth.SelectedIndex

    With Me.pdGraph
      ' プリント文書の所定の属性設定
      If Me.chkMonthAppoint.Checked Then
        Select Case graphKind
          Case 0
            .DocumentName = My.Resources.ID_GRAPH_TITLE1 & yearText & "年" & monthText & "月"
          Case 1
            .DocumentName = My.Resources.ID_GRAPH_TITLE2 & yearText & "年" & monthText & "月"
          Case 2
            .DocumentName = My.Resources.ID_GRAPH_TITLE3 & yearText & "年" & monthText & "月"
          Case 3
            .DocumentName = My.Resources.ID_GRAPH_TITLE4 & yearText & "年" & monthText & "月"
        End Select
      Else
        Select Case graphKind
          Case 0
            .DocumentName = My.Resources.ID_GRAPH_TITLE1 & yearText & "年"
          Case 1
            .DocumentName = My.Resources.ID_GRAPH_TITLE2 & yearText & "年"
          Case 2
            .DocumentName = My.Resources.ID_GRAPH_TITLE3 & yearText & "年"
          Case 3
            .DocumentName = My.Resources.ID_GRAPH_TITLE4 & yearText & "年"
        End Select
      End If
      .DefaultPageSettings.Landscape = True
    End With

    ' Cancelling the print dialog ends printing before any image is built.
    If Me.dlgPrint.ShowDialog() = DialogResult.Cancel Then
      Exit Sub
    End If

    ' 印刷用イメージ描画
    If DrawGraph(basGraphDraw.GraphDrawTarget.Printer) = False Then
      MessageBox.Show("印刷イメージの作成に失敗しました。印刷できません。", My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      Exit Sub
    End If

    '印刷
    Try
      Me.pdGraph.Print()
    Catch ex As Exception
      MessageBox.Show("印刷を開始できませんでした。", My.Resources.ID_ERROR_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Try
  End Sub

#End Region

#Region "イベント(コントロール関連)"
  Private Sub cmbGraphKind_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbGraphKind.SelectedIndexChanged
    If Me.MainFormLogic IsNot Nothing Then
      If Me.MainFormLogic.GraphCondition IsNot Nothing Then
        Me.MainFormLogic.GraphCondition.Kind = Me.cmbGraphKind.SelectedIndex
      End If
    End If
  End Sub

  Private Sub cmbGraphYear_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbGraphYear.SelectedIndexChanged
    If Me.MainFormLogic IsNot Nothing Then
      If Me.MainFormLogic.GraphCondition IsNot Nothing Then
        ' Index 0 is stored as year 0, which is the "no year" state that CheckDrawCondition lets
        ' through.
        If Me.cmbGraphYear.SelectedIndex = 0 Then
          Me.MainFormLogic.GraphCondition.Year = 0
        Else
          Me.MainFormLogic.GraphCondition.Year = Me.cmbGraphYear.SelectedIndex + 2004
        End If
      End If
    End If
  End Sub

  Private Sub cmbGraphMonth_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbGraphMonth.SelectedIndexChanged
    If Me.MainFormLogic IsNot Nothing Then
      If Me.MainFormLogic.GraphCondition IsNot Nothing Then
        ' The raw index is stored, so 0 means no month and 1 to 12 are the months.
        Me.MainFormLogic.GraphCondition.Month = Me.cmbGraphMonth.SelectedIndex
      End If
    End If
  End Sub

  Private Sub chkMonthAppoint_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMonthAppoint.CheckedChanged
    If Me.MainFormLogic IsNot Nothing Then
      If Me.MainFormLogic.GraphCondition IsNot Nothing Then
        Me.MainFormLogic.GraphCondition.MonthAppoint = Me.chkMonthAppoint.Checked
      End If
    End If

    ' The month combobox is usable only in month mode; its selection still stays in the condition
    ' while disabled.
    Me.cmbGraphMonth.Enabled = Me.chkMonthAppoint.Checked
  End Sub
#End Region

#Region "イベント(ユーザー処理)"

  ' 更新処理
  Private Sub btnGraphUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGraphUpdate.Click
    Call Me.GraphUpdate()
  End Sub

  Private Sub barHScrollGraph_Scroll(sender As Object, e As System.Windows.Forms.ScrollEventArgs) Handles barHScrollGraph.Scroll
    Me.pbxGraph.Invalidate()
  End Sub

  ' グラフ描画: 軸の上に、スクロール位置の分だけずらした棒を描画領域の中だけに重ねる
  Private Sub pbxGraph_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
    ' Nothing is painted until the first successful screen draw has created both bitmaps.
    If imgAxes Is Nothing OrElse imgBars Is Nothing Then Return
    e.Graphics.DrawImage(imgAxes, 0, 0)
    Using attr As New System.Drawing.Imaging.ImageAttributes()
      attr.SetColorKey(mKeyColor, mKeyColor)
      ' The bars shift left one item width per scroll step. For example, with Left 50, Value 3,
      ' Minimum 1 and ItemWidth 40, x = 50 - 2*40 = -30.
      Dim x As Integer = mGraphRect.Left - (Me.barHScrollGraph.Value - Me.barHScrollGraph.Minimum) * mItemWidth
      ' The clip keeps shifted bars inside the graph area so they never cover the axis labels.
      e.Graphics.SetClip(New Rectangle(mGraphRect.Left, 0, mGraphRect.Width, imgBars.Height))
      e.Graphics.DrawImage(imgBars, New Rectangle(x, 0, imgBars.Width, imgBars.Height), 0, 0, imgBars.Width, imgBars.Height, GraphicsUnit.Pixel, attr)
    End Using
  End Sub

  ' 設定
  Private Sub btnSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetting.Click
    Call ShowSetting()
  End Sub

  ' 印刷
  Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
    Call PrintGraph()
  End Sub


#End Region

#Region "印刷関連"
  ''' <summary>
  ''' Prints a single page, because HasMorePages is never set. The title is rebuilt from the current
  ''' selections rather than from DrawGraph's data.
  ''' </summary>
  Private Sub pdGraph_PrintPage(ByVal sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles pdGraph.PrintPage
    'BMPの描画(もうここしかない感じ)
    With e.Graphics
      Dim titleFont As System.Drawing.Font
      Dim graphKind As Integer = Me.cmbGraphKind.SelectedIndex
      Dim yearText As String = Me.cmbGraphYear.SelectedIndex + 2004
      Dim monthText As String = Me.cmbGraphMonth.SelectedIndex

      .InterpolationMode = InterpolationMode.High

      ' 用紙のサイズにイメージを拡大する場合
      ' drawImageの引数に用紙の幅、高さを追加する
      ' The page's bounds, in the printer graphics' units: a printer graphics may report empty
      ' VisibleClipBounds (as under Mono), which would draw the graph at size 0.
      Dim ps As RectangleF = e.PageBounds
      ' A single factor scales both axes, keeping the aspect ratio. For example, a 1100x850 page
      ' gives min(0.524, 1.18) = 0.524, so the image prints at 1100x377.
      Dim c As Double = Math.Min(ps.Width / imgPrint.Width, ps.Height / imgPrint.Height)
      .DrawImage(imgPrint, 0, 0, CInt(imgPrint.Width * c), CInt(imgPrint.Height * c))

      ' ヘッダ(タイトルの出力)
      titleFont = New System.Drawing.Font("MS UI Gothic", 10)
      Select Case graphKind
        Case 0
          .DrawString(My.Resources.ID_GRAPH_TITLE1, titleFont, Brushes.Black, 360, 0)
        Case 1
          .DrawString(My.Resources.ID_GRAPH_TITLE2, titleFont, Brushes.Black, 360, 0)
        Case 2
          .DrawString(My.Resources.ID_GRAPH_TITLE3, titleFont, Brushes.Black, 360, 0)
        Case 3
          .DrawString(My.Resources.ID_GRAPH_TITLE4, titleFont, Brushes.Black, 360, 0)
      End Select

      ' In month mode the year text starts at x = 490, leaving room for the month and "月" up to x
      ' = 550. In yearly mode the year moves to x = 500.
      If Me.chkMonthAppoint.Checked Then
        ' 年(固定文字は変わらんとは思う)
        .DrawString(yearText, titleFont, Brushes.Black, 490, 0)
        .DrawString("年", titleFont, Brushes.Black, 520, 0)
        ' 月(固定文字は変わらんとは思う)
        .DrawString(monthText, titleFont, Brushes.Black, 540, 0)
        .DrawString("月", titleFont, Brushes.Black, 550, 0)
      Else
        ' 年(固定文字は変わらんとは思う)
        .DrawString(yearText, titleFont, Brushes.Black, 500, 0)
        .DrawString("年", titleFont, Brushes.Black, 530, 0)
      End If
      titleFont.Dispose()

    End With
  End Sub

#End Region
End Class
