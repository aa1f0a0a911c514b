' A user control holding twelve monthly pairs of text boxes: a usage box that accepts up to four
' digits and a cost box that accepts up to six, linked through a per-unit rate read from a sibling
' ucElectricCost control. The option buttons choose which side the user edits. The other side is
' derived from it: usage times rate gives cost, and cost divided by rate, rounded and capped at
' 9999, gives usage. The Enter, TextChanged and Validated handlers wired in the constructor share
' mLastValue so an invalid keystroke can be rolled back, and mInit silences the handlers while
' code rewrites the boxes. With the lump-set check box on, month 1 is copied into months 2 to 12.
Imports System.Text.RegularExpressions
Imports System.Media
''' <summary>目標管理年間予算計画</summary>
Public Class ucGoalValue
    ''' <summary>
    ''' Guard flag: every handler and RecalcGoalValues returns at once while it is True, so text
    ''' written by code does not trigger validation or partner recalculation.
    ''' </summary>
    Friend mInit As Boolean = False
    ''' <summary>
    ''' Last accepted text of the box being edited, captured on Enter and used to roll back rejected
    ''' input; one field serves all 24 boxes, so it is only meaningful for the focused box.
    ''' </summary>
    Private mLastValue As String
    Private mElectricValueRegex As Regex
    Private mElectricCostRegex As Regex

    Sub New()
        InitializeComponent()
        ' この呼び出しは Windows フォーム デザイナで必要です。
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        mElectricValueRegex = New Regex("^\d{0,4}$", RegexOptions.Compiled)
        mElectricCostRegex = New Regex("^\d{0,6}$", RegexOptions.Compiled)

        ' Me(mx) goes through the default property txtElectricValue, so this wires the usage box
        ' and the cost box of each month.
        For mx As Integer = 1 To 12
            AddHandler Me(mx).Enter, AddressOf Me.txtElectricValueMark_Enter
            AddHandler Me(mx).TextChanged, AddressOf Me.txtElectricValueMark_TextChanged
            AddHandler Me(mx).Validated, AddressOf Me.txtElectricValueMark_Validated
            AddHandler Me.txtElectricCost(mx).Enter, AddressOf Me.txtElectricCostMark_Enter
            AddHandler Me.txtElectricCost(mx).TextChanged, AddressOf Me.txtElectricCostMark_TextChanged
            AddHandler Me.txtElectricCost(mx).Validated, AddressOf Me.txtElectricCostMark_Validated
        Next
    End Sub

    ''' <summary>
    ''' Default property, so Me(3) returns txtElectricValue03; any month outside 1 to 12 returns
    ''' Nothing.
    ''' </summary>
    Default Friend ReadOnly Property txtElectricValue(ByVal month As Integer) As TextBox
        Get
            Select Case month
                Case 1
                    Return txtElectricValue01
                Case 2
                    Return txtElectricValue02
                Case 3
                    Return txtElectricValue03
                Case 4
                    Return txtElectricValue04
                Case 5
                    Return txtElectricValue05
                Case 6
                    Return txtElectricValue06
                Case 7
                    Return txtElectricValue07
                Case 8
                    Return txtElectricValue08
                Case 9
                    Return txtElectricValue09
                Case 10
                    Return txtElectricValue10
                Case 11
                    Return txtElectricValue11
                Case 12
                    Return txtElectricValue12
                Case Else
                    Return Nothing
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same month-to-box mapping for the cost boxes, returning Nothing outside 1 to 12.
    ''' </summary>
    Friend ReadOnly Property txtElectricCost(ByVal month As Integer) As TextBox
        Get
            Select Case month
                Case 1
                    Return txtElectricCost01
                Case 2
                    Return txtElectricCost02
                Case 3
                    Return txtElectricCost03
                Case 4
                    Return txtElectricCost04
                Case 5
                    Return txtElectricCost05
                Case 6
                    Return txtElectricCost06
                Case 7
                    Return txtElectricCost07
                Case 8
                    Return txtElectricCost08
                Case 9
                    Return txtElectricCost09
                Case 10
                    Return txtElectricCost10
                Case 11
                    Return txtElectricCost11
                Case 12
                    Return txtElectricCost12
                Case Else
                    Return Nothing
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Finds the other box of the same month by reference comparison, for example txtElectricCost05
    ''' gives txtElectricValue05; returns Nothing for any other control.
    ''' </summary>
    Private Function GetPartner(ByVal t As TextBox) As TextBox
        For mx As Integer = 1 To 12
            If t Is Me(mx) Then
                Return Me.txtElectricCost(mx)
            ElseIf t Is Me.txtElectricCost(mx) Then
                Return Me(mx)
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Per-unit rate, taken from the first ucElectricCost among the parent's controls; yields 0
    ''' when none is found, when its text is not an integer, or on any other exception. It is
    ''' re-read on each access.
    ''' </summary>
    Private ReadOnly Property ConsumeCost() As Integer
        Get
            Try
                Dim consume As ucElectricCost = Nothing
                For Each cc As Control In Me.Parent.Controls
                    If TypeOf cc Is ucElectricCost Then
                        consume = TryCast(cc, ucElectricCost)
                        Exit For
                    End If
                Next
                If consume Is Nothing Then Return 0
                Return CInt(consume.txtUseElectricCost.Text)
            Catch
                Return 0
            End Try
        End Get
    End Property

    ''' <summary>目標値再計算
    ''' </summary>
    ''' <param name="newConsumeCost">新しい基本使用料</param>
    Friend Sub RecalcGoalValues(ByVal newConsumeCost As Integer)
        If mInit Then
            Return
        End If
        If newConsumeCost < 0 Then
            Return
        End If
        ' Only rates from 0 to 99 are applied; other values leave the boxes untouched.
        If Not newConsumeCost < 100 Then
            '現実的にあり得ない
            Return
        End If
        ' Set before the loops so the writes below do not fire the validating handlers.
        mInit = True
        ' Usage mode: cost = rate × usage, for example rate 25 and usage 40 give "1000".
        If Me.optElectricValue.Checked Then
            For x As Integer = 1 To 12
                Me.txtElectricCost(x).Text = CStr(newConsumeCost * CInt(Me(x).Text))
            Next
        ElseIf newConsumeCost = 0 Then
            For x As Integer = 1 To 12
                Me.txtElectricCost(x).Text = "0"
            Next
        Else
            For x As Integer = 1 To 12
                '四捨五入する。小数点以下は切り捨てでもよい
                ' Capped at 9999 for the four-digit kWh box, as in the cost handlers.
                Me(x).Text = CStr(Math.Min(9999, CInt(Math.Round(CInt(Me.txtElectricCost(x).Text) / newConsumeCost))))
            Next
        End If
        mInit = False
    End Sub

    Private Sub optElectricValue_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optElectricValue.CheckedChanged
        ChangeMaskStates()
    End Sub

    Private Sub optMoneyValue_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optMoneyValue.CheckedChanged
        ChangeMaskStates()
    End Sub

    Private Sub chkLumpSet_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLumpSet.CheckedChanged
        ChangeMaskStates()
    End Sub

    ''' <summary>
    ''' Enables only the side the user may edit. It saves and restores the caller's mInit value
    ''' instead of clearing it, so a call made while the flag is set leaves it set.
    ''' </summary>
    Private Sub ChangeMaskStates()
        Dim prev As Boolean = mInit
        mInit = True
        ' Lump mode: only month 1's editable box stays enabled, and months 2 to 12 are disabled
        ' and mirror month 1.
        If chkLumpSet.Checked Then
            If Me.optElectricValue.Checked Then
                txtElectricValue01.Enabled = True
                txtElectricCost01.Enabled = False
            Else
                txtElectricValue01.Enabled = False
                txtElectricCost01.Enabled = True
            End If
            For mx As Integer = 2 To 12
                Me(mx).Enabled = False
                Me.txtElectricCost(mx).Enabled = False
                Me(mx).Text = txtElectricValue01.Text
                Me.txtElectricCost(mx).Text = txtElectricCost01.Text
            Next
        Else
            If Me.optElectricValue.Checked Then
                For mx As Integer = 1 To 12
                    Me(mx).Enabled = True
                    Me.txtElectricCost(mx).Enabled = False
                Next
            Else
                For mx As Integer = 1 To 12
                    Me(mx).Enabled = False
                    Me.txtElectricCost(mx).Enabled = True
                Next
            End If
        End If
        mInit = prev
    End Sub

    ''' <summary>
    ''' Snapshot taken on focus so the first rejected keystroke has a value to restore.
    ''' </summary>
    Private Sub txtElectricValueMark_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mInit Then
            Return
        End If
        Dim tb As TextBox
        tb = TryCast(sender, TextBox)
        If tb Is Nothing Then
            Return
        End If
        mLastValue = tb.Text
    End Sub

    Private Sub txtElectricValueMark_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mInit Then
            Return
        End If
        ' In money mode the usage boxes are derived. Writes to them from the cost handlers end
        ' here, which stops the two sides from recalculating each other.
        If Me.optMoneyValue.Checked Then
            Return
        End If
        Dim tb As TextBox
        tb = TryCast(sender, TextBox)
        If tb Is Nothing Then
            Return
        End If
        If mElectricValueRegex.IsMatch(tb.Text) Then
            mLastValue = tb.Text
        Else
            SystemSounds.Beep.Play()
            ' Restoring the text raises TextChanged again; that nested call matches the saved
            ' value and accepts it.
            tb.Text = mLastValue
        End If
        Dim p As TextBox
        p = Me.GetPartner(tb)
        If p IsNot Nothing Then
            ' The "0" prefix lets empty text parse as 0: "12" at rate 25 gives 12 × 25 = 300.
            p.Text = CStr(CInt("0" & tb.Text) * ConsumeCost)
        End If
        ' Keeps months 2 to 12 equal to month 1 after every edit in lump mode.
        If chkLumpSet.Checked Then
            For mx As Integer = 2 To 12
                Me(mx).Text = txtElectricValue01.Text
                Me.txtElectricCost(mx).Text = txtElectricCost01.Text
            Next
        End If
        '基本使用料を調べて金額を計算する
    End Sub

    ''' <summary>
    ''' On leaving a usage box, empty text becomes "0" and the partner cost is recomputed from the
    ''' settled value.
    ''' </summary>
    Private Sub txtElectricValueMark_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mInit Then
            Return
        End If
        Dim tb As TextBox
        tb = TryCast(sender, TextBox)
        If tb Is Nothing Then
            Return
        End If
        If tb.Text = "" Then
            tb.Text = "0"
        End If
        Dim p As TextBox
        p = Me.GetPartner(tb)
        If p IsNot Nothing Then
            p.Text = CStr(CInt(tb.Text) * ConsumeCost)
        End If
        If chkLumpSet.Checked Then
            For mx As Integer = 2 To 12
                Me(mx).Text = txtElectricValue01.Text
                Me.txtElectricCost(mx).Text = txtElectricCost01.Text
            Next
        End If
    End Sub

    Private Sub txtElectricCostMark_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mInit Then
            Return
        End If
        Dim tb As TextBox
        tb = TryCast(sender, TextBox)
        If tb Is Nothing Then
            Return
        End If
        mLastValue = tb.Text
    End Sub

    Private Sub txtElectricCostMark_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mInit Then
            Return
        End If
        ' In usage mode the cost boxes are derived, so writes coming from the usage handlers stop
        ' here.
        If Me.optElectricValue.Checked Then
            Return
        End If
        Dim tb As TextBox
        tb = TryCast(sender, TextBox)
        If tb Is Nothing Then
            Return
        End If
        ' With a zero rate no usage can be derived, so only "" or "0" is accepted as a cost.
        If ConsumeCost = 0 Then
            If tb.Text = "" OrElse tb.Text = "0" Then
                mLastValue = tb.Text
            Else
                SystemSounds.Beep.Play()
                tb.Text = mLastValue
            End If
        ElseIf mElectricCostRegex.IsMatch(tb.Text) Then
            mLastValue = tb.Text
        Else
            SystemSounds.Beep.Play()
            tb.Text = mLastValue
        End If
        ' Unlike the usage handler, an emptied cost box becomes "0" at once.
        If tb.Text = "" Then
            tb.Text = "0"
        End If
        If ConsumeCost = 0 Then
            '片方0の場合除算は行わない。
        Else
            Dim p As TextBox
            p = Me.GetPartner(tb)
            ' Passing the month-1 cost through CInt drops leading zeros, for example "007" becomes
            ' "7", so the value mirrored in lump mode is normalized.
            Me.txtElectricCost01.Text = CStr(CInt(Me.txtElectricCost01.Text))
            If p IsNot Nothing Then
                ' Cost 1000 at rate 30 gives 33.3, which rounds to 33; the result is capped at
                ' 9999 to fit the four-digit usage box.
                p.Text = CStr(Math.Min(9999, CInt(Math.Round(CInt("0" & tb.Text) / ConsumeCost))))
            End If
        End If
        If chkLumpSet.Checked Then
            For mx As Integer = 2 To 12
                Me(mx).Text = txtElectricValue01.Text
                Me.txtElectricCost(mx).Text = txtElectricCost01.Text
            Next
        End If
        '基本使用料を調べて使用量を計算する
    End Sub

    ''' <summary>
    ''' On leaving a cost box, empty text becomes "0" and the usage is derived again when a rate
    ''' exists.
    ''' </summary>
    Private Sub txtElectricCostMark_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mInit Then
            Return
        End If
        Dim tb As TextBox
        tb = TryCast(sender, TextBox)
        If tb Is Nothing Then
            Return
        End If
        If tb.Text = "" Then
            tb.Text = "0"
        End If
        If ConsumeCost = 0 Then
            '片方0の場合除算は行わない。
        Else
            Dim p As TextBox
            p = Me.GetPartner(tb)
            If p IsNot Nothing Then
                p.Text = CStr(Math.Min(9999, CInt(Math.Round(CInt(tb.Text) / ConsumeCost))))
            End If
        End If
        If chkLumpSet.Checked Then
            ' Normalizes month 1's cost before it is copied to the other months.
            Me.txtElectricCost01.Text = CStr(CInt(Me.txtElectricCost01.Text))
            For mx As Integer = 2 To 12
                Me(mx).Text = txtElectricValue01.Text
                Me.txtElectricCost(mx).Text = txtElectricCost01.Text
            Next
        End If
    End Sub
End Class
