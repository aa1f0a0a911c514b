<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucElectric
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbGraphKind = New System.Windows.Forms.ComboBox
        Me.cmbGraphYear = New System.Windows.Forms.ComboBox
        Me.cmbGraphMonth = New System.Windows.Forms.ComboBox
        Me.btnGraphUpdate = New System.Windows.Forms.Button
        Me.chkMonthAppoint = New System.Windows.Forms.CheckBox
        Me.lblHatuden = New System.Windows.Forms.Label
        Me.lblTassei = New System.Windows.Forms.Label
        Me.pbxGraph = New System.Windows.Forms.PictureBox
        Me.barHScrollGraph = New System.Windows.Forms.HScrollBar
        Me.pbxLegends = New System.Windows.Forms.PictureBox
        Me.btnPrint = New System.Windows.Forms.Button
        Me.btnSetting = New System.Windows.Forms.Button
        Me.pdGraph = New System.Drawing.Printing.PrintDocument
        Me.dlgPrint = New System.Windows.Forms.PrintDialog
        Me.ap = New Briveto.Core.pnlAchievement
        CType(Me.pbxGraph, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxLegends, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(222, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "グラフ"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(381, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "表示年月"
        '
        'cmbGraphKind
        '
        Me.cmbGraphKind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGraphKind.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbGraphKind.FormattingEnabled = True
        Me.cmbGraphKind.Items.AddRange(New Object() {" 発電・消費電力量", " 発電・消費　金額", " 売電・買電電力量", " 売電・買電　金額"})
        Me.cmbGraphKind.Location = New System.Drawing.Point(220, 28)
        Me.cmbGraphKind.Name = "cmbGraphKind"
        Me.cmbGraphKind.Size = New System.Drawing.Size(160, 24)
        Me.cmbGraphKind.TabIndex = 5
        '
        'cmbGraphYear
        '
        Me.cmbGraphYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGraphYear.FormattingEnabled = True
        Me.cmbGraphYear.Items.AddRange(New Object() {"指定なし", "2005年", "2006年", "2007年", "2008年", "2009年", "2010年", "2011年", "2012年", "2013年", "2014年", "2015年", "2016年", "2017年", "2018年", "2019年", "2020年", "2021年", "2022年", "2023年", "2024年", "2025年", "2026年", "2027年", "2028年", "2029年", "2030年", "2031年", "2032年", "2033年", "2034年", "2035年", "2036年", "2037年", "2038年", "2039年", "2040年", "2041年", "2042年", "2043年", "2044年", "2045年", "2046年", "2047年", "2048年", "2049年", "2050年"})
        Me.cmbGraphYear.Location = New System.Drawing.Point(384, 28)
        Me.cmbGraphYear.Name = "cmbGraphYear"
        Me.cmbGraphYear.Size = New System.Drawing.Size(96, 24)
        Me.cmbGraphYear.TabIndex = 6
        '
        'cmbGraphMonth
        '
        Me.cmbGraphMonth.DisplayMember = "0"
        Me.cmbGraphMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGraphMonth.FormattingEnabled = True
        Me.cmbGraphMonth.Items.AddRange(New Object() {"指定なし", "1月", "2月", "3月", "4月", "5月", "6月", "7月", "8月", "9月", "10月", "11月", "12月"})
        Me.cmbGraphMonth.Location = New System.Drawing.Point(486, 28)
        Me.cmbGraphMonth.Name = "cmbGraphMonth"
        Me.cmbGraphMonth.Size = New System.Drawing.Size(100, 24)
        Me.cmbGraphMonth.TabIndex = 7
        '
        'btnGraphUpdate
        '
        Me.btnGraphUpdate.Location = New System.Drawing.Point(588, 24)
        Me.btnGraphUpdate.Name = "btnGraphUpdate"
        Me.btnGraphUpdate.Size = New System.Drawing.Size(104, 31)
        Me.btnGraphUpdate.TabIndex = 8
        Me.btnGraphUpdate.Text = "グラフ更新"
        Me.btnGraphUpdate.UseVisualStyleBackColor = True
        '
        'chkMonthAppoint
        '
        Me.chkMonthAppoint.AutoSize = True
        Me.chkMonthAppoint.Checked = True
        Me.chkMonthAppoint.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMonthAppoint.Location = New System.Drawing.Point(484, 2)
        Me.chkMonthAppoint.Name = "chkMonthAppoint"
        Me.chkMonthAppoint.Size = New System.Drawing.Size(116, 20)
        Me.chkMonthAppoint.TabIndex = 2
        Me.chkMonthAppoint.Text = "月指定を行う"
        Me.chkMonthAppoint.UseVisualStyleBackColor = True
        '
        'lblHatuden
        '
        Me.lblHatuden.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHatuden.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHatuden.Location = New System.Drawing.Point(220, 72)
        Me.lblHatuden.Name = "lblHatuden"
        Me.lblHatuden.Size = New System.Drawing.Size(160, 28)
        Me.lblHatuden.TabIndex = 9
        Me.lblHatuden.Text = "発電　-,---kWh"
        Me.lblHatuden.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTassei
        '
        Me.lblTassei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTassei.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTassei.Location = New System.Drawing.Point(384, 72)
        Me.lblTassei.Name = "lblTassei"
        Me.lblTassei.Size = New System.Drawing.Size(308, 28)
        Me.lblTassei.TabIndex = 10
        Me.lblTassei.Text = "消費／目標　-,---kWh／-,---kWh"
        Me.lblTassei.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pbxGraph
        '
        Me.pbxGraph.BackColor = System.Drawing.SystemColors.Window
        Me.pbxGraph.Location = New System.Drawing.Point(18, 117)
        Me.pbxGraph.Name = "pbxGraph"
        Me.pbxGraph.Size = New System.Drawing.Size(566, 242)
        Me.pbxGraph.TabIndex = 14
        Me.pbxGraph.TabStop = False
        '
        'barHScrollGraph
        '
        Me.barHScrollGraph.Location = New System.Drawing.Point(78, 360)
        Me.barHScrollGraph.Minimum = 1
        Me.barHScrollGraph.Name = "barHScrollGraph"
        Me.barHScrollGraph.Size = New System.Drawing.Size(480, 18)
        Me.barHScrollGraph.TabIndex = 11
        Me.barHScrollGraph.Value = 1
        '
        'pbxLegends
        '
        Me.pbxLegends.BackColor = System.Drawing.SystemColors.Window
        Me.pbxLegends.Location = New System.Drawing.Point(591, 178)
        Me.pbxLegends.Name = "pbxLegends"
        Me.pbxLegends.Size = New System.Drawing.Size(101, 101)
        Me.pbxLegends.TabIndex = 16
        Me.pbxLegends.TabStop = False
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(588, 394)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(104, 36)
        Me.btnPrint.TabIndex = 13
        Me.btnPrint.Text = "印刷"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnSetting
        '
        Me.btnSetting.Location = New System.Drawing.Point(472, 394)
        Me.btnSetting.Name = "btnSetting"
        Me.btnSetting.Size = New System.Drawing.Size(104, 36)
        Me.btnSetting.TabIndex = 12
        Me.btnSetting.Text = "設定"
        Me.btnSetting.UseVisualStyleBackColor = True
        '
        'pdGraph
        '
        '
        'dlgPrint
        '
        Me.dlgPrint.Document = Me.pdGraph
        Me.dlgPrint.UseEXDialog = True
        '
        'ap
        '
        Me.ap.Achieved = False
        Me.ap.AchievementIndexName = "省エネ達成度"
        Me.ap.BackColor = System.Drawing.Color.Transparent
        Me.ap.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ap.Location = New System.Drawing.Point(18, 4)
        Me.ap.Name = "ap"
        Me.ap.Ratio = -1
        Me.ap.Size = New System.Drawing.Size(196, 96)
        Me.ap.TabIndex = 0
        '
        'ucElectric
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnGraphUpdate)
        Me.Controls.Add(Me.ap)
        Me.Controls.Add(Me.pbxLegends)
        Me.Controls.Add(Me.barHScrollGraph)
        Me.Controls.Add(Me.lblTassei)
        Me.Controls.Add(Me.lblHatuden)
        Me.Controls.Add(Me.chkMonthAppoint)
        Me.Controls.Add(Me.btnSetting)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.cmbGraphMonth)
        Me.Controls.Add(Me.cmbGraphYear)
        Me.Controls.Add(Me.cmbGraphKind)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pbxGraph)
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ucElectric"
        Me.Size = New System.Drawing.Size(712, 448)
        CType(Me.pbxGraph, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxLegends, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ap As Briveto.Core.pnlAchievement
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbGraphKind As System.Windows.Forms.ComboBox
    Friend WithEvents cmbGraphYear As System.Windows.Forms.ComboBox
    Friend WithEvents cmbGraphMonth As System.Windows.Forms.ComboBox
    Friend WithEvents btnGraphUpdate As System.Windows.Forms.Button
    Friend WithEvents chkMonthAppoint As System.Windows.Forms.CheckBox
    Friend WithEvents lblHatuden As System.Windows.Forms.Label
    Friend WithEvents lblTassei As System.Windows.Forms.Label
    Friend WithEvents pbxGraph As System.Windows.Forms.PictureBox
    Friend WithEvents barHScrollGraph As System.Windows.Forms.HScrollBar
    Friend WithEvents pbxLegends As System.Windows.Forms.PictureBox
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnSetting As System.Windows.Forms.Button
    Friend WithEvents pdGraph As System.Drawing.Printing.PrintDocument
    Friend WithEvents dlgPrint As System.Windows.Forms.PrintDialog

End Class
