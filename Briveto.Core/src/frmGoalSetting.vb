''' <summary>
''' A settings dialog that edits a GraphCondition the caller supplies. On load it copies four
''' electricity rates and twelve monthly targets into two user controls and shows the target panel
''' first; buttons and menu items switch between the two panels. Closing is cancelled unless OK or
''' Cancel sets allowClose. OK writes every field back into the same GraphCondition object, while
''' Cancel writes nothing back. GraphCondition must be set before the form loads, because loading
''' reads from it.
''' </summary>
Friend Class frmGoalSetting
    '目標設定
    Private mGraphCondition As GraphCondition
    '条件ステージ参照品

    Public Sub New()
        InitializeComponent()
        ' btnOK_Click has no Handles clause, so this AddHandler is its only wiring.
        AddHandler btnOK.Click, AddressOf btnOK_Click
    End Sub

    Friend Property GraphCondition() As GraphCondition
        Get
            Return mGraphCondition
        End Get
        Set(ByVal Value As GraphCondition)
            mGraphCondition = Value
        End Set
    End Property

    Private Sub SetElectricCostInit()
        With ucElectricCost
            ' mInit is True only while the fields are being filled from mGraphCondition.
            .mInit = True

            .txtGeneElectricCost.Text = mGraphCondition.GenerateCost.ToString
            .txtUseElectricCost.Text = mGraphCondition.ConsumeCost.ToString
            .txtSellElectricCost.Text = mGraphCondition.SellCost.ToString
            .txtBuyElectricCost.Text = mGraphCondition.BuyCost.ToString

            ' Joins the four resource strings with CR LF, so the warning shows as four lines.
            .lblWarning.Text = My.Resources.ID_WARNING_MSG_RYOKIN_KANZAN_1 & _
                Chr(13) & Chr(10) & My.Resources.ID_WARNING_MSG_RYOKIN_KANZAN_2 _
                & Chr(13) & Chr(10) & My.Resources.ID_WARNING_MSG_RYOKIN_KANZAN_3 _
                & Chr(13) & Chr(10) & My.Resources.ID_WARNING_MSG_RYOKIN_KANZAN_4
            .mInit = False
        End With
    End Sub

    Private Sub SetGoalValueInit()
        With Me.ucGoalValue
            .mInit = True

            If mGraphCondition.SetElectricTargetValue Then
                .optElectricValue.Checked = True
            Else
                .optMoneyValue.Checked = True
            End If

            .chkLumpSet.Checked = mGraphCondition.LumpSet

            Dim i As Integer
            ' Months are indexed 1 through 12, matching the loop in btnOK_Click.
            For i = 1 To 12
                .txtElectricValue(i).Text = mGraphCondition.TargetEnergy(i).ToString()
                .txtElectricCost(i).Text = mGraphCondition.TargetCost(i).ToString()
            Next

            .mInit = False
        End With
    End Sub
    Private Sub frmGoalSetting_Load( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "設定"
        SetElectricCostInit()

        SetGoalValueInit()

        ' Calling the handler directly picks the target panel at startup. If ucGoalValue is
        ' already visible, the handler changes nothing, not even the button selection.
        btnGoalValue_Click(Me, New System.EventArgs)

    End Sub

    Private Sub btnGoalValue_Click( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles btnGoalValue.Click


        ' Acts only when the panel is hidden, so a repeated click does not call SelectButton
        ' again.
        If Not Me.ucGoalValue.Visible Then
            Me.ucGoalValue.Visible = True
            Me.ucGoalValue.BringToFront()

            Me.ucElectricCost.Visible = False
            SelectButton(btnGoalValue)
        End If
    End Sub

    Private Sub miGoalValue_Click( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles miGoalValue.Click
        ' Each menu item reuses its button's handler, so both paths behave the same.
        btnGoalValue_Click(sender, e)
    End Sub

    Private Sub btnElectricCost_Click( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles btnElectricCost.Click

        If Not Me.ucElectricCost.Visible Then
            Me.ucElectricCost.Visible = True
            Me.ucElectricCost.BringToFront()

            Me.ucGoalValue.Visible = False
            SelectButton(btnElectricCost)
        End If
    End Sub

    Private Sub miElectricCost_Click( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles miElectricCost.Click
        btnElectricCost_Click(sender, e)
    End Sub

    ' フォーム終了動作のキャンセルを行うためのフラグ
    Private allowClose As Boolean

    Private Sub frmGoalSetting_Closing( _
     ByVal sender As System.Object, _
     ByVal e As System.ComponentModel.CancelEventArgs) _
     Handles MyBase.Closing
        ' Every close is cancelled unless allowClose is set, so the title bar and Alt+F4 cannot close
        ' the dialog.
        If Not (allowClose) Then
            e.Cancel = True
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        With ucElectricCost
            ' The "0" prefix lets an empty box become "0" and convert to 0, while "25" becomes
            ' "025" and converts to 25.
            mGraphCondition.GenerateCost = CInt("0" & .txtGeneElectricCost.Text)
            mGraphCondition.ConsumeCost = CInt("0" & .txtUseElectricCost.Text)
            mGraphCondition.SellCost = CInt("0" & .txtSellElectricCost.Text)
            mGraphCondition.BuyCost = CInt("0" & .txtBuyElectricCost.Text)
        End With
        With Me.ucGoalValue
            mGraphCondition.SetElectricTargetValue = .optElectricValue.Checked
            mGraphCondition.LumpSet = .chkLumpSet.Checked
            For i As Integer = 1 To 12
                mGraphCondition.TargetEnergy(i) = CInt("0" & .txtElectricValue(i).Text)
                mGraphCondition.TargetCost(i) = CInt("0" & .txtElectricCost(i).Text)
            Next
        End With
        ' DialogResult is set before Close so the caller sees OK once the dialog returns.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' allowClose must be True before Close, or the Closing handler cancels the close.
        allowClose = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

        ' This is the same flag rule as OK, but without saving anything.
        allowClose = True

        Me.Close()
    End Sub
End Class
