<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucGoalValue
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.optElectricValue = New System.Windows.Forms.RadioButton()
        Me.optMoneyValue = New System.Windows.Forms.RadioButton()
        Me.chkLumpSet = New System.Windows.Forms.CheckBox()
        Me.grp01 = New System.Windows.Forms.GroupBox()
        Me.txtElectricValue01 = New System.Windows.Forms.TextBox()
        Me.lblKwh01 = New System.Windows.Forms.Label()
        Me.txtElectricCost01 = New System.Windows.Forms.TextBox()
        Me.lblYen01 = New System.Windows.Forms.Label()
        Me.grp02 = New System.Windows.Forms.GroupBox()
        Me.txtElectricValue02 = New System.Windows.Forms.TextBox()
        Me.lblKwh02 = New System.Windows.Forms.Label()
        Me.txtElectricCost02 = New System.Windows.Forms.TextBox()
        Me.lblYen02 = New System.Windows.Forms.Label()
        Me.grp03 = New System.Windows.Forms.GroupBox()
        Me.txtElectricValue03 = New System.Windows.Forms.TextBox()
        Me.lblKwh03 = New System.Windows.Forms.Label()
        Me.txtElectricCost03 = New System.Windows.Forms.TextBox()
        Me.lblYen03 = New System.Windows.Forms.Label()
        Me.grp05 = New System.Windows.Forms.GroupBox()
        Me.txtElectricValue05 = New System.Windows.Forms.TextBox()
        Me.lblKwh05 = New System.Windows.Forms.Label()
        Me.txtElectricCost05 = New System.Windows.Forms.TextBox()
        Me.lblYen05 = New System.Windows.Forms.Label()
        Me.grp07 = New System.Windows.Forms.GroupBox()
        Me.txtElectricValue07 = New System.Windows.Forms.TextBox()
        Me.lblKwh07 = New System.Windows.Forms.Label()
        Me.txtElectricCost07 = New System.Windows.Forms.TextBox()
        Me.lblYen07 = New System.Windows.Forms.Label()
        Me.grp09 = New System.Windows.Forms.GroupBox()
        Me.txtElectricValue09 = New System.Windows.Forms.TextBox()
        Me.lblKwh09 = New System.Windows.Forms.Label()
        Me.txtElectricCost09 = New System.Windows.Forms.TextBox()
        Me.lblYen09 = New System.Windows.Forms.Label()
        Me.grp11 = New System.Windows.Forms.GroupBox()
        Me.txtElectricValue11 = New System.Windows.Forms.TextBox()
        Me.lblKwh11 = New System.Windows.Forms.Label()
        Me.txtElectricCost11 = New System.Windows.Forms.TextBox()
        Me.lblYen11 = New System.Windows.Forms.Label()
        Me.grp04 = New System.Windows.Forms.GroupBox()
        Me.txtElectricValue04 = New System.Windows.Forms.TextBox()
        Me.lblKwh04 = New System.Windows.Forms.Label()
        Me.txtElectricCost04 = New System.Windows.Forms.TextBox()
        Me.lblYen04 = New System.Windows.Forms.Label()
        Me.grp06 = New System.Windows.Forms.GroupBox()
        Me.txtElectricValue06 = New System.Windows.Forms.TextBox()
        Me.lblKwh06 = New System.Windows.Forms.Label()
        Me.txtElectricCost06 = New System.Windows.Forms.TextBox()
        Me.lblYen06 = New System.Windows.Forms.Label()
        Me.grp08 = New System.Windows.Forms.GroupBox()
        Me.txtElectricValue08 = New System.Windows.Forms.TextBox()
        Me.lblKwh08 = New System.Windows.Forms.Label()
        Me.txtElectricCost08 = New System.Windows.Forms.TextBox()
        Me.lblYen08 = New System.Windows.Forms.Label()
        Me.grp10 = New System.Windows.Forms.GroupBox()
        Me.txtElectricValue10 = New System.Windows.Forms.TextBox()
        Me.lblKwh10 = New System.Windows.Forms.Label()
        Me.txtElectricCost10 = New System.Windows.Forms.TextBox()
        Me.lblYen10 = New System.Windows.Forms.Label()
        Me.grp12 = New System.Windows.Forms.GroupBox()
        Me.txtElectricValue12 = New System.Windows.Forms.TextBox()
        Me.lblKwh12 = New System.Windows.Forms.Label()
        Me.txtElectricCost12 = New System.Windows.Forms.TextBox()
        Me.lblYen12 = New System.Windows.Forms.Label()
        Me.grp01.SuspendLayout()
        Me.grp02.SuspendLayout()
        Me.grp03.SuspendLayout()
        Me.grp05.SuspendLayout()
        Me.grp07.SuspendLayout()
        Me.grp09.SuspendLayout()
        Me.grp11.SuspendLayout()
        Me.grp04.SuspendLayout()
        Me.grp06.SuspendLayout()
        Me.grp08.SuspendLayout()
        Me.grp10.SuspendLayout()
        Me.grp12.SuspendLayout()
        Me.SuspendLayout()
        '
        'optElectricValue
        '
        Me.optElectricValue.AutoSize = True
        Me.optElectricValue.Location = New System.Drawing.Point(44, 3)
        Me.optElectricValue.Name = "optElectricValue"
        Me.optElectricValue.Size = New System.Drawing.Size(154, 20)
        Me.optElectricValue.TabIndex = 0
        Me.optElectricValue.TabStop = True
        Me.optElectricValue.Text = "電力量で設定する"
        Me.optElectricValue.UseVisualStyleBackColor = True
        '
        'optMoneyValue
        '
        Me.optMoneyValue.AutoSize = True
        Me.optMoneyValue.Location = New System.Drawing.Point(253, 3)
        Me.optMoneyValue.Name = "optMoneyValue"
        Me.optMoneyValue.Size = New System.Drawing.Size(138, 20)
        Me.optMoneyValue.TabIndex = 1
        Me.optMoneyValue.TabStop = True
        Me.optMoneyValue.Text = "金額で設定する"
        Me.optMoneyValue.UseVisualStyleBackColor = True
        '
        'chkLumpSet
        '
        Me.chkLumpSet.AutoSize = True
        Me.chkLumpSet.Location = New System.Drawing.Point(44, 29)
        Me.chkLumpSet.Name = "chkLumpSet"
        Me.chkLumpSet.Size = New System.Drawing.Size(203, 20)
        Me.chkLumpSet.TabIndex = 2
        Me.chkLumpSet.Text = "１月の設定値で一括設定"
        Me.chkLumpSet.UseVisualStyleBackColor = True
        '
        'grp01
        '
        Me.grp01.Controls.Add(Me.txtElectricValue01)
        Me.grp01.Controls.Add(Me.lblKwh01)
        Me.grp01.Controls.Add(Me.txtElectricCost01)
        Me.grp01.Controls.Add(Me.lblYen01)
        Me.grp01.Location = New System.Drawing.Point(44, 55)
        Me.grp01.Name = "grp01"
        Me.grp01.Size = New System.Drawing.Size(203, 53)
        Me.grp01.TabIndex = 3
        Me.grp01.TabStop = False
        Me.grp01.Text = "１月"
        '
        'txtElectricValue01
        '
        Me.txtElectricValue01.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtElectricValue01.Location = New System.Drawing.Point(7, 23)
        Me.txtElectricValue01.MaxLength = 4
        Me.txtElectricValue01.Name = "txtElectricValue01"
        Me.txtElectricValue01.Size = New System.Drawing.Size(49, 23)
        Me.txtElectricValue01.TabIndex = 0
        Me.txtElectricValue01.Text = "9999"
        Me.txtElectricValue01.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblKwh01
        '
        Me.lblKwh01.AutoSize = True
        Me.lblKwh01.Location = New System.Drawing.Point(62, 26)
        Me.lblKwh01.Name = "lblKwh01"
        Me.lblKwh01.Size = New System.Drawing.Size(32, 16)
        Me.lblKwh01.TabIndex = 1
        Me.lblKwh01.Text = "kWh"
        '
        'txtElectricCost01
        '
        Me.txtElectricCost01.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtElectricCost01.Location = New System.Drawing.Point(100, 22)
        Me.txtElectricCost01.MaxLength = 6
        Me.txtElectricCost01.Name = "txtElectricCost01"
        Me.txtElectricCost01.Size = New System.Drawing.Size(66, 23)
        Me.txtElectricCost01.TabIndex = 2
        Me.txtElectricCost01.Text = "999999"
        Me.txtElectricCost01.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblYen01
        '
        Me.lblYen01.AutoSize = True
        Me.lblYen01.Location = New System.Drawing.Point(171, 25)
        Me.lblYen01.Name = "lblYen01"
        Me.lblYen01.Size = New System.Drawing.Size(24, 16)
        Me.lblYen01.TabIndex = 3
        Me.lblYen01.Text = "円"
        '
        'grp02
        '
        Me.grp02.Controls.Add(Me.txtElectricValue02)
        Me.grp02.Controls.Add(Me.lblKwh02)
        Me.grp02.Controls.Add(Me.txtElectricCost02)
        Me.grp02.Controls.Add(Me.lblYen02)
        Me.grp02.Location = New System.Drawing.Point(253, 55)
        Me.grp02.Name = "grp02"
        Me.grp02.Size = New System.Drawing.Size(203, 53)
        Me.grp02.TabIndex = 4
        Me.grp02.TabStop = False
        Me.grp02.Text = "２月"
        '
        'txtElectricValue02
        '
        Me.txtElectricValue02.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtElectricValue02.Location = New System.Drawing.Point(7, 23)
        Me.txtElectricValue02.MaxLength = 4
        Me.txtElectricValue02.Name = "txtElectricValue02"
        Me.txtElectricValue02.Size = New System.Drawing.Size(49, 23)
        Me.txtElectricValue02.TabIndex = 0
        Me.txtElectricValue02.Text = "9999"
        Me.txtElectricValue02.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblKwh02
        '
        Me.lblKwh02.AutoSize = True
        Me.lblKwh02.Location = New System.Drawing.Point(62, 26)
        Me.lblKwh02.Name = "lblKwh02"
        Me.lblKwh02.Size = New System.Drawing.Size(32, 16)
        Me.lblKwh02.TabIndex = 1
        Me.lblKwh02.Text = "kWh"
        '
        'txtElectricCost02
        '
        Me.txtElectricCost02.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtElectricCost02.Location = New System.Drawing.Point(100, 22)
        Me.txtElectricCost02.MaxLength = 6
        Me.txtElectricCost02.Name = "txtElectricCost02"
        Me.txtElectricCost02.Size = New System.Drawing.Size(66, 23)
        Me.txtElectricCost02.TabIndex = 2
        Me.txtElectricCost02.Text = "999999"
        Me.txtElectricCost02.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblYen02
        '
        Me.lblYen02.AutoSize = True
        Me.lblYen02.Location = New System.Drawing.Point(171, 25)
        Me.lblYen02.Name = "lblYen02"
        Me.lblYen02.Size = New System.Drawing.Size(24, 16)
        Me.lblYen02.TabIndex = 3
        Me.lblYen02.Text = "円"
        '
        'grp03
        '
        Me.grp03.Controls.Add(Me.txtElectricValue03)
        Me.grp03.Controls.Add(Me.lblKwh03)
        Me.grp03.Controls.Add(Me.txtElectricCost03)
        Me.grp03.Controls.Add(Me.lblYen03)
        Me.grp03.Location = New System.Drawing.Point(44, 114)
        Me.grp03.Name = "grp03"
        Me.grp03.Size = New System.Drawing.Size(203, 53)
        Me.grp03.TabIndex = 5
        Me.grp03.TabStop = False
        Me.grp03.Text = "３月"
        '
        'txtElectricValue03
        '
        Me.txtElectricValue03.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtElectricValue03.Location = New System.Drawing.Point(7, 23)
        Me.txtElectricValue03.MaxLength = 4
        Me.txtElectricValue03.Name = "txtElectricValue03"
        Me.txtElectricValue03.Size = New System.Drawing.Size(49, 23)
        Me.txtElectricValue03.TabIndex = 0
        Me.txtElectricValue03.Text = "9999"
        Me.txtElectricValue03.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblKwh03
        '
        Me.lblKwh03.AutoSize = True
        Me.lblKwh03.Location = New System.Drawing.Point(62, 26)
        Me.lblKwh03.Name = "lblKwh03"
        Me.lblKwh03.Size = New System.Drawing.Size(32, 16)
        Me.lblKwh03.TabIndex = 1
        Me.lblKwh03.Text = "kWh"
        '
        'txtElectricCost03
        '
        Me.txtElectricCost03.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtElectricCost03.Location = New System.Drawing.Point(100, 22)
        Me.txtElectricCost03.MaxLength = 6
        Me.txtElectricCost03.Name = "txtElectricCost03"
        Me.txtElectricCost03.Size = New System.Drawing.Size(66, 23)
        Me.txtElectricCost03.TabIndex = 2
        Me.txtElectricCost03.Text = "999999"
        Me.txtElectricCost03.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblYen03
        '
        Me.lblYen03.AutoSize = True
        Me.lblYen03.Location = New System.Drawing.Point(171, 25)
        Me.lblYen03.Name = "lblYen03"
        Me.lblYen03.Size = New System.Drawing.Size(24, 16)
        Me.lblYen03.TabIndex = 3
        Me.lblYen03.Text = "円"
        '
        'grp05
        '
        Me.grp05.Controls.Add(Me.txtElectricValue05)
        Me.grp05.Controls.Add(Me.lblKwh05)
        Me.grp05.Controls.Add(Me.txtElectricCost05)
        Me.grp05.Controls.Add(Me.lblYen05)
        Me.grp05.Location = New System.Drawing.Point(44, 173)
        Me.grp05.Name = "grp05"
        Me.grp05.Size = New System.Drawing.Size(203, 53)
        Me.grp05.TabIndex = 7
        Me.grp05.TabStop = False
        Me.grp05.Text = "５月"
        '
        'txtElectricValue05
        '
        Me.txtElectricValue05.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtElectricValue05.Location = New System.Drawing.Point(7, 23)
        Me.txtElectricValue05.MaxLength = 4
        Me.txtElectricValue05.Name = "txtElectricValue05"
        Me.txtElectricValue05.Size = New System.Drawing.Size(49, 23)
        Me.txtElectricValue05.TabIndex = 0
        Me.txtElectricValue05.Text = "9999"
        Me.txtElectricValue05.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblKwh05
        '
        Me.lblKwh05.AutoSize = True
        Me.lblKwh05.Location = New System.Drawing.Point(62, 26)
        Me.lblKwh05.Name = "lblKwh05"
        Me.lblKwh05.Size = New System.Drawing.Size(32, 16)
        Me.lblKwh05.TabIndex = 1
        Me.lblKwh05.Text = "kWh"
        '
        'txtElectricCost05
        '
        Me.txtElectricCost05.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtElectricCost05.Location = New System.Drawing.Point(100, 22)
        Me.txtElectricCost05.MaxLength = 6
        Me.txtElectricCost05.Name = "txtElectricCost05"
        Me.txtElectricCost05.Size = New System.Drawing.Size(66, 23)
        Me.txtElectricCost05.TabIndex = 2
        Me.txtElectricCost05.Text = "999999"
        Me.txtElectricCost05.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblYen05
        '
        Me.lblYen05.AutoSize = True
        Me.lblYen05.Location = New System.Drawing.Point(171, 25)
        Me.lblYen05.Name = "lblYen05"
        Me.lblYen05.Size = New System.Drawing.Size(24, 16)
        Me.lblYen05.TabIndex = 3
        Me.lblYen05.Text = "円"
        '
        'grp07
        '
        Me.grp07.Controls.Add(Me.txtElectricValue07)
        Me.grp07.Controls.Add(Me.lblKwh07)
        Me.grp07.Controls.Add(Me.txtElectricCost07)
        Me.grp07.Controls.Add(Me.lblYen07)
        Me.grp07.Location = New System.Drawing.Point(44, 232)
        Me.grp07.Name = "grp07"
        Me.grp07.Size = New System.Drawing.Size(203, 53)
        Me.grp07.TabIndex = 9
        Me.grp07.TabStop = False
        Me.grp07.Text = "７月"
        '
        'txtElectricValue07
        '
        Me.txtElectricValue07.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtElectricValue07.Location = New System.Drawing.Point(7, 23)
        Me.txtElectricValue07.MaxLength = 4
        Me.txtElectricValue07.Name = "txtElectricValue07"
        Me.txtElectricValue07.Size = New System.Drawing.Size(49, 23)
        Me.txtElectricValue07.TabIndex = 0
        Me.txtElectricValue07.Text = "9999"
        Me.txtElectricValue07.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblKwh07
        '
        Me.lblKwh07.AutoSize = True
        Me.lblKwh07.Location = New System.Drawing.Point(62, 26)
        Me.lblKwh07.Name = "lblKwh07"
        Me.lblKwh07.Size = New System.Drawing.Size(32, 16)
        Me.lblKwh07.TabIndex = 1
        Me.lblKwh07.Text = "kWh"
        '
        'txtElectricCost07
        '
        Me.txtElectricCost07.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtElectricCost07.Location = New System.Drawing.Point(100, 22)
        Me.txtElectricCost07.MaxLength = 6
        Me.txtElectricCost07.Name = "txtElectricCost07"
        Me.txtElectricCost07.Size = New System.Drawing.Size(66, 23)
        Me.txtElectricCost07.TabIndex = 2
        Me.txtElectricCost07.Text = "999999"
        Me.txtElectricCost07.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblYen07
        '
        Me.lblYen07.AutoSize = True
        Me.lblYen07.Location = New System.Drawing.Point(171, 25)
        Me.lblYen07.Name = "lblYen07"
        Me.lblYen07.Size = New System.Drawing.Size(24, 16)
        Me.lblYen07.TabIndex = 3
        Me.lblYen07.Text = "円"
        '
        'grp09
        '
        Me.grp09.Controls.Add(Me.txtElectricValue09)
        Me.grp09.Controls.Add(Me.lblKwh09)
        Me.grp09.Controls.Add(Me.txtElectricCost09)
        Me.grp09.Controls.Add(Me.lblYen09)
        Me.grp09.Location = New System.Drawing.Point(44, 291)
        Me.grp09.Name = "grp09"
        Me.grp09.Size = New System.Drawing.Size(203, 53)
        Me.grp09.TabIndex = 11
        Me.grp09.TabStop = False
        Me.grp09.Text = "９月"
        '
        'txtElectricValue09
        '
        Me.txtElectricValue09.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtElectricValue09.Location = New System.Drawing.Point(7, 23)
        Me.txtElectricValue09.MaxLength = 4
        Me.txtElectricValue09.Name = "txtElectricValue09"
        Me.txtElectricValue09.Size = New System.Drawing.Size(49, 23)
        Me.txtElectricValue09.TabIndex = 0
        Me.txtElectricValue09.Text = "9999"
        Me.txtElectricValue09.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblKwh09
        '
        Me.lblKwh09.AutoSize = True
        Me.lblKwh09.Location = New System.Drawing.Point(62, 26)
        Me.lblKwh09.Name = "lblKwh09"
        Me.lblKwh09.Size = New System.Drawing.Size(32, 16)
        Me.lblKwh09.TabIndex = 1
        Me.lblKwh09.Text = "kWh"
        '
        'txtElectricCost09
        '
        Me.txtElectricCost09.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtElectricCost09.Location = New System.Drawing.Point(100, 22)
        Me.txtElectricCost09.MaxLength = 6
        Me.txtElectricCost09.Name = "txtElectricCost09"
        Me.txtElectricCost09.Size = New System.Drawing.Size(66, 23)
        Me.txtElectricCost09.TabIndex = 2
        Me.txtElectricCost09.Text = "999999"
        Me.txtElectricCost09.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblYen09
        '
        Me.lblYen09.AutoSize = True
        Me.lblYen09.Location = New System.Drawing.Point(171, 25)
        Me.lblYen09.Name = "lblYen09"
        Me.lblYen09.Size = New System.Drawing.Size(24, 16)
        Me.lblYen09.TabIndex = 3
        Me.lblYen09.Text = "円"
        '
        'grp11
        '
        Me.grp11.Controls.Add(Me.txtElectricValue11)
        Me.grp11.Controls.Add(Me.lblKwh11)
        Me.grp11.Controls.Add(Me.txtElectricCost11)
        Me.grp11.Controls.Add(Me.lblYen11)
        Me.grp11.Location = New System.Drawing.Point(44, 350)
        Me.grp11.Name = "grp11"
        Me.grp11.Size = New System.Drawing.Size(203, 53)
        Me.grp11.TabIndex = 13
        Me.grp11.TabStop = False
        Me.grp11.Text = "１１月"
        '
        'txtElectricValue11
        '
        Me.txtElectricValue11.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtElectricValue11.Location = New System.Drawing.Point(7, 23)
        Me.txtElectricValue11.MaxLength = 4
        Me.txtElectricValue11.Name = "txtElectricValue11"
        Me.txtElectricValue11.Size = New System.Drawing.Size(49, 23)
        Me.txtElectricValue11.TabIndex = 0
        Me.txtElectricValue11.Text = "9999"
        Me.txtElectricValue11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblKwh11
        '
        Me.lblKwh11.AutoSize = True
        Me.lblKwh11.Location = New System.Drawing.Point(62, 26)
        Me.lblKwh11.Name = "lblKwh11"
        Me.lblKwh11.Size = New System.Drawing.Size(32, 16)
        Me.lblKwh11.TabIndex = 1
        Me.lblKwh11.Text = "kWh"
        '
        'txtElectricCost11
        '
        Me.txtElectricCost11.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtElectricCost11.Location = New System.Drawing.Point(100, 22)
        Me.txtElectricCost11.MaxLength = 6
        Me.txtElectricCost11.Name = "txtElectricCost11"
        Me.txtElectricCost11.Size = New System.Drawing.Size(66, 23)
        Me.txtElectricCost11.TabIndex = 2
        Me.txtElectricCost11.Text = "999999"
        Me.txtElectricCost11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblYen11
        '
        Me.lblYen11.AutoSize = True
        Me.lblYen11.Location = New System.Drawing.Point(171, 25)
        Me.lblYen11.Name = "lblYen11"
        Me.lblYen11.Size = New System.Drawing.Size(24, 16)
        Me.lblYen11.TabIndex = 3
        Me.lblYen11.Text = "円"
        '
        'grp04
        '
        Me.grp04.Controls.Add(Me.txtElectricValue04)
        Me.grp04.Controls.Add(Me.lblKwh04)
        Me.grp04.Controls.Add(Me.txtElectricCost04)
        Me.grp04.Controls.Add(Me.lblYen04)
        Me.grp04.Location = New System.Drawing.Point(253, 114)
        Me.grp04.Name = "grp04"
        Me.grp04.Size = New System.Drawing.Size(203, 53)
        Me.grp04.TabIndex = 6
        Me.grp04.TabStop = False
        Me.grp04.Text = "４月"
        '
        'txtElectricValue04
        '
        Me.txtElectricValue04.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtElectricValue04.Location = New System.Drawing.Point(7, 23)
        Me.txtElectricValue04.MaxLength = 4
        Me.txtElectricValue04.Name = "txtElectricValue04"
        Me.txtElectricValue04.Size = New System.Drawing.Size(49, 23)
        Me.txtElectricValue04.TabIndex = 0
        Me.txtElectricValue04.Text = "9999"
        Me.txtElectricValue04.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblKwh04
        '
        Me.lblKwh04.AutoSize = True
        Me.lblKwh04.Location = New System.Drawing.Point(62, 26)
        Me.lblKwh04.Name = "lblKwh04"
        Me.lblKwh04.Size = New System.Drawing.Size(32, 16)
        Me.lblKwh04.TabIndex = 1
        Me.lblKwh04.Text = "kWh"
        '
        'txtElectricCost04
        '
        Me.txtElectricCost04.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtElectricCost04.Location = New System.Drawing.Point(100, 22)
        Me.txtElectricCost04.MaxLength = 6
        Me.txtElectricCost04.Name = "txtElectricCost04"
        Me.txtElectricCost04.Size = New System.Drawing.Size(66, 23)
        Me.txtElectricCost04.TabIndex = 2
        Me.txtElectricCost04.Text = "999999"
        Me.txtElectricCost04.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblYen04
        '
        Me.lblYen04.AutoSize = True
        Me.lblYen04.Location = New System.Drawing.Point(171, 25)
        Me.lblYen04.Name = "lblYen04"
        Me.lblYen04.Size = New System.Drawing.Size(24, 16)
        Me.lblYen04.TabIndex = 3
        Me.lblYen04.Text = "円"
        '
        'grp06
        '
        Me.grp06.Controls.Add(Me.txtElectricValue06)
        Me.grp06.Controls.Add(Me.lblKwh06)
        Me.grp06.Controls.Add(Me.txtElectricCost06)
        Me.grp06.Controls.Add(Me.lblYen06)
        Me.grp06.Location = New System.Drawing.Point(253, 173)
        Me.grp06.Name = "grp06"
        Me.grp06.Size = New System.Drawing.Size(203, 53)
        Me.grp06.TabIndex = 8
        Me.grp06.TabStop = False
        Me.grp06.Text = "６月"
        '
        'txtElectricValue06
        '
        Me.txtElectricValue06.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtElectricValue06.Location = New System.Drawing.Point(7, 23)
        Me.txtElectricValue06.MaxLength = 4
        Me.txtElectricValue06.Name = "txtElectricValue06"
        Me.txtElectricValue06.Size = New System.Drawing.Size(49, 23)
        Me.txtElectricValue06.TabIndex = 0
        Me.txtElectricValue06.Text = "9999"
        Me.txtElectricValue06.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblKwh06
        '
        Me.lblKwh06.AutoSize = True
        Me.lblKwh06.Location = New System.Drawing.Point(62, 26)
        Me.lblKwh06.Name = "lblKwh06"
        Me.lblKwh06.Size = New System.Drawing.Size(32, 16)
        Me.lblKwh06.TabIndex = 1
        Me.lblKwh06.Text = "kWh"
        '
        'txtElectricCost06
        '
        Me.txtElectricCost06.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtElectricCost06.Location = New System.Drawing.Point(100, 22)
        Me.txtElectricCost06.MaxLength = 6
        Me.txtElectricCost06.Name = "txtElectricCost06"
        Me.txtElectricCost06.Size = New System.Drawing.Size(66, 23)
        Me.txtElectricCost06.TabIndex = 2
        Me.txtElectricCost06.Text = "999999"
        Me.txtElectricCost06.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblYen06
        '
        Me.lblYen06.AutoSize = True
        Me.lblYen06.Location = New System.Drawing.Point(171, 25)
        Me.lblYen06.Name = "lblYen06"
        Me.lblYen06.Size = New System.Drawing.Size(24, 16)
        Me.lblYen06.TabIndex = 3
        Me.lblYen06.Text = "円"
        '
        'grp08
        '
        Me.grp08.Controls.Add(Me.txtElectricValue08)
        Me.grp08.Controls.Add(Me.lblKwh08)
        Me.grp08.Controls.Add(Me.txtElectricCost08)
        Me.grp08.Controls.Add(Me.lblYen08)
        Me.grp08.Location = New System.Drawing.Point(253, 232)
        Me.grp08.Name = "grp08"
        Me.grp08.Size = New System.Drawing.Size(203, 53)
        Me.grp08.TabIndex = 10
        Me.grp08.TabStop = False
        Me.grp08.Text = "８月"
        '
        'txtElectricValue08
        '
        Me.txtElectricValue08.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtElectricValue08.Location = New System.Drawing.Point(7, 23)
        Me.txtElectricValue08.MaxLength = 4
        Me.txtElectricValue08.Name = "txtElectricValue08"
        Me.txtElectricValue08.Size = New System.Drawing.Size(49, 23)
        Me.txtElectricValue08.TabIndex = 0
        Me.txtElectricValue08.Text = "9999"
        Me.txtElectricValue08.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblKwh08
        '
        Me.lblKwh08.AutoSize = True
        Me.lblKwh08.Location = New System.Drawing.Point(62, 26)
        Me.lblKwh08.Name = "lblKwh08"
        Me.lblKwh08.Size = New System.Drawing.Size(32, 16)
        Me.lblKwh08.TabIndex = 1
        Me.lblKwh08.Text = "kWh"
        '
        'txtElectricCost08
        '
        Me.txtElectricCost08.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtElectricCost08.Location = New System.Drawing.Point(100, 22)
        Me.txtElectricCost08.MaxLength = 6
        Me.txtElectricCost08.Name = "txtElectricCost08"
        Me.txtElectricCost08.Size = New System.Drawing.Size(66, 23)
        Me.txtElectricCost08.TabIndex = 2
        Me.txtElectricCost08.Text = "999999"
        Me.txtElectricCost08.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblYen08
        '
        Me.lblYen08.AutoSize = True
        Me.lblYen08.Location = New System.Drawing.Point(171, 25)
        Me.lblYen08.Name = "lblYen08"
        Me.lblYen08.Size = New System.Drawing.Size(24, 16)
        Me.lblYen08.TabIndex = 3
        Me.lblYen08.Text = "円"
        '
        'grp10
        '
        Me.grp10.Controls.Add(Me.txtElectricValue10)
        Me.grp10.Controls.Add(Me.lblKwh10)
        Me.grp10.Controls.Add(Me.txtElectricCost10)
        Me.grp10.Controls.Add(Me.lblYen10)
        Me.grp10.Location = New System.Drawing.Point(253, 291)
        Me.grp10.Name = "grp10"
        Me.grp10.Size = New System.Drawing.Size(203, 53)
        Me.grp10.TabIndex = 12
        Me.grp10.TabStop = False
        Me.grp10.Text = "１０月"
        '
        'txtElectricValue10
        '
        Me.txtElectricValue10.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtElectricValue10.Location = New System.Drawing.Point(7, 23)
        Me.txtElectricValue10.MaxLength = 4
        Me.txtElectricValue10.Name = "txtElectricValue10"
        Me.txtElectricValue10.Size = New System.Drawing.Size(49, 23)
        Me.txtElectricValue10.TabIndex = 0
        Me.txtElectricValue10.Text = "9999"
        Me.txtElectricValue10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblKwh10
        '
        Me.lblKwh10.AutoSize = True
        Me.lblKwh10.Location = New System.Drawing.Point(62, 26)
        Me.lblKwh10.Name = "lblKwh10"
        Me.lblKwh10.Size = New System.Drawing.Size(32, 16)
        Me.lblKwh10.TabIndex = 1
        Me.lblKwh10.Text = "kWh"
        '
        'txtElectricCost10
        '
        Me.txtElectricCost10.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtElectricCost10.Location = New System.Drawing.Point(100, 22)
        Me.txtElectricCost10.MaxLength = 6
        Me.txtElectricCost10.Name = "txtElectricCost10"
        Me.txtElectricCost10.Size = New System.Drawing.Size(66, 23)
        Me.txtElectricCost10.TabIndex = 2
        Me.txtElectricCost10.Text = "999999"
        Me.txtElectricCost10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblYen10
        '
        Me.lblYen10.AutoSize = True
        Me.lblYen10.Location = New System.Drawing.Point(171, 25)
        Me.lblYen10.Name = "lblYen10"
        Me.lblYen10.Size = New System.Drawing.Size(24, 16)
        Me.lblYen10.TabIndex = 3
        Me.lblYen10.Text = "円"
        '
        'grp12
        '
        Me.grp12.Controls.Add(Me.txtElectricValue12)
        Me.grp12.Controls.Add(Me.lblKwh12)
        Me.grp12.Controls.Add(Me.txtElectricCost12)
        Me.grp12.Controls.Add(Me.lblYen12)
        Me.grp12.Location = New System.Drawing.Point(253, 350)
        Me.grp12.Name = "grp12"
        Me.grp12.Size = New System.Drawing.Size(203, 53)
        Me.grp12.TabIndex = 14
        Me.grp12.TabStop = False
        Me.grp12.Text = "１２月"
        '
        'txtElectricValue12
        '
        Me.txtElectricValue12.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtElectricValue12.Location = New System.Drawing.Point(7, 23)
        Me.txtElectricValue12.MaxLength = 4
        Me.txtElectricValue12.Name = "txtElectricValue12"
        Me.txtElectricValue12.Size = New System.Drawing.Size(49, 23)
        Me.txtElectricValue12.TabIndex = 0
        Me.txtElectricValue12.Text = "9999"
        Me.txtElectricValue12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblKwh12
        '
        Me.lblKwh12.AutoSize = True
        Me.lblKwh12.Location = New System.Drawing.Point(62, 26)
        Me.lblKwh12.Name = "lblKwh12"
        Me.lblKwh12.Size = New System.Drawing.Size(32, 16)
        Me.lblKwh12.TabIndex = 1
        Me.lblKwh12.Text = "kWh"
        '
        'txtElectricCost12
        '
        Me.txtElectricCost12.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtElectricCost12.Location = New System.Drawing.Point(100, 22)
        Me.txtElectricCost12.MaxLength = 6
        Me.txtElectricCost12.Name = "txtElectricCost12"
        Me.txtElectricCost12.Size = New System.Drawing.Size(66, 23)
        Me.txtElectricCost12.TabIndex = 2
        Me.txtElectricCost12.Text = "999999"
        Me.txtElectricCost12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblYen12
        '
        Me.lblYen12.AutoSize = True
        Me.lblYen12.Location = New System.Drawing.Point(171, 25)
        Me.lblYen12.Name = "lblYen12"
        Me.lblYen12.Size = New System.Drawing.Size(24, 16)
        Me.lblYen12.TabIndex = 3
        Me.lblYen12.Text = "円"
        '
        'ucGoalValue
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.optElectricValue)
        Me.Controls.Add(Me.optMoneyValue)
        Me.Controls.Add(Me.chkLumpSet)
        Me.Controls.Add(Me.grp01)
        Me.Controls.Add(Me.grp02)
        Me.Controls.Add(Me.grp03)
        Me.Controls.Add(Me.grp04)
        Me.Controls.Add(Me.grp05)
        Me.Controls.Add(Me.grp06)
        Me.Controls.Add(Me.grp07)
        Me.Controls.Add(Me.grp08)
        Me.Controls.Add(Me.grp09)
        Me.Controls.Add(Me.grp10)
        Me.Controls.Add(Me.grp11)
        Me.Controls.Add(Me.grp12)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ucGoalValue"
        Me.Size = New System.Drawing.Size(500, 420)
        Me.grp01.ResumeLayout(False)
        Me.grp01.PerformLayout()
        Me.grp02.ResumeLayout(False)
        Me.grp02.PerformLayout()
        Me.grp03.ResumeLayout(False)
        Me.grp03.PerformLayout()
        Me.grp05.ResumeLayout(False)
        Me.grp05.PerformLayout()
        Me.grp07.ResumeLayout(False)
        Me.grp07.PerformLayout()
        Me.grp09.ResumeLayout(False)
        Me.grp09.PerformLayout()
        Me.grp11.ResumeLayout(False)
        Me.grp11.PerformLayout()
        Me.grp04.ResumeLayout(False)
        Me.grp04.PerformLayout()
        Me.grp06.ResumeLayout(False)
        Me.grp06.PerformLayout()
        Me.grp08.ResumeLayout(False)
        Me.grp08.PerformLayout()
        Me.grp10.ResumeLayout(False)
        Me.grp10.PerformLayout()
        Me.grp12.ResumeLayout(False)
        Me.grp12.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents optElectricValue As System.Windows.Forms.RadioButton
    Friend WithEvents optMoneyValue As System.Windows.Forms.RadioButton
    Friend WithEvents chkLumpSet As System.Windows.Forms.CheckBox
    Friend WithEvents grp01 As System.Windows.Forms.GroupBox
    Friend WithEvents lblYen01 As System.Windows.Forms.Label
    Friend WithEvents lblKwh01 As System.Windows.Forms.Label
    Friend WithEvents txtElectricCost01 As System.Windows.Forms.TextBox
    Friend WithEvents txtElectricValue01 As System.Windows.Forms.TextBox
    Friend WithEvents grp02 As System.Windows.Forms.GroupBox
    Friend WithEvents lblYen02 As System.Windows.Forms.Label
    Friend WithEvents lblKwh02 As System.Windows.Forms.Label
    Friend WithEvents txtElectricCost02 As System.Windows.Forms.TextBox
    Friend WithEvents txtElectricValue02 As System.Windows.Forms.TextBox
    Friend WithEvents grp03 As System.Windows.Forms.GroupBox
    Friend WithEvents lblYen03 As System.Windows.Forms.Label
    Friend WithEvents lblKwh03 As System.Windows.Forms.Label
    Friend WithEvents txtElectricCost03 As System.Windows.Forms.TextBox
    Friend WithEvents txtElectricValue03 As System.Windows.Forms.TextBox
    Friend WithEvents grp05 As System.Windows.Forms.GroupBox
    Friend WithEvents lblYen05 As System.Windows.Forms.Label
    Friend WithEvents lblKwh05 As System.Windows.Forms.Label
    Friend WithEvents txtElectricCost05 As System.Windows.Forms.TextBox
    Friend WithEvents txtElectricValue05 As System.Windows.Forms.TextBox
    Friend WithEvents grp07 As System.Windows.Forms.GroupBox
    Friend WithEvents lblYen07 As System.Windows.Forms.Label
    Friend WithEvents lblKwh07 As System.Windows.Forms.Label
    Friend WithEvents txtElectricCost07 As System.Windows.Forms.TextBox
    Friend WithEvents txtElectricValue07 As System.Windows.Forms.TextBox
    Friend WithEvents grp09 As System.Windows.Forms.GroupBox
    Friend WithEvents lblYen09 As System.Windows.Forms.Label
    Friend WithEvents lblKwh09 As System.Windows.Forms.Label
    Friend WithEvents txtElectricCost09 As System.Windows.Forms.TextBox
    Friend WithEvents txtElectricValue09 As System.Windows.Forms.TextBox
    Friend WithEvents grp11 As System.Windows.Forms.GroupBox
    Friend WithEvents lblYen11 As System.Windows.Forms.Label
    Friend WithEvents lblKwh11 As System.Windows.Forms.Label
    Friend WithEvents txtElectricCost11 As System.Windows.Forms.TextBox
    Friend WithEvents txtElectricValue11 As System.Windows.Forms.TextBox
    Friend WithEvents grp04 As System.Windows.Forms.GroupBox
    Friend WithEvents lblYen04 As System.Windows.Forms.Label
    Friend WithEvents lblKwh04 As System.Windows.Forms.Label
    Friend WithEvents txtElectricCost04 As System.Windows.Forms.TextBox
    Friend WithEvents txtElectricValue04 As System.Windows.Forms.TextBox
    Friend WithEvents grp06 As System.Windows.Forms.GroupBox
    Friend WithEvents lblYen06 As System.Windows.Forms.Label
    Friend WithEvents lblKwh06 As System.Windows.Forms.Label
    Friend WithEvents txtElectricCost06 As System.Windows.Forms.TextBox
    Friend WithEvents txtElectricValue06 As System.Windows.Forms.TextBox
    Friend WithEvents grp08 As System.Windows.Forms.GroupBox
    Friend WithEvents lblYen08 As System.Windows.Forms.Label
    Friend WithEvents lblKwh08 As System.Windows.Forms.Label
    Friend WithEvents txtElectricCost08 As System.Windows.Forms.TextBox
    Friend WithEvents txtElectricValue08 As System.Windows.Forms.TextBox
    Friend WithEvents grp10 As System.Windows.Forms.GroupBox
    Friend WithEvents lblYen10 As System.Windows.Forms.Label
    Friend WithEvents lblKwh10 As System.Windows.Forms.Label
    Friend WithEvents txtElectricCost10 As System.Windows.Forms.TextBox
    Friend WithEvents txtElectricValue10 As System.Windows.Forms.TextBox
    Friend WithEvents grp12 As System.Windows.Forms.GroupBox
    Friend WithEvents lblYen12 As System.Windows.Forms.Label
    Friend WithEvents lblKwh12 As System.Windows.Forms.Label
    Friend WithEvents txtElectricCost12 As System.Windows.Forms.TextBox
    Friend WithEvents txtElectricValue12 As System.Windows.Forms.TextBox

End Class
