<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGoalSetting
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.pnlMenu = New System.Windows.Forms.TableLayoutPanel()
        Me.btnGoalValue = New System.Windows.Forms.Button()
        Me.lblGoalValue = New System.Windows.Forms.Label()
        Me.btnElectricCost = New System.Windows.Forms.Button()
        Me.lblElectricCost = New System.Windows.Forms.Label()
        Me.pnlApplet = New System.Windows.Forms.Panel()
        Me.ucElectricCost = New Briveto.Core.ucElectricCost()
        Me.ucGoalValue = New Briveto.Core.ucGoalValue()
        Me.pnlButtons = New System.Windows.Forms.Panel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.pnlLeft = New System.Windows.Forms.Panel()
        Me.pnlRight = New System.Windows.Forms.Panel()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.miGoalValue = New System.Windows.Forms.ToolStripMenuItem()
        Me.miElectricCost = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlMenu.SuspendLayout()
        Me.pnlApplet.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        Me.pnlLeft.SuspendLayout()
        Me.pnlRight.SuspendLayout()
        Me.mnuMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlMenu
        '
        Me.pnlMenu.ColumnCount = 1
        Me.pnlMenu.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnlMenu.Controls.Add(Me.btnGoalValue, 0, 0)
        Me.pnlMenu.Controls.Add(Me.lblGoalValue, 0, 1)
        Me.pnlMenu.Controls.Add(Me.btnElectricCost, 0, 2)
        Me.pnlMenu.Controls.Add(Me.lblElectricCost, 0, 3)
        Me.pnlMenu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMenu.Location = New System.Drawing.Point(0, 0)
        Me.pnlMenu.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlMenu.Name = "pnlMenu"
        Me.pnlMenu.RowCount = 5
        Me.pnlMenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 82.0!))
        Me.pnlMenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.pnlMenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 82.0!))
        Me.pnlMenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.pnlMenu.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlMenu.Size = New System.Drawing.Size(136, 472)
        Me.pnlMenu.TabIndex = 0
        '
        'btnGoalValue
        '
        Me.btnGoalValue.BackgroundImage = My.Resources.Resources.IMG_BTN_SETTEI_YELLOW
        Me.btnGoalValue.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnGoalValue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnGoalValue.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnGoalValue.Location = New System.Drawing.Point(4, 4)
        Me.btnGoalValue.Margin = New System.Windows.Forms.Padding(4)
        Me.btnGoalValue.Name = "btnGoalValue"
        Me.btnGoalValue.Size = New System.Drawing.Size(128, 74)
        Me.btnGoalValue.TabIndex = 0
        Me.btnGoalValue.UseVisualStyleBackColor = True
        '
        'lblGoalValue
        '
        Me.lblGoalValue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblGoalValue.Location = New System.Drawing.Point(0, 82)
        Me.lblGoalValue.Margin = New System.Windows.Forms.Padding(0)
        Me.lblGoalValue.Name = "lblGoalValue"
        Me.lblGoalValue.Size = New System.Drawing.Size(136, 24)
        Me.lblGoalValue.TabIndex = 1
        Me.lblGoalValue.Text = "目標値"
        Me.lblGoalValue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnElectricCost
        '
        Me.btnElectricCost.BackgroundImage = My.Resources.Resources.IMG_BTN_SETTEI_PINK
        Me.btnElectricCost.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnElectricCost.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnElectricCost.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnElectricCost.Location = New System.Drawing.Point(14, 116)
        Me.btnElectricCost.Margin = New System.Windows.Forms.Padding(14, 10, 14, 10)
        Me.btnElectricCost.Name = "btnElectricCost"
        Me.btnElectricCost.Size = New System.Drawing.Size(108, 62)
        Me.btnElectricCost.TabIndex = 2
        Me.btnElectricCost.UseVisualStyleBackColor = True
        '
        'lblElectricCost
        '
        Me.lblElectricCost.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblElectricCost.Location = New System.Drawing.Point(4, 188)
        Me.lblElectricCost.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblElectricCost.Name = "lblElectricCost"
        Me.lblElectricCost.Size = New System.Drawing.Size(128, 24)
        Me.lblElectricCost.TabIndex = 3
        Me.lblElectricCost.Text = "料金単価"
        Me.lblElectricCost.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlApplet
        '
        Me.pnlApplet.Controls.Add(Me.ucElectricCost)
        Me.pnlApplet.Controls.Add(Me.ucGoalValue)
        Me.pnlApplet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlApplet.Location = New System.Drawing.Point(0, 0)
        Me.pnlApplet.Margin = New System.Windows.Forms.Padding(4, 4, 4, 0)
        Me.pnlApplet.Name = "pnlApplet"
        Me.pnlApplet.Size = New System.Drawing.Size(585, 472)
        Me.pnlApplet.TabIndex = 1
        '
        'ucElectricCost
        '
        Me.ucElectricCost.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucElectricCost.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ucElectricCost.Location = New System.Drawing.Point(0, 0)
        Me.ucElectricCost.Margin = New System.Windows.Forms.Padding(4)
        Me.ucElectricCost.Name = "ucElectricCost"
        Me.ucElectricCost.Size = New System.Drawing.Size(585, 472)
        Me.ucElectricCost.TabIndex = 0
        Me.ucElectricCost.Visible = False
        '
        'ucGoalValue
        '
        Me.ucGoalValue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucGoalValue.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ucGoalValue.Location = New System.Drawing.Point(0, 0)
        Me.ucGoalValue.Margin = New System.Windows.Forms.Padding(4)
        Me.ucGoalValue.Name = "ucGoalValue"
        Me.ucGoalValue.Size = New System.Drawing.Size(585, 472)
        Me.ucGoalValue.TabIndex = 0
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.btnOK)
        Me.pnlButtons.Controls.Add(Me.btnCancel)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtons.Location = New System.Drawing.Point(0, 420)
        Me.pnlButtons.Margin = New System.Windows.Forms.Padding(4, 0, 4, 4)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(585, 52)
        Me.pnlButtons.TabIndex = 2
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(345, 9)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(112, 38)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "ＯＫ"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(463, 9)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(112, 38)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'pnlLeft
        '
        Me.pnlLeft.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlLeft.Controls.Add(Me.pnlMenu)
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlLeft.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(140, 476)
        Me.pnlLeft.TabIndex = 4
        '
        'pnlRight
        '
        Me.pnlRight.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlRight.Controls.Add(Me.pnlButtons)
        Me.pnlRight.Controls.Add(Me.pnlApplet)
        Me.pnlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlRight.Location = New System.Drawing.Point(141, 0)
        Me.pnlRight.Name = "pnlRight"
        Me.pnlRight.Size = New System.Drawing.Size(589, 476)
        Me.pnlRight.TabIndex = 5
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miGoalValue, Me.miElectricCost})
        Me.mnuMain.Location = New System.Drawing.Point(140, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(1, 24)
        Me.mnuMain.TabIndex = 2
        Me.mnuMain.Text = "メニュー"
        Me.mnuMain.Visible = False
        '
        'miGoalValue
        '
        Me.miGoalValue.Name = "miGoalValue"
        Me.miGoalValue.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.D1), System.Windows.Forms.Keys)
        Me.miGoalValue.Size = New System.Drawing.Size(53, 20)
        Me.miGoalValue.Text = "目標値"
        '
        'miElectricCost
        '
        Me.miElectricCost.Name = "miElectricCost"
        Me.miElectricCost.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.D2), System.Windows.Forms.Keys)
        Me.miElectricCost.Size = New System.Drawing.Size(65, 20)
        Me.miElectricCost.Text = "料金単価"
        '
        'frmGoalSetting
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(730, 476)
        Me.ControlBox = False
        Me.Controls.Add(Me.mnuMain)
        Me.Controls.Add(Me.pnlLeft)
        Me.Controls.Add(Me.pnlRight)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MainMenuStrip = Me.mnuMain
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGoalSetting"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "frmGoalSetting"
        Me.pnlMenu.ResumeLayout(False)
        Me.pnlApplet.ResumeLayout(False)
        Me.pnlButtons.ResumeLayout(False)
        Me.pnlLeft.ResumeLayout(False)
        Me.pnlRight.ResumeLayout(False)
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlMenu As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnGoalValue As System.Windows.Forms.Button
    Friend WithEvents lblGoalValue As System.Windows.Forms.Label
    Friend WithEvents btnElectricCost As System.Windows.Forms.Button
    Friend WithEvents lblElectricCost As System.Windows.Forms.Label
    Friend WithEvents pnlApplet As System.Windows.Forms.Panel
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents ucElectricCost As Briveto.Core.ucElectricCost
    Friend WithEvents ucGoalValue As Briveto.Core.ucGoalValue
    Friend WithEvents pnlLeft As System.Windows.Forms.Panel
    Friend WithEvents pnlRight As System.Windows.Forms.Panel
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents miGoalValue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miElectricCost As System.Windows.Forms.ToolStripMenuItem
End Class
