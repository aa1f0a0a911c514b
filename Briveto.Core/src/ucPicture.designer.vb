<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucPicture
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
        Me.grpTarget = New System.Windows.Forms.GroupBox
        Me.lblUnSelectMessage = New System.Windows.Forms.Label
        Me.picTarget = New System.Windows.Forms.PictureBox
        Me.txtReferenceWPaper = New System.Windows.Forms.TextBox
        Me.btnReferenceWPaper = New System.Windows.Forms.Button
        Me.lblUseSlideMode = New System.Windows.Forms.Label
        Me.btnStartChgPicture = New System.Windows.Forms.Button
        Me.cmbWPaperNo = New System.Windows.Forms.ComboBox
        Me.dlgFileOpen = New System.Windows.Forms.OpenFileDialog
        Me.dlgFileSave = New System.Windows.Forms.SaveFileDialog
        Me.grpTarget.SuspendLayout()
        CType(Me.picTarget, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpTarget
        '
        Me.grpTarget.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpTarget.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.grpTarget.Controls.Add(Me.lblUnSelectMessage)
        Me.grpTarget.Controls.Add(Me.picTarget)
        Me.grpTarget.Location = New System.Drawing.Point(150, 70)
        Me.grpTarget.Name = "grpTarget"
        Me.grpTarget.Size = New System.Drawing.Size(400, 300)
        Me.grpTarget.TabIndex = 2
        Me.grpTarget.TabStop = False
        '
        'lblUnSelectMessage
        '
        Me.lblUnSelectMessage.Location = New System.Drawing.Point(108, 142)
        Me.lblUnSelectMessage.Name = "lblUnSelectMessage"
        Me.lblUnSelectMessage.Size = New System.Drawing.Size(200, 28)
        Me.lblUnSelectMessage.TabIndex = 0
        Me.lblUnSelectMessage.Text = "画像が選択されていません"
        Me.lblUnSelectMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picTarget
        '
        Me.picTarget.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picTarget.Location = New System.Drawing.Point(40, 30)
        Me.picTarget.Name = "picTarget"
        Me.picTarget.Size = New System.Drawing.Size(320, 240)
        Me.picTarget.TabIndex = 0
        Me.picTarget.TabStop = False
        Me.picTarget.Visible = False
        '
        'txtReferenceWPaper
        '
        Me.txtReferenceWPaper.Location = New System.Drawing.Point(44, 20)
        Me.txtReferenceWPaper.Name = "txtReferenceWPaper"
        Me.txtReferenceWPaper.ReadOnly = True
        Me.txtReferenceWPaper.Size = New System.Drawing.Size(504, 23)
        Me.txtReferenceWPaper.TabIndex = 0
        Me.txtReferenceWPaper.TabStop = False
        '
        'btnReferenceWPaper
        '
        Me.btnReferenceWPaper.BackColor = System.Drawing.SystemColors.Control
        Me.btnReferenceWPaper.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnReferenceWPaper.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnReferenceWPaper.Location = New System.Drawing.Point(560, 16)
        Me.btnReferenceWPaper.Name = "btnReferenceWPaper"
        Me.btnReferenceWPaper.Size = New System.Drawing.Size(104, 36)
        Me.btnReferenceWPaper.TabIndex = 1
        Me.btnReferenceWPaper.Text = "参照"
        Me.btnReferenceWPaper.UseVisualStyleBackColor = True
        '
        'lblUseSlideMode
        '
        Me.lblUseSlideMode.Location = New System.Drawing.Point(190, 396)
        Me.lblUseSlideMode.Name = "lblUseSlideMode"
        Me.lblUseSlideMode.Size = New System.Drawing.Size(308, 28)
        Me.lblUseSlideMode.TabIndex = 4
        Me.lblUseSlideMode.Text = "この壁紙はスライドショーモードで使用"
        Me.lblUseSlideMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblUseSlideMode.Visible = False
        '
        'btnStartChgPicture
        '
        Me.btnStartChgPicture.BackColor = System.Drawing.SystemColors.Control
        Me.btnStartChgPicture.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnStartChgPicture.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnStartChgPicture.Location = New System.Drawing.Point(519, 389)
        Me.btnStartChgPicture.Name = "btnStartChgPicture"
        Me.btnStartChgPicture.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnStartChgPicture.Size = New System.Drawing.Size(175, 45)
        Me.btnStartChgPicture.TabIndex = 5
        Me.btnStartChgPicture.Text = "書き換え開始"
        Me.btnStartChgPicture.UseVisualStyleBackColor = True
        '
        'cmbWPaperNo
        '
        Me.cmbWPaperNo.BackColor = System.Drawing.SystemColors.Window
        Me.cmbWPaperNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbWPaperNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWPaperNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbWPaperNo.Items.AddRange(New Object() {"壁紙選択", "No.1", "No.2", "No.3", "No.4", "No.5"})
        Me.cmbWPaperNo.Location = New System.Drawing.Point(12, 400)
        Me.cmbWPaperNo.Name = "cmbWPaperNo"
        Me.cmbWPaperNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbWPaperNo.Size = New System.Drawing.Size(140, 24)
        Me.cmbWPaperNo.TabIndex = 3
        '
        'ucPicture
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnStartChgPicture)
        Me.Controls.Add(Me.cmbWPaperNo)
        Me.Controls.Add(Me.lblUseSlideMode)
        Me.Controls.Add(Me.btnReferenceWPaper)
        Me.Controls.Add(Me.txtReferenceWPaper)
        Me.Controls.Add(Me.grpTarget)
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ucPicture"
        Me.Size = New System.Drawing.Size(712, 448)
        Me.grpTarget.ResumeLayout(False)
        CType(Me.picTarget, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpTarget As System.Windows.Forms.GroupBox
    Friend WithEvents txtReferenceWPaper As System.Windows.Forms.TextBox
    Friend WithEvents btnReferenceWPaper As System.Windows.Forms.Button
    Friend WithEvents picTarget As System.Windows.Forms.PictureBox
    Friend WithEvents lblUnSelectMessage As System.Windows.Forms.Label
    Friend WithEvents lblUseSlideMode As System.Windows.Forms.Label
    Friend WithEvents btnStartChgPicture As System.Windows.Forms.Button
    Public WithEvents cmbWPaperNo As System.Windows.Forms.ComboBox
    Friend WithEvents dlgFileOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents dlgFileSave As System.Windows.Forms.SaveFileDialog

End Class
