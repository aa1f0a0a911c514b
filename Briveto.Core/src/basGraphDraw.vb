' Turns stored generation, sale and purchase records into one bar graph and draws it with GDI+.
' CreateGraphData fills a GraphData with one item per day of a month or per month of a year, plus
' totals, an achievement ratio and a Y range. CreateGraphParameter turns that range into pixel
' geometry, so it must run after CreateGraphData: ZeroY depends on MaximumValue and Scale.
' DrawAxes, DrawBars and DrawLegend then each paint onto a Graphics they are given, and each
' returns False if anything throws. Kind chooses the series: 0 is energy in kWh and 1 is yen, both
' with a goal line; 2 is sold and bought kWh and 3 is yen, both without one.
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D



Module basGraphDraw
	''' <summary>
	''' Selects the geometry set in CreateGraphParameter: Screen takes the first branch and every
	''' other value takes the printer branch.
	''' </summary>
	Public Enum GraphDrawTarget
		Printer
		Screen
	End Enum


	''' <summary>
	''' Items are used from index 1 to Count, and index 0 stays all zero.
	''' ValidItemIndexFrom..ValidItemIndexTo is the part of that range filled from stored data, and
	''' MaxValue/MinValue make every fill loop run zero times. DataFlg is False when no target
	''' period was given.
	''' </summary>
	Public Structure GraphData
		Public Kind As Integer
		Public TargetYear As Integer
		Public TargetMonth As Integer
		Public IsDailyGraph As Boolean

		''' <summary>
		''' Count is the number of days in the target month for daily graphs and 12 otherwise,
		''' including the no-data placeholder.
		''' </summary>
		Public Count As Integer
		Public ValidItemIndexFrom As Integer
		Public ValidItemIndexTo As Integer
		Public Unit As String
		Public UpwardItem As String
		Public DownwardItem As String
		Public GoalItem As String
		Public Items() As GraphDataLine

		''' <summary>
		''' UpwardTotal and DownwardTotal are set by kinds 0 and 1 (kind 2 sets only UpwardTotal);
		''' the UriKai totals are set only by kinds 2 and 3.
		''' </summary>
		Public UpwardTotal As Integer
		Public DownwardTotal As Integer
		Public UpwardTotalUriKai As Integer
		Public DownwardTotalUriKai As Integer

		Public GoalTotal As Integer
		''' <summary>
		''' AchievementRatio is a whole percentage, or -1 when its divisor is zero; Achieved
		''' compares it with 100 for kinds 0 and 1 and with 50 for kinds 2 and 3.
		''' </summary>
		Public AchievementRatio As Integer
		Public Achieved As Boolean

		''' <summary>
		''' Scale is the value of one grid row, and the axis runs from MaximumValue at the top down
		''' to MinimumValue, ten rows below.
		''' </summary>
		Public Scale As Integer
		Public MinimumValue As Integer
		Public MaximumValue As Integer
		Public DataFlg As Boolean

	End Structure

	''' <summary>
	''' One X position: its label, a value drawn above the zero line, one drawn below it, and a goal
	''' compared with the downward value.
	''' </summary>
	Public Structure GraphDataLine
		Public AxisItem As String
		Public UpwardValue As Integer
		Public DownwardValue As Integer
		Public GoalValue As Integer
	End Structure


	''' <summary>
	''' Pixel geometry and colours derived from a GraphData; GeoScale is the height of one grid row
	''' in pixels, and ZeroY is the pixel row of value 0.
	''' </summary>
	Public Structure GraphParameters
		Public GraphRect As Rectangle
		Public ItemWidth As Integer
		Public Padding As Integer
		Public GeoScale As Integer
		Public ZeroY As Integer

		Public GraphBackColor As Color
		Public GraphKeyColor As Color
		Public AxesColor As Color
		Public UpwardPenColor As Color
		Public UpwardBarColor As Color
		Public DownwardPenColor As Color
		Public DownwardBarColor As Color
		Public GoalLineColor As Color
		Public GoalLineWidth As Single

		Public FontFamilyName As String
		Public FontSize As Integer
		Public FontColor As Color
	End Structure


	''' <summary>
	''' Selector passed to GetSum and GetMax, so lambdas can pick one field out of each
	''' GraphDataLine.
	''' </summary>
	Private Delegate Function SelectionFunction(Of TSource, TResult)(ByVal source As TSource) As TResult


#Region "グラフに表示するデータの作成"
	''' <summary>
	''' Replaces all of gd using the cost rates and targets in cond and the daily and monthly
	''' records in mf2, which is only read here. The order matters: first the item count, then the
	''' valid index range, then the values for the chosen Kind, and last the scale, because each
	''' step reads what the previous one set.
	''' </summary>
	Public Sub CreateGraphData( _
		ByVal cond As GraphCondition, _
		ByRef mf2 As basMainTable.NewMiddleFile2_tbl, _
		ByRef gd As GraphData _
	)
		'２００７年３月２７日　追加
		Dim Operate_Date As Date
		Dim Operate_FinishDate As Date
		Dim genecost As Integer
		Dim conscost As Integer
		Dim sellcost As Integer
		Dim buycost As Integer

		With cond
			' **************************************************************************************
			' コメント：売電時の計算式による変更
			' コメント：２００７年３月２６日
			' **************************************************************************************
			'もとすぐ控えプラス修正分
			genecost = .GenerateCost
			conscost = .ConsumeCost
			sellcost = .SellCost
			buycost = .BuyCost
		End With

		' Resetting the structure clears every field and the Items array, so no value from an
		' earlier graph survives into the branches that leave fields unset.
		gd = Nothing

		gd.Kind = cond.Kind
		gd.TargetYear = cond.Year
		gd.TargetMonth = cond.Month
		gd.IsDailyGraph = cond.MonthAppoint

		' 表示データ個数
		If gd.IsDailyGraph Then
			' 暦日表示
			If gd.TargetYear = 0 Or gd.TargetMonth = 0 Then
				' With no month or year there is nothing to plot: twelve placeholder items are
				' created, the year is set to 2000, and DataFlg is cleared, which later forces an
				' empty valid range.
				gd.Count = 12
				gd.TargetYear = 2000
				gd.DataFlg = False
			Else
				' Depends on the calendar, e.g. February 2008 gives 29 items and April gives 30.
				gd.Count = DateTime.DaysInMonth(gd.TargetYear, gd.TargetMonth)
				gd.DataFlg = True
			End If
		Else
			' 月表示
			If gd.TargetYear = 0 Then
				gd.Count = 12
				gd.TargetYear = 2000
				gd.DataFlg = False
			Else
				gd.Count = 12
				gd.DataFlg = True
			End If
		End If

		' ReDim takes an upper bound, so this makes Count + 1 elements, indices 0..Count; index 0
		' stays zero and unlabelled but is still visited by GetSum, GetMax and Array.Exists.
		ReDim gd.Items(gd.Count)

		'運転開始日を取得
		'２００７年３月２７日　条件修正
		'２００７年４月　９日　条件修正
		Operate_Date = _
			New DateTime( _
				mf2.LatestSetting.OperateState.OparateStartDate.Year + 1995, _
				CInt(mf2.LatestSetting.OperateState.OparateStartDate.Month), _
				CInt(mf2.LatestSetting.OperateState.OparateStartDate.Day))
		' The period with data runs from Operate_Date to this date, built in the same way from
		' LatestDay.
		Operate_FinishDate = _
			New DateTime( _
				mf2.LatestSetting.LatestDay.Year + 1995, _
				CInt(mf2.LatestSetting.LatestDay.Month), _
				CInt(mf2.LatestSetting.LatestDay.Day))

		'有効データの開始位置、終了位置の設定()
		If gd.DataFlg Then
			' The valid range is where the data period overlaps the displayed month. Example: June
			' 2008 with data from June 10 to June 20 takes the second branch of each test, giving
			' From = 10 and To = 20. A period wholly outside the month gives From = MaxValue and
			' To = MinValue.
			If gd.IsDailyGraph Then
				' 暦日表示
				'開始日が表示期間の前から
				'終了日が表示期間の中に入る場合
				'2007年６月10日　修正
				'開始日≦表示始まり／終了日≧表示（月：始まり○／日：始まり○） --- OK
				Dim targetFrom As Date = New Date(gd.TargetYear, gd.TargetMonth, 1)
				Dim targetTo As Date = New Date(gd.TargetYear, gd.TargetMonth, DateTime.DaysInMonth(gd.TargetYear, gd.TargetMonth))

				'表示始まり≦開始日＜終了日＜表示終わり（月：始まり○／日：始まり▲）
				If Operate_Date <= targetFrom AndAlso targetFrom <= Operate_FinishDate Then
					gd.ValidItemIndexFrom = 1
				ElseIf targetFrom < Operate_Date AndAlso Operate_Date <= targetTo Then
					gd.ValidItemIndexFrom = Operate_Date.Day
				Else
					gd.ValidItemIndexFrom = Integer.MaxValue
				End If

				'表示されている期間に入っていて、かつ終了日が表示の終わりより後の場合
				If Operate_Date <= targetTo AndAlso targetTo <= Operate_FinishDate Then
					gd.ValidItemIndexTo = gd.Count
				ElseIf targetFrom <= Operate_FinishDate AndAlso Operate_FinishDate < targetTo Then
					gd.ValidItemIndexTo = Operate_FinishDate.Day
				Else
					gd.ValidItemIndexTo = Integer.MinValue
				End If
			Else
				' 月表示
				'2007年６月10日　修正
				'開始日≦表示始まり／終了日≧表示（月：始まり◎／日：始まり▲） --- NG
				'月モードの場合でも運転開始日が途中の場合、今月分も計算した方が良いので、計算するように修正

				Dim targetFrom As Date = New Date(gd.TargetYear, 1, 1)
				Dim targetTo As Date = New Date(gd.TargetYear, 12, 31)

				'表示始まり≦開始日＜終了日＜表示終わり（月：始まり○／日：始まり▲）
				If Operate_Date <= targetFrom AndAlso targetFrom <= Operate_FinishDate Then
					gd.ValidItemIndexFrom = 1
				ElseIf targetFrom < Operate_Date AndAlso Operate_Date <= targetTo Then
					gd.ValidItemIndexFrom = Operate_Date.Month
				Else
					gd.ValidItemIndexFrom = Integer.MaxValue
				End If

				If Operate_Date <= targetTo AndAlso targetTo <= Operate_FinishDate Then
					gd.ValidItemIndexTo = gd.Count
				ElseIf targetFrom <= Operate_FinishDate AndAlso Operate_FinishDate < targetTo Then
					gd.ValidItemIndexTo = Operate_FinishDate.Month
				Else
					gd.ValidItemIndexTo = Integer.MinValue
				End If
			End If
		ElseIf Not gd.DataFlg Then
			gd.ValidItemIndexFrom = Integer.MaxValue
			gd.ValidItemIndexTo = Integer.MinValue
		End If


		' 軸項目（X軸ラベル）
		Dim i As Integer
		' Labels are the plain numbers "1".."Count"; DrawBars uses them as dictionary keys, which
		' works because they are distinct.
		For i = 1 To gd.Count
			gd.Items(i).AxisItem = String.Format("{0}", i)
		Next


		' データ項目
		Select Case gd.Kind
			Case 0	' 電気
				' 単位
				gd.Unit = "kWh"

				' 項目名
				gd.UpwardItem = "発電"
				gd.DownwardItem = "消費実績"
				gd.GoalItem = "消費目標"

				' 月別項目（棒）
				If gd.IsDailyGraph Then
					' 上向き（発電量）
					' 下向き（消費量）
					' 目標（点線）
					'２００７年３月２５日　追加
					'操作条件の"比率か数字"関わります
					If cond.SetElectricTargetValue = True Then
						' The monthly goal in kWh is either TargetEnergy directly, or TargetCost
						' divided by the consumption rate: 10000 yen at 23 yen per kWh gives
						' 434.78, and CInt turns that into 435. A zero rate gives a goal of 0
						' instead of dividing by zero.
						gd.GoalTotal = cond.TargetEnergy(gd.TargetMonth)
					Else
						If conscost = 0 Then
							gd.GoalTotal = 0
						Else
							gd.GoalTotal = CInt(cond.TargetCost(gd.TargetMonth) / conscost)
						End If
					End If

					' 月間合計（目標）を１日分に換算
					Dim dayavg As Integer = gd.GoalTotal \ gd.Count

					For i = gd.ValidItemIndexFrom To gd.ValidItemIndexTo
						' Daily records are indexed by years since 2000 and by zero-based day of
						' year, e.g. March 1, 2008 has DayOfYear 61 and so index 60.
						Dim iTargetYear As Integer = gd.TargetYear - 2000
						Dim dTargetDay As Date = New Date(gd.TargetYear, gd.TargetMonth, i)
						Dim iTargetDay As Integer = dTargetDay.DayOfYear - 1
						gd.Items(i).UpwardValue = mf2.YearData1day(iTargetYear).YearData1Day(iTargetDay).AdditionGenerate
						' Consumption is derived as generation minus sold plus bought plus the
						' AdditionOutSide_Generate field of the same day.
						gd.Items(i).DownwardValue = mf2.YearData1day(iTargetYear).YearData1Day(iTargetDay).AdditionGenerate - mf2.YearData1day(iTargetYear).YearData1Day(iTargetDay).AdditionSellEle + mf2.YearData1day(iTargetYear).YearData1Day(iTargetDay).AdditionBuyEle + mf2.YearData1day(iTargetYear).YearData1Day(iTargetDay).AdditionOutSide_Generate
						gd.Items(i).GoalValue = dayavg
					Next

					' 月間合計
					gd.UpwardTotal = GetSum(gd.Items, Function(it) it.UpwardValue)
					gd.DownwardTotal = GetSum(gd.Items, Function(it) it.DownwardValue)
					gd.GoalTotal = GetSum(gd.Items, Function(it) it.GoalValue)

					' The ratio is goal over consumption, so consuming at or below the goal gives
					' 100 or more: a goal of 420 against 400 consumed gives 105, which counts as
					' achieved. -1 marks a period with no consumption.
					If gd.DownwardTotal = 0 Then
						gd.AchievementRatio = -1
						gd.Achieved = False
					Else
						' 達成度（[目標合計] / [消費量合計]）
						gd.AchievementRatio = CInt(100 * gd.GoalTotal / gd.DownwardTotal)
						gd.Achieved = (gd.AchievementRatio >= 100)
					End If
				Else
					For i = gd.ValidItemIndexFrom To gd.ValidItemIndexTo
						Dim yearOffset As Integer = gd.TargetYear - 2000	'2000年からのオフセット
						' Monthly records are indexed by years since 2000 and month minus one;
						' their field names are spelled Addtion, except AdditionOutSide_Generate.
						gd.Items(i).UpwardValue = mf2.YearData1year(yearOffset).YearData1year(i - 1).AddtionGenerate
						gd.Items(i).DownwardValue = mf2.YearData1year(yearOffset).YearData1year(i - 1).AddtionGenerate - mf2.YearData1year(yearOffset).YearData1year(i - 1).AddtionSellEle + mf2.YearData1year(yearOffset).YearData1year(i - 1).AddtionBuyEle + mf2.YearData1year(yearOffset).YearData1year(i - 1).AdditionOutSide_Generate
						' 月毎の目標
						' ２００７年３月２５日　追加
						' 操作条件の"比率か数字"関わります
						With cond
							If .SetElectricTargetValue = True Then
								gd.Items(i).GoalValue = .TargetEnergy(i)
							Else
								' ２００７年５月１５日
								' 独自の判断を排除する
								' 目標金額は計算する場合、0に越したことはない
								If conscost = 0 Then
									gd.Items(i).GoalValue = 0
								Else
									' Each month's goal is rounded on its own before summing, so
									' the yearly goal can differ slightly from the yearly target
									' cost divided once by the rate.
									gd.Items(i).GoalValue = CInt(System.Math.Round(.TargetCost(i) / conscost))
								End If
							End If
						End With
					Next

					' 年間合計
					gd.UpwardTotal = GetSum(gd.Items, Function(it) it.UpwardValue)
					gd.DownwardTotal = GetSum(gd.Items, Function(it) it.DownwardValue)
					gd.GoalTotal = GetSum(gd.Items, Function(it) it.GoalValue)

					If gd.DownwardTotal = 0 Then
						gd.AchievementRatio = -1
						gd.Achieved = False
					Else
						' 達成度（[目標合計] / [消費量合計]）
						gd.AchievementRatio = CInt(100 * gd.GoalTotal / gd.DownwardTotal)
						gd.Achieved = (gd.AchievementRatio >= 100)
					End If
				End If

			' Same series as kind 0, but in yen: generation is priced at GenerateCost and
			' consumption at ConsumeCost.
			Case 1	' 消費(円)
				' 単位
				gd.Unit = "円"

				' 項目名
				gd.UpwardItem = "発電"
				gd.DownwardItem = "消費実績"
				gd.GoalItem = "消費目標"

				' 月別項目
				If gd.IsDailyGraph Then
					' 上向き（発電量）
					' 下向き（消費量）
					' 目標（点線）

					'２００７年３月２５日　追加
					'操作条件の"比率か数字"関わります(ある月の目標、つまり、消費金額)

					' 月ごと（暦日表示）
					If cond.SetElectricTargetValue = True Then
						'金額で指定された時
						gd.GoalTotal = conscost * cond.TargetEnergy(gd.TargetMonth)
					Else
						gd.GoalTotal = cond.TargetCost(gd.TargetMonth)
					End If

					' 月間合計（目標）を１日分に換算
					Dim dayavg As Integer = gd.GoalTotal \ gd.Count

					For i = gd.ValidItemIndexFrom To gd.ValidItemIndexTo
						Dim iTargetYear As Integer = gd.TargetYear - 2000
						Dim dTargetDay As Date = New Date(gd.TargetYear, gd.TargetMonth, i)
						Dim iTargetDay As Integer = dTargetDay.DayOfYear - 1

						gd.Items(i).UpwardValue = genecost * mf2.YearData1day(iTargetYear).YearData1Day(iTargetDay).AdditionGenerate

						gd.Items(i).DownwardValue = conscost * (mf2.YearData1day(iTargetYear).YearData1Day(iTargetDay).AdditionGenerate - mf2.YearData1day(iTargetYear).YearData1Day(iTargetDay).AdditionSellEle + mf2.YearData1day(iTargetYear).YearData1Day(iTargetDay).AdditionBuyEle + mf2.YearData1day(iTargetYear).YearData1Day(iTargetDay).AdditionOutSide_Generate)

						gd.Items(i).GoalValue = dayavg
					Next
					gd.UpwardTotal = GetSum(gd.Items, Function(it) it.UpwardValue)
					gd.DownwardTotal = GetSum(gd.Items, Function(it) it.DownwardValue)
					gd.GoalTotal = GetSum(gd.Items, Function(it) it.GoalValue)

					If gd.DownwardTotal = 0 Then
						gd.AchievementRatio = -1
						gd.Achieved = False
					Else
						' 達成度（[目標合計] / [消費量合計]）
						gd.AchievementRatio = CInt(100 * gd.GoalTotal / gd.DownwardTotal)
						gd.Achieved = (gd.AchievementRatio >= 100)
					End If
				Else
					For i = gd.ValidItemIndexFrom To gd.ValidItemIndexTo
						Dim yearOffset As Integer = gd.TargetYear - 2000	'2000年からのオフセット

						gd.Items(i).UpwardValue = genecost * mf2.YearData1year(yearOffset).YearData1year(i - 1).AddtionGenerate

						gd.Items(i).DownwardValue = conscost * (mf2.YearData1year(yearOffset).YearData1year(i - 1).AddtionGenerate - mf2.YearData1year(yearOffset).YearData1year(i - 1).AddtionSellEle + mf2.YearData1year(yearOffset).YearData1year(i - 1).AddtionBuyEle + mf2.YearData1year(yearOffset).YearData1year(i - 1).AdditionOutSide_Generate)

						With cond
							If .SetElectricTargetValue = True Then
								gd.Items(i).GoalValue = conscost * .TargetEnergy(i)
							Else
								gd.Items(i).GoalValue = .TargetCost(i)
							End If
						End With
					Next

					' 年間合計
					gd.UpwardTotal = GetSum(gd.Items, Function(it) it.UpwardValue)
					gd.DownwardTotal = GetSum(gd.Items, Function(it) it.DownwardValue)
					gd.GoalTotal = GetSum(gd.Items, Function(it) it.GoalValue)

					If gd.DownwardTotal = 0 Then
						gd.AchievementRatio = -1
						gd.Achieved = False
					Else
						' 達成度（[目標合計] / [消費量合計]）
						gd.AchievementRatio = CInt(100 * gd.GoalTotal / gd.DownwardTotal)
						gd.Achieved = (gd.AchievementRatio >= 100)
					End If
				End If

			' Runs in two passes. The first fills generation and consumption and sets UpwardTotal
			' to total generation. The second pass, after this branch, overwrites UpwardValue and
			' DownwardValue with sold and bought kWh, and its totals go to the UriKai fields.
			Case 2	' 売電買電
				' 単位
				gd.Unit = "kWh"

				' 項目名
				gd.UpwardItem = "売電"
				gd.DownwardItem = "買電"
				gd.GoalItem = ""

				If gd.IsDailyGraph Then
					' 月別項目（棒）

					' 月ごと（暦日表示）
					' 上向き（売電量）
					' 下向き（買電量）

					For i = gd.ValidItemIndexFrom To gd.ValidItemIndexTo
						Dim iTargetYear As Integer = gd.TargetYear - 2000
						Dim dTargetDay As Date = New Date(gd.TargetYear, gd.TargetMonth, i)
						Dim iTargetDay As Integer = dTargetDay.DayOfYear - 1
						gd.Items(i).UpwardValue = mf2.YearData1day(iTargetYear).YearData1Day(iTargetDay).AdditionGenerate
						gd.Items(i).DownwardValue = mf2.YearData1day(iTargetYear).YearData1Day(iTargetDay).AdditionGenerate - mf2.YearData1day(iTargetYear).YearData1Day(iTargetDay).AdditionSellEle + mf2.YearData1day(iTargetYear).YearData1Day(iTargetDay).AdditionBuyEle + mf2.YearData1day(iTargetYear).YearData1Day(iTargetDay).AdditionOutSide_Generate
					Next

					gd.UpwardTotal = GetSum(gd.Items, Function(it) it.UpwardValue)
				Else
					For i = gd.ValidItemIndexFrom To gd.ValidItemIndexTo
						Dim yearOffset As Integer = gd.TargetYear - 2000	'2000年からのオフセット

						gd.Items(i).UpwardValue = mf2.YearData1year(yearOffset).YearData1year(i - 1).AddtionGenerate
						gd.Items(i).DownwardValue = mf2.YearData1year(yearOffset).YearData1year(i - 1).AddtionGenerate - mf2.YearData1year(yearOffset).YearData1year(i - 1).AddtionSellEle + mf2.YearData1year(yearOffset).YearData1year(i - 1).AddtionBuyEle + mf2.YearData1year(yearOffset).YearData1year(i - 1).AdditionOutSide_Generate

						'２００７年３月２５日　追加
						' 月毎の目標(ある月の目標、つまり、消費量)黒い枠表示
						' 操作条件の"比率か数字"関わります
						With cond
							If .SetElectricTargetValue = True Then
								' Goal values set here stay in Items, but GoalItem is empty for
								' this kind, so the scale calculation and the goal-line drawing do
								' not use them.
								gd.Items(i).GoalValue = .TargetEnergy(i)
							Else
								If conscost = 0 Then
									' ２００７年５月１５日
									' 独自の判断を排除する
									' 目標金額は計算する場合、0に越したことはない
									gd.Items(i).GoalValue = 0
								Else
									gd.Items(i).GoalValue = CInt(System.Math.Round(.TargetCost(i) / conscost))
								End If
							End If
						End With

					Next

					' 年間合計
					gd.UpwardTotal = GetSum(gd.Items, Function(it) it.UpwardValue)

				End If


				' Generation is totalled again here from the same records, as the divisor of the
				' sale ratio.
				If gd.IsDailyGraph Then
					Dim totalGeneration As Double = 0.0
					For i = gd.ValidItemIndexFrom To gd.ValidItemIndexTo
						Dim iTargetYear As Integer = gd.TargetYear - 2000
						Dim dTargetDay As Date = New Date(gd.TargetYear, gd.TargetMonth, i)
						Dim iTargetDay As Integer = dTargetDay.DayOfYear - 1
						gd.Items(i).UpwardValue = mf2.YearData1day(iTargetYear).YearData1Day(iTargetDay).AdditionSellEle
						gd.Items(i).DownwardValue = mf2.YearData1day(iTargetYear).YearData1Day(iTargetDay).AdditionBuyEle

						totalGeneration += mf2.YearData1day(iTargetYear).YearData1Day(iTargetDay).AdditionGenerate
					Next

					gd.UpwardTotalUriKai = GetSum(gd.Items, Function(it) it.UpwardValue)
					gd.DownwardTotalUriKai = GetSum(gd.Items, Function(it) it.DownwardValue)
					gd.GoalTotal = 0
					' ０除算対策（売電も買電もない場合）
					' ２００７年４月　６日　追加
					If totalGeneration = 0.0 Then
						gd.AchievementRatio = -1
						gd.Achieved = False
					Else
						' 達成度
						gd.AchievementRatio = CInt(100 * gd.UpwardTotalUriKai / totalGeneration)
						gd.Achieved = gd.AchievementRatio >= 50
					End If
				Else
					Dim totalGeneration As Double = 0.0
					For i = gd.ValidItemIndexFrom To gd.ValidItemIndexTo
						Dim yearOffset As Integer = gd.TargetYear - 2000
						gd.Items(i).UpwardValue = mf2.YearData1year(yearOffset).YearData1year(i - 1).AddtionSellEle
						gd.Items(i).DownwardValue = mf2.YearData1year(yearOffset).YearData1year(i - 1).AddtionBuyEle

						totalGeneration += mf2.YearData1year(yearOffset).YearData1year(i - 1).AddtionGenerate
					Next

					' 年間合計
					gd.UpwardTotalUriKai = GetSum(gd.Items, Function(it) it.UpwardValue)
					gd.DownwardTotalUriKai = GetSum(gd.Items, Function(it) it.DownwardValue)
					gd.GoalTotal = 0
					' ０除算対策
					' ２００７年４月　６日　追加
					If totalGeneration = 0.0 Then
						gd.AchievementRatio = -1
						gd.Achieved = False
					Else
						' 達成度
						gd.AchievementRatio = CInt(100 * gd.UpwardTotalUriKai / totalGeneration)
						gd.Achieved = gd.AchievementRatio >= 50
					End If
				End If

			' Same as kind 2 but in yen: sales at SellCost, purchases at BuyCost, and the ratio
			' divisor is generation priced at GenerateCost.
			Case 3	' 売電（円）
				' 単位
				gd.Unit = "円"

				' 項目名
				gd.UpwardItem = "売電"
				gd.DownwardItem = "買電"
				gd.GoalItem = ""

				' 月別項目（棒）
				If gd.IsDailyGraph Then
					' 月ごと（暦日表示）
					' 上向き（売電量）
					' 下向き（買電量）
					Dim totalGeneration As Double = 0.0
					For i = gd.ValidItemIndexFrom To gd.ValidItemIndexTo
						Dim iTargetYear As Integer = gd.TargetYear - 2000
						Dim dTargetDay As Date = New Date(gd.TargetYear, gd.TargetMonth, i)
						Dim iTargetDay As Integer = dTargetDay.DayOfYear - 1
						gd.Items(i).UpwardValue = sellcost * mf2.YearData1day(iTargetYear).YearData1Day(iTargetDay).AdditionSellEle
						gd.Items(i).DownwardValue = buycost * mf2.YearData1day(iTargetYear).YearData1Day(iTargetDay).AdditionBuyEle

						totalGeneration += genecost * mf2.YearData1day(iTargetYear).YearData1Day(iTargetDay).AdditionGenerate
					Next

					gd.UpwardTotalUriKai = GetSum(gd.Items, Function(it) it.UpwardValue)
					gd.DownwardTotalUriKai = GetSum(gd.Items, Function(it) it.DownwardValue)
					gd.GoalTotal = 0
					If totalGeneration = 0.0 Then
						' ０除算
						' ２００７年５月１２日
						gd.AchievementRatio = -1
						gd.Achieved = False
					Else
						' 達成度
						gd.AchievementRatio = CInt(100 * gd.UpwardTotalUriKai / totalGeneration)
						gd.Achieved = gd.AchievementRatio >= 50
					End If
				Else
					Dim totalGeneration As Double = 0.0
					For i = gd.ValidItemIndexFrom To gd.ValidItemIndexTo


						Dim yearOffset As Integer = gd.TargetYear - 2000
						gd.Items(i).UpwardValue = sellcost * mf2.YearData1year(yearOffset).YearData1year(i - 1).AddtionSellEle
						gd.Items(i).DownwardValue = buycost * mf2.YearData1year(yearOffset).YearData1year(i - 1).AddtionBuyEle
						totalGeneration += genecost * mf2.YearData1year(yearOffset).YearData1year(i - 1).AddtionGenerate

					Next

					' 年間合計
					gd.UpwardTotalUriKai = GetSum(gd.Items, Function(it) it.UpwardValue)
					gd.DownwardTotalUriKai = GetSum(gd.Items, Function(it) it.DownwardValue)
					gd.GoalTotal = 0
					If totalGeneration = 0.0 Then
						' ０除算
						' ２００７年５月１２日
						gd.AchievementRatio = -1
						gd.Achieved = False
					Else
						' 達成度
						gd.AchievementRatio = CInt(100 * gd.UpwardTotalUriKai / totalGeneration)
						gd.Achieved = gd.AchievementRatio >= 50
					End If
				End If

		End Select

		' スケールの計算
		Dim maxUpward As Integer
		Dim maxDownward As Integer
		Dim maxValue As Integer
		Dim roundingStep As Integer
		Dim temp As Integer
		maxUpward = GetMax(gd.Items, Function(it) it.UpwardValue)
		maxDownward = GetMax(gd.Items, Function(it) it.DownwardValue)
		If Not String.IsNullOrEmpty(gd.GoalItem) Then
			Dim GoalMax As Integer = GetMax(gd.Items, Function(it) it.GoalValue)
			maxDownward = Math.Max(maxDownward, GoalMax)
		End If

		maxValue = maxUpward + maxDownward

		If Not String.IsNullOrEmpty(gd.GoalItem) Then
			' When any element's downward value is at or below its goal, the span grows by a
			' third, e.g. 900 becomes 1200; DrawBars puts achievement icons in the bottom 1.2
			' rows.
			If Array.Exists(gd.Items, Function(it) it.DownwardValue <= it.GoalValue) Then
				maxValue = 4 * maxValue \ 3
			End If
		End If

		' The span is rounded up to the next 10 (up to 100) or the next 100, and zero becomes 10.
		If (maxValue <= 100) Then
			roundingStep = 10
			If (maxValue = 0) Then
				temp = 10
			ElseIf ((maxValue Mod 10) <> 0) Then
				temp = ((maxValue \ 10) + 1) * 10
			Else
				temp = maxValue
			End If
		Else
			roundingStep = 100
			If ((maxValue Mod 100) <> 0) Then
				temp = ((maxValue \ 100) + 1) * 100
			Else
				temp = maxValue
			End If
		End If

		' If rounding left less than a tenth of the span spare, one more step is added, e.g. 930
		' rounds to 1000 with only 70 spare, so it becomes 1100. The ten rows then have Scale =
		' 110.
		If (temp - maxValue) < (temp \ 10) Then
			temp = temp + roundingStep
		End If
		gd.Scale = temp \ 10

		' With all values zero the axis is fixed at +5 to -5, which matches Scale = 1 from a span
		' of 10.
		If maxValue = 0 Then
			gd.MaximumValue = 5
			gd.MinimumValue = -5
		Else
			' The top is maxUpward rounded up to a whole number of rows, so zero falls on a grid
			' line: 600 with Scale 110 gives 660, and the bottom is 660 - 1100 = -440.
			gd.MaximumValue = gd.Scale * CInt(Math.Ceiling(maxUpward / gd.Scale))
			gd.MinimumValue = gd.MaximumValue - temp
		End If

		' If the rows below zero cannot hold maxDownward, the span is rebuilt from top plus
		' maxDownward, rounded up past the next hundred and then given another 100. Example: 660 +
		' 500 = 1160, then 1200, then 1300, so Scale is 130, the top 650 and the bottom -650.
		' Scale is never zero after any of these steps.
		temp = 0 - gd.MinimumValue
		If temp < maxDownward Then
			'最大値を越えると思われる場合、表示サイズを拡張する
			temp = maxDownward								 'Ｙマイナス軸の設定
			temp = gd.MaximumValue + temp					 '一旦Ｙ軸開始の設定
			temp = (temp \ 100 + 1) * 100					 ' 始点を100の位に切り上げ
			temp = temp + 100								 ' さらに余裕を持たせる
			gd.Scale = temp \ 10							 ' 目盛りをもとに戻す

			gd.MaximumValue = gd.Scale * CInt(Math.Ceiling(maxUpward / gd.Scale))
			gd.MinimumValue = gd.MaximumValue - temp
		End If

		If (gd.MaximumValue < maxUpward) Then
			gd.MaximumValue = maxUpward						 ' 最大値をＹＭａ＊ｘの位に設定
			temp = gd.MaximumValue + maxDownward			 '一旦Ｙ軸開始の設定
			temp = (temp \ 100 + 1) * 100					 ' 始点を100の位に切り上げ
			temp = temp + 100								 ' さらに余裕を持たせる
			gd.Scale = temp \ 10							 ' 目盛りをもとに戻す
			gd.MaximumValue = gd.Scale * CInt(Math.Ceiling(maxUpward / gd.Scale))
			gd.MinimumValue = gd.MaximumValue - temp
		End If

	End Sub
#End Region


	''' <summary>
	''' Adds the selected field over every element, index 0 included, which adds nothing because
	''' that element is all zero.
	''' </summary>
	Private Function GetSum(Of TSource)( _
		ByVal targetCollection As IEnumerable(Of TSource), _
		ByVal selectFunction As SelectionFunction(Of TSource, Integer) _
	) As Integer
		Dim result As Integer = 0
		For Each ele As TSource In targetCollection
			result += selectFunction(ele)
		Next
		Return result
	End Function

	''' <summary>
	''' Returns Integer.MinValue for an empty collection; Items here always has at least index 0.
	''' </summary>
	Private Function GetMax(Of TSource)( _
		ByVal targetCollection As IEnumerable(Of TSource), _
		ByVal selectFunction As SelectionFunction(Of TSource, Integer) _
	) As Integer
		Dim result As Integer = Integer.MinValue
		For Each ele As TSource In targetCollection
			Dim tmp As Integer = selectFunction(ele)
			If tmp > result Then
				result = tmp
			End If
		Next
		Return result
	End Function


#Region "描画パラメタの作成"
	''' <summary>
	''' Fills gp for the screen (600x240 axes image, bars image 40 px per item, scrolled under a
	''' 12-item plot area) or for the printer (2100x720 image, every item left of the legend at
	''' x = 1800). Ten grid rows of GeoScale pixels span the plot area, and ZeroY is the row of value 0
	''' below the top line, which is labelled MaximumValue.
	''' </summary>
	Public Sub CreateGraphParameter( _
		ByVal target As GraphDrawTarget, _
		ByRef gd As GraphData, _
		ByVal baseFont As Font, _
		ByRef gp As GraphParameters _
	)
		gp = Nothing
		If target = GraphDrawTarget.Screen Then
			gp.GeoScale = 20
			gp.GraphRect = New Rectangle(60, 20, 480, 10 * gp.GeoScale)
			gp.ItemWidth = 40
			gp.GoalLineWidth = 2
			gp.FontSize = 9
		Else
			gp.GeoScale = 60
			gp.GraphRect = New Rectangle(180, 60, 1560, 10 * gp.GeoScale)
			' On the printer every item shares the 1560-pixel width, e.g. 31 days give 50 pixels
			' each and 12 months give 130.
			gp.ItemWidth = gp.GraphRect.Width \ gd.Count
			gp.GoalLineWidth = 4
			gp.FontSize = 12
		End If
		' A fifth of the item width is left on each side of a bar, e.g. 40 gives 8 pixels of
		' padding and a 24-pixel bar.
		gp.Padding = gp.ItemWidth \ 5
		' MaximumValue is a multiple of Scale, so this is a whole number of rows, e.g. 660 \ 110 =
		' 6 rows, giving 20 + 6 × 20 = 140 on screen.
		gp.ZeroY = gp.GraphRect.Top + gp.GeoScale * (gd.MaximumValue \ gd.Scale)

		gp.GraphBackColor = Color.White
		' The bars image is cleared with this near-white colour, which no pen uses, and painted with
		' it transparent, so text edges blend as on the white background.
		gp.GraphKeyColor = Color.FromArgb(254, 254, 254)
		gp.AxesColor = Color.Black
		gp.UpwardPenColor = Color.DarkOrange
		gp.UpwardBarColor = Color.Orange
		gp.DownwardPenColor = Color.SteelBlue
		gp.DownwardBarColor = Color.LightSkyBlue
		gp.GoalLineColor = Color.Red

		gp.FontFamilyName = baseFont.FontFamily.Name
		gp.FontColor = Color.Black
	End Sub
#End Region

#Region "軸項目、スケールの描画"
	''' <summary>
	''' Draws the left and right borders, the unit, and eleven horizontal grid lines from
	''' GraphRect.Top at GeoScale spacing. When there is data each line is labelled MaximumValue
	''' minus its row count times Scale. Pens, brush and font are disposed in Finally whether
	''' drawing succeeds or not.
	''' </summary>
	Public Function DrawAxes( _
		ByVal g As Graphics, _
		ByRef gd As GraphData, _
		ByRef gp As GraphParameters _
	) As Boolean
		Dim solidPen As Pen = Nothing
		Dim dashedPen As Pen = Nothing
		Dim brush As Brush = Nothing
		Dim axisFont As Font = Nothing
		Dim axisFormat As New StringFormat()

		Try
			' 外枠ライン
			solidPen = New Pen(gp.AxesColor, 1)
			With solidPen
				.StartCap = LineCap.Square
				.EndCap = LineCap.Square
			End With

			dashedPen = New Pen(gp.AxesColor, 1)
			With dashedPen
				.DashStyle = Drawing2D.DashStyle.Dash
				.StartCap = LineCap.Square
				.EndCap = LineCap.Square
				.DashCap = DashCap.Flat
			End With

			brush = New SolidBrush(gp.FontColor)
			axisFont = New Font(gp.FontFamilyName, gp.FontSize, GraphicsUnit.Point)

			' 両端の縦ライン
			g.DrawLine(solidPen, gp.GraphRect.Left, gp.GraphRect.Top, gp.GraphRect.Left, gp.GraphRect.Bottom)
			g.DrawLine(solidPen, gp.GraphRect.Right, gp.GraphRect.Top, gp.GraphRect.Right, gp.GraphRect.Bottom)

			' 単位
			axisFormat.Alignment = StringAlignment.Near
			axisFormat.LineAlignment = StringAlignment.Far
			axisFormat.Trimming = StringTrimming.None
			' The unit sits in a 50-pixel-wide box from the top edge to 5 pixels above the plot,
			' aligned to its bottom left.
			g.DrawString(gd.Unit, axisFont, brush, New RectangleF(gp.GraphRect.Left, 0, 50, gp.GraphRect.Top - 5), axisFormat)

			' Ｙ軸のスケール
			axisFormat.Alignment = StringAlignment.Far
			axisFormat.LineAlignment = StringAlignment.Center
			Dim i As Integer
			For i = 0 To 10
				Dim scale As Integer = gd.MaximumValue - i * gd.Scale
				Dim y As Integer = gp.GraphRect.Top + i * gp.GeoScale

				' データがない場合－点線で目盛を描画
				If Not gd.DataFlg Then
					g.DrawLine(dashedPen, gp.GraphRect.Left, y, gp.GraphRect.Right, y)
				Else
					' データがある場合－個々の目盛に縦軸の目盛キャプションを描画、
					' Ｙ=0 はマーキング
					'Y=0 だけ、実線
					' その他、点線

					' 目盛キャプション
					g.DrawString(CStr(scale), axisFont, brush, New RectangleF(0, y - 10, gp.GraphRect.Left, 20), axisFormat)

					' The zero row gets a solid line; a label of exactly 0 always occurs, because
					' MaximumValue is a whole number of Scale rows.
					If scale = 0 Then
						g.DrawLine(solidPen, gp.GraphRect.Left, y, gp.GraphRect.Right, y)
					Else
						g.DrawLine(dashedPen, gp.GraphRect.Left, y, gp.GraphRect.Right, y)
					End If
				End If
			Next

			Return True
		Catch ex As Exception
			Return False
		Finally
			If axisFont IsNot Nothing Then axisFont.Dispose()
			If brush IsNot Nothing Then brush.Dispose()
			If dashedPen IsNot Nothing Then dashedPen.Dispose()
			If solidPen IsNot Nothing Then solidPen.Dispose()
		End Try

	End Function
#End Region


#Region "棒グラフの描画"
	''' <summary>
	''' Item i starts at x = (i - 1) × ItemWidth, measured from 0 rather than from GraphRect.Left.
	''' All rectangles and points are collected first and then drawn in layers: filled bars,
	''' outlines, goal line, labels, then icons on top.
	''' </summary>
	Public Function DrawBars( _
		ByVal g As Graphics, _
		ByRef gd As GraphData, _
		ByRef gp As GraphParameters _
	) As Boolean

		Dim upwardPen As Pen = Nothing
		Dim downwardPen As Pen = Nothing
		Dim downwardFill As Brush = Nothing
		Dim upwardFill As Brush = Nothing
		Dim goalPen As Pen = Nothing
		Dim barBrush As Brush = Nothing
		Dim barFont As Font = Nothing
		Dim barFormat As New StringFormat()
		Dim imgatt As New ImageAttributes
		' One bitmap for every icon: each resource read makes a new one.
		Dim achievedIcon As Image = My.Resources.IMG_GRAPH_ACHIEVED
		Dim upwardBar As New List(Of RectangleF)
		Dim downwardBar As New List(Of RectangleF)
		Dim goalLine As New List(Of PointF)
		Dim rects As New Dictionary(Of String, RectangleF)
		Dim imageRecs As New List(Of Rectangle)
		Try
			Dim i As Integer
			Dim barRect As RectangleF
			Dim y2 As Single

			' 発電セグメント

			upwardPen = New Pen(gp.UpwardPenColor, 1)
			upwardFill = New SolidBrush(gp.UpwardBarColor)

			' 消費セグメント


			downwardPen = New Pen(gp.DownwardPenColor, 1)
			downwardFill = New SolidBrush(gp.DownwardBarColor)

			' 目標ライン
			If gd.Kind = 0 OrElse gd.Kind = 1 Then
				goalPen = New Pen(gp.GoalLineColor, gp.GoalLineWidth)
			End If

			barBrush = New SolidBrush(gp.FontColor)
			barFont = New Font(gp.FontFamilyName, gp.FontSize, GraphicsUnit.Point)


			' セルの中央に描画
			barFormat.Alignment = StringAlignment.Center
			barFormat.LineAlignment = StringAlignment.Near
			' White pixels of the achievement icon are treated as transparent.
			imgatt.SetColorKey(Color.White, Color.White)

			' X軸のラベル文字列
			If gd.DataFlg Then
				' Labels are placed just below the zero line, one row high and centred in each
				' item's cell; they are skipped when there is no data.
				For i = 1 To gd.Count
					Dim rect As RectangleF = New RectangleF((i - 1) * gp.ItemWidth, gp.ZeroY + 2, gp.ItemWidth, gp.GeoScale)
					rects.Add(gd.Items(i).AxisItem, rect)
				Next
			End If

			For i = gd.ValidItemIndexFrom To gd.ValidItemIndexTo
				Dim objHeight As Single

				' 発電データ棒
				objHeight = gd.Items(i).UpwardValue * gp.GeoScale / gd.Scale
				barRect = New RectangleF((i - 1) * gp.ItemWidth + gp.Padding, gp.ZeroY - objHeight, gp.ItemWidth - 2 * gp.Padding, objHeight)
				upwardBar.Add(barRect)

				' 消費データ棒
				objHeight = gd.Items(i).DownwardValue * gp.GeoScale / gd.Scale
				barRect = New RectangleF((i - 1) * gp.ItemWidth + gp.Padding, gp.ZeroY, gp.ItemWidth - 2 * gp.Padding, objHeight)
				downwardBar.Add(barRect)

				If gd.Kind = 0 OrElse gd.Kind = 1 Then

					' An item whose consumption is at or below its goal gets an icon fitted by
					' basUtil.GetDrawRect into a box the item's width less 1 pixel each side,
					' across the bottom 1.2 rows.
					If gd.Items(i).DownwardValue <= gd.Items(i).GoalValue Then


						Dim dr As Rectangle = New Rectangle( _
							(i - 1) * gp.ItemWidth + 1, _
							CInt(gp.GraphRect.Bottom - 1.2 * gp.GeoScale), _
							gp.ItemWidth - 2, _
							CInt(1.2 * gp.GeoScale))

						imageRecs.Add(basUtil.GetDrawRect(dr, achievedIcon.Size, True))
					End If

					' 目標ライン
					' ２００７年３月２５日
					' 計算式の修正
					y2 = gp.ZeroY + (gd.Items(i).GoalValue * gp.GeoScale \ gd.Scale)
					goalLine.Add(New PointF((i - 1) * gp.ItemWidth + gp.Padding, y2))
					goalLine.Add(New PointF(i * gp.ItemWidth - gp.Padding, y2))
				End If

			Next

			If upwardBar.Count > 0 Then
				g.FillRectangles(upwardFill, upwardBar.ToArray)
				g.DrawRectangles(upwardPen, upwardBar.ToArray)
			End If
			If downwardBar.Count > 0 Then
				g.FillRectangles(downwardFill, downwardBar.ToArray)
				g.DrawRectangles(downwardPen, downwardBar.ToArray)
			End If
			' 目標ライン
			If (gd.Kind = 0 OrElse gd.Kind = 1) AndAlso goalLine.Count > 1 Then
				g.DrawLines(goalPen, goalLine.ToArray)
			End If

			'X項目ラベル
			For Each item As KeyValuePair(Of String, RectangleF) In rects
				g.DrawString(item.Key, barFont, barBrush, item.Value, barFormat)
			Next

			'達成アイコン
			For Each r As Rectangle In imageRecs
				g.DrawImage( _
					achievedIcon, _
					r, _
					0, 0, _
					achievedIcon.Width, _
					achievedIcon.Height, _
					GraphicsUnit.Pixel, _
					imgatt)
			Next

			Return True
		Catch ex As Exception
			Return False
		Finally
			If upwardPen IsNot Nothing Then upwardPen.Dispose()
			If upwardFill IsNot Nothing Then upwardFill.Dispose()
			If downwardPen IsNot Nothing Then downwardPen.Dispose()
			If downwardFill IsNot Nothing Then downwardFill.Dispose()
			If goalPen IsNot Nothing Then goalPen.Dispose()
			If barBrush IsNot Nothing Then barBrush.Dispose()
			If barFont IsNot Nothing Then barFont.Dispose()
			barFormat.Dispose()
			imgatt.Dispose()
			achievedIcon.Dispose()
		End Try
	End Function
#End Region

#Region "凡例の描画"
	''' <summary>
	''' Draws a frame around the visible clip area and stacks sample shapes with their captions:
	''' three rows (upward bar, goal line, downward bar) for kinds 0 and 1, two rows otherwise. All
	''' positions are fractions of the clip bounds, so the legend fits whatever area the caller
	''' clips to.
	''' </summary>
	Public Function DrawLegend( _
		ByVal g As Graphics, _
		ByRef gd As GraphData, _
		ByRef gp As GraphParameters _
	) As Boolean
		Dim framePen As Pen = Nothing
		Dim upwardPen As Pen = Nothing

		Dim upwardFill As Brush = Nothing
		Dim downwardPen As Pen = Nothing
		Dim downwardFill As Brush = Nothing
		Dim goalPen As Pen = Nothing
		Dim textBrush As Brush = Nothing
		Dim textFont As Font = Nothing
		Dim legendFormat As New StringFormat()
		Try
			' 枠

			' No.1項目（発電）
			framePen = New Pen(gp.AxesColor, 1)
			upwardPen = New Pen(gp.UpwardPenColor, 1)
			' ２００７年３月２５日
			' DownwardPenColorをUpwardBarColorに修正
			upwardFill = New SolidBrush(gp.UpwardBarColor)

			' No.2項目（消費量）
			downwardPen = New Pen(gp.DownwardPenColor, 1)
			downwardFill = New SolidBrush(gp.DownwardBarColor)
			' No.3項目（目標）
			If gd.Kind = 0 OrElse gd.Kind = 1 Then
				goalPen = New Pen(gp.GoalLineColor, gp.GoalLineWidth)
			End If
			' 文字
			textBrush = New SolidBrush(gp.FontColor)
			textFont = New Font(gp.FontFamilyName, gp.FontSize, GraphicsUnit.Point)
			legendFormat.Alignment = StringAlignment.Near
			legendFormat.LineAlignment = StringAlignment.Center
			legendFormat.Trimming = StringTrimming.EllipsisCharacter

			' サイズが固定なため、図の外枠、可変が望ましい…
			g.DrawRectangle(framePen, _
			  g.VisibleClipBounds.Left, _
			  g.VisibleClipBounds.Top, _
			  g.VisibleClipBounds.Width - 1, _
			  g.VisibleClipBounds.Height - 1)

			' 測定した高さに１．１倍する（上下余白）
			Dim lineHeight As Single = _
			  textFont.FontFamily.GetLineSpacing(FontStyle.Regular) * _
			  textFont.SizeInPoints * g.DpiY / (textFont.FontFamily.GetEmHeight(FontStyle.Regular) * 72) * _
			  1.1F

			' サンプル図形と説明の位置
			Dim sampleLeft As Single = g.VisibleClipBounds.Left + g.VisibleClipBounds.Width * 0.05F
			Dim sampleRight As Single = g.VisibleClipBounds.Left + g.VisibleClipBounds.Width * 0.15F
			Dim textLeft As Single = g.VisibleClipBounds.Left + g.VisibleClipBounds.Width * 0.18F
			Dim textRight As Single = g.VisibleClipBounds.Left + g.VisibleClipBounds.Width * 0.95F

			' 行間（上下白）を１割として設定
			Dim rowPitch As Single = lineHeight * 1.1F
			' １行の高さ、＝行間＋ボックス＋行間
			Dim twoRowPitch As Single = lineHeight * 1.5F

			If gd.Kind = 0 OrElse gd.Kind = 1 Then
				' Three rows spaced rowPitch = 1.1 lines apart occupy 2 × 1.1 + 1 = 3.2 lines, so this
				' top centres them vertically.
				Dim top As Single = g.VisibleClipBounds.Top + (g.VisibleClipBounds.Height - (lineHeight * 3.2F)) / 2


				g.FillRectangle(upwardFill, sampleLeft, top, sampleRight - sampleLeft, lineHeight)
				g.DrawRectangle(upwardPen, sampleLeft, top, sampleRight - sampleLeft, lineHeight)

				g.DrawString(gd.UpwardItem, textFont, textBrush, New RectangleF(textLeft, top, textRight - textLeft, lineHeight), legendFormat)

				top += rowPitch


				' goalPen exists only for kinds 0 and 1, the same condition as this branch; the
				' line is drawn through the middle of the row.
				g.DrawLine(goalPen, sampleLeft, top + lineHeight / 2, sampleRight, top + lineHeight / 2)

				g.DrawString(gd.GoalItem, textFont, textBrush, New RectangleF(textLeft, top, textRight - textLeft, lineHeight), legendFormat)

				top += rowPitch

				g.FillRectangle(downwardFill, sampleLeft, top, sampleRight - sampleLeft, lineHeight)
				g.DrawRectangle(downwardPen, sampleLeft, top, sampleRight - sampleLeft, lineHeight)

				g.DrawString(gd.DownwardItem, textFont, textBrush, New RectangleF(textLeft, top, textRight - textLeft, lineHeight), legendFormat)
			Else
				' Uses the same 3.2-line top as the three-row layout; here the two rows are 1.5
				' lines apart, so the block is 2.5 lines tall.
				Dim top As Single = g.VisibleClipBounds.Top + (g.VisibleClipBounds.Height - (lineHeight * 3.2F)) / 2

				g.FillRectangle(upwardFill, sampleLeft, top, sampleRight - sampleLeft, lineHeight)
				g.DrawRectangle(upwardPen, sampleLeft, top, sampleRight - sampleLeft, lineHeight)

				g.DrawString(gd.UpwardItem, textFont, textBrush, New RectangleF(textLeft, top, textRight - textLeft, lineHeight), legendFormat)

				top += twoRowPitch

				g.FillRectangle(downwardFill, sampleLeft, top, sampleRight - sampleLeft, lineHeight)
				g.DrawRectangle(downwardPen, sampleLeft, top, sampleRight - sampleLeft, lineHeight)

				g.DrawString(gd.DownwardItem, textFont, textBrush, New RectangleF(textLeft, top, textRight - textLeft, lineHeight), legendFormat)

			End If

			Return True
		Catch ex As Exception
			Return False
		Finally
			If framePen IsNot Nothing Then framePen.Dispose()
			If upwardPen IsNot Nothing Then upwardPen.Dispose()
			If upwardFill IsNot Nothing Then upwardFill.Dispose()
			If downwardPen IsNot Nothing Then downwardPen.Dispose()
			If downwardFill IsNot Nothing Then downwardFill.Dispose()
			If goalPen IsNot Nothing Then goalPen.Dispose()
			If textBrush IsNot Nothing Then textBrush.Dispose()
			If textFont IsNot Nothing Then textFont.Dispose()
		End Try
	End Function
#End Region


End Module
