Imports System.Text.RegularExpressions
Imports System.Media
''' <summary>料金単価</summary>
Public Class ucElectricCost
    ''' <summary>
    ''' While True, the Enter, TextChanged and Validated handlers return at once.
    ''' </summary>
    Friend mInit As Boolean = False
    Private mLastValue As String
    Private mElectricCostRegex As Regex

    Sub New()
        InitializeComponent()
        ' Accepts zero to two digits only, so "", "7" and "99" match while "100" or "1a" fail; an
        ' empty box is allowed while typing and only becomes "0" when the box is left.
        mElectricCostRegex = New Regex("^\d{0,2}$", RegexOptions.Compiled)

        ' The four boxes share one set of handlers, which tell the boxes apart by sender, and they
        ' share the single mLastValue.
        For Each tb As TextBox In New TextBox() {txtGeneElectricCost, txtUseElectricCost, txtSellElectricCost, txtBuyElectricCost}
            AddHandler tb.Enter, AddressOf Me.txtElectricCostMark_Enter
            AddHandler tb.TextChanged, AddressOf Me.txtElectricCostMark_TextChanged
            AddHandler tb.Validated, AddressOf Me.txtElectricCostMark_Validated
        Next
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
        ' Recording the text on entry gives a rejected first keystroke a value to fall back to.
        mLastValue = tb.Text
    End Sub

    Private Sub txtElectricCostMark_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mInit Then
            Return
        End If
        Dim tb As TextBox
        tb = TryCast(sender, TextBox)
        If tb Is Nothing Then
            Return
        End If
        If mElectricCostRegex.IsMatch(tb.Text) Then
            mLastValue = tb.Text
        Else
            SystemSounds.Beep.Play()
            ' Assigning Text raises TextChanged again, so the restored value goes through this
            ' same check.
            tb.Text = mLastValue
        End If
        ' 基本使用料が変われば目標値を再計算する
        If tb Is txtUseElectricCost Then
            ' Every ucGoalValue among the parent's controls is told the new cost; the "0" prefix
            ' turns "" into 0 and "12" into 12.
            For Each cc As Control In Me.Parent.Controls
                If TypeOf cc Is ucGoalValue Then
                    CType(cc, ucGoalValue).RecalcGoalValues(CInt("0" & tb.Text))
                End If
            Next
        End If
    End Sub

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
            ' This assignment raises TextChanged, so leaving the use-cost box empty also
            ' recalculates the goal values with 0.
            tb.Text = "0"
        End If
    End Sub
End Class
