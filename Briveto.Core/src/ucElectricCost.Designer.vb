<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucElectricCost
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblGeneElectricCost = New System.Windows.Forms.Label()
        Me.txtGeneElectricCost = New System.Windows.Forms.TextBox()
        Me.lblGeneUnit = New System.Windows.Forms.Label()
        Me.lblUseElectricCost = New System.Windows.Forms.Label()
        Me.txtUseElectricCost = New System.Windows.Forms.TextBox()
        Me.lblUseUnit = New System.Windows.Forms.Label()
        Me.lblSellElectricCost = New System.Windows.Forms.Label()
        Me.txtSellElectricCost = New System.Windows.Forms.TextBox()
        Me.lblSellUnit = New System.Windows.Forms.Label()
        Me.lblBuyElectricCost = New System.Windows.Forms.Label()
        Me.txtBuyElectricCost = New System.Windows.Forms.TextBox()
        Me.lblBuyUnit = New System.Windows.Forms.Label()
        Me.lblWarning = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblGeneElectricCost
        '
        Me.lblGeneElectricCost.AutoSize = True
        Me.lblGeneElectricCost.Location = New System.Drawing.Point(44, 23)
        Me.lblGeneElectricCost.Name = "lblGeneElectricCost"
        Me.lblGeneElectricCost.Size = New System.Drawing.Size(72, 16)
        Me.lblGeneElectricCost.TabIndex = 0
        Me.lblGeneElectricCost.Text = "発電単価"
        '
        'txtGeneElectricCost
        '
        Me.txtGeneElectricCost.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGeneElectricCost.Location = New System.Drawing.Point(140, 20)
        Me.txtGeneElectricCost.MaxLength = 2
        Me.txtGeneElectricCost.Name = "txtGeneElectricCost"
        Me.txtGeneElectricCost.Size = New System.Drawing.Size(33, 23)
        Me.txtGeneElectricCost.TabIndex = 1
        Me.txtGeneElectricCost.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblGeneUnit
        '
        Me.lblGeneUnit.AutoSize = True
        Me.lblGeneUnit.Location = New System.Drawing.Point(179, 23)
        Me.lblGeneUnit.Name = "lblGeneUnit"
        Me.lblGeneUnit.Size = New System.Drawing.Size(56, 16)
        Me.lblGeneUnit.TabIndex = 2
        Me.lblGeneUnit.Text = "円/kWh"
        '
        'lblUseElectricCost
        '
        Me.lblUseElectricCost.AutoSize = True
        Me.lblUseElectricCost.Location = New System.Drawing.Point(44, 63)
        Me.lblUseElectricCost.Name = "lblUseElectricCost"
        Me.lblUseElectricCost.Size = New System.Drawing.Size(72, 16)
        Me.lblUseElectricCost.TabIndex = 3
        Me.lblUseElectricCost.Text = "使用単価"
        '
        'txtUseElectricCost
        '
        Me.txtUseElectricCost.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUseElectricCost.Location = New System.Drawing.Point(140, 60)
        Me.txtUseElectricCost.MaxLength = 2
        Me.txtUseElectricCost.Name = "txtUseElectricCost"
        Me.txtUseElectricCost.Size = New System.Drawing.Size(33, 23)
        Me.txtUseElectricCost.TabIndex = 4
        Me.txtUseElectricCost.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblUseUnit
        '
        Me.lblUseUnit.AutoSize = True
        Me.lblUseUnit.Location = New System.Drawing.Point(179, 63)
        Me.lblUseUnit.Name = "lblUseUnit"
        Me.lblUseUnit.Size = New System.Drawing.Size(56, 16)
        Me.lblUseUnit.TabIndex = 5
        Me.lblUseUnit.Text = "円/kWh"
        '
        'lblSellElectricCost
        '
        Me.lblSellElectricCost.AutoSize = True
        Me.lblSellElectricCost.Location = New System.Drawing.Point(44, 103)
        Me.lblSellElectricCost.Name = "lblSellElectricCost"
        Me.lblSellElectricCost.Size = New System.Drawing.Size(72, 16)
        Me.lblSellElectricCost.TabIndex = 6
        Me.lblSellElectricCost.Text = "売電単価"
        '
        'txtSellElectricCost
        '
        Me.txtSellElectricCost.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSellElectricCost.Location = New System.Drawing.Point(140, 100)
        Me.txtSellElectricCost.MaxLength = 2
        Me.txtSellElectricCost.Name = "txtSellElectricCost"
        Me.txtSellElectricCost.Size = New System.Drawing.Size(33, 23)
        Me.txtSellElectricCost.TabIndex = 7
        Me.txtSellElectricCost.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSellUnit
        '
        Me.lblSellUnit.AutoSize = True
        Me.lblSellUnit.Location = New System.Drawing.Point(179, 103)
        Me.lblSellUnit.Name = "lblSellUnit"
        Me.lblSellUnit.Size = New System.Drawing.Size(56, 16)
        Me.lblSellUnit.TabIndex = 8
        Me.lblSellUnit.Text = "円/kWh"
        '
        'lblBuyElectricCost
        '
        Me.lblBuyElectricCost.AutoSize = True
        Me.lblBuyElectricCost.Location = New System.Drawing.Point(44, 143)
        Me.lblBuyElectricCost.Name = "lblBuyElectricCost"
        Me.lblBuyElectricCost.Size = New System.Drawing.Size(72, 16)
        Me.lblBuyElectricCost.TabIndex = 9
        Me.lblBuyElectricCost.Text = "買電単価"
        '
        'txtBuyElectricCost
        '
        Me.txtBuyElectricCost.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBuyElectricCost.Location = New System.Drawing.Point(140, 140)
        Me.txtBuyElectricCost.MaxLength = 2
        Me.txtBuyElectricCost.Name = "txtBuyElectricCost"
        Me.txtBuyElectricCost.Size = New System.Drawing.Size(33, 23)
        Me.txtBuyElectricCost.TabIndex = 10
        Me.txtBuyElectricCost.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblBuyUnit
        '
        Me.lblBuyUnit.AutoSize = True
        Me.lblBuyUnit.Location = New System.Drawing.Point(179, 143)
        Me.lblBuyUnit.Name = "lblBuyUnit"
        Me.lblBuyUnit.Size = New System.Drawing.Size(56, 16)
        Me.lblBuyUnit.TabIndex = 11
        Me.lblBuyUnit.Text = "円/kWh"
        '
        'lblWarning
        '
        Me.lblWarning.Location = New System.Drawing.Point(44, 200)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(500, 96)
        Me.lblWarning.TabIndex = 12
        '
        'ucElectricCost
        '
        Me.Controls.Add(Me.lblGeneElectricCost)
        Me.Controls.Add(Me.txtGeneElectricCost)
        Me.Controls.Add(Me.lblGeneUnit)
        Me.Controls.Add(Me.lblUseElectricCost)
        Me.Controls.Add(Me.txtUseElectricCost)
        Me.Controls.Add(Me.lblUseUnit)
        Me.Controls.Add(Me.lblSellElectricCost)
        Me.Controls.Add(Me.txtSellElectricCost)
        Me.Controls.Add(Me.lblSellUnit)
        Me.Controls.Add(Me.lblBuyElectricCost)
        Me.Controls.Add(Me.txtBuyElectricCost)
        Me.Controls.Add(Me.lblBuyUnit)
        Me.Controls.Add(Me.lblWarning)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ucElectricCost"
        Me.Size = New System.Drawing.Size(500, 420)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblGeneElectricCost As System.Windows.Forms.Label
    Friend WithEvents txtGeneElectricCost As System.Windows.Forms.TextBox
    Friend WithEvents lblGeneUnit As System.Windows.Forms.Label
    Friend WithEvents lblUseElectricCost As System.Windows.Forms.Label
    Friend WithEvents txtUseElectricCost As System.Windows.Forms.TextBox
    Friend WithEvents lblUseUnit As System.Windows.Forms.Label
    Friend WithEvents lblSellElectricCost As System.Windows.Forms.Label
    Friend WithEvents txtSellElectricCost As System.Windows.Forms.TextBox
    Friend WithEvents lblSellUnit As System.Windows.Forms.Label
    Friend WithEvents lblBuyElectricCost As System.Windows.Forms.Label
    Friend WithEvents txtBuyElectricCost As System.Windows.Forms.TextBox
    Friend WithEvents lblBuyUnit As System.Windows.Forms.Label
    Friend WithEvents lblWarning As System.Windows.Forms.Label
End Class
