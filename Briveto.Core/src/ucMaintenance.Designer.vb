<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucMaintenance
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために Dispose をオーバーライドします。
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
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.lblConnectPoint = New System.Windows.Forms.Label()
        Me.cboConnectPoint = New System.Windows.Forms.ComboBox()
        Me.lblWork = New System.Windows.Forms.Label()
        Me.cboWork = New System.Windows.Forms.ComboBox()
        Me.txtReferenceWork = New System.Windows.Forms.TextBox()
        Me.btnReferenceWork = New System.Windows.Forms.Button()
        Me.lblReferenceWork = New System.Windows.Forms.Label()
        Me.btnExecute = New System.Windows.Forms.Button()
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog()
        Me.SuspendLayout()
        '
        'btnEnd
        '
        Me.btnEnd.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnEnd.Location = New System.Drawing.Point(544, 396)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(160, 40)
        Me.btnEnd.TabIndex = 8
        Me.btnEnd.Text = "終了"
        Me.btnEnd.UseVisualStyleBackColor = True
        '
        'lblConnectPoint
        '
        Me.lblConnectPoint.AutoSize = True
        Me.lblConnectPoint.Location = New System.Drawing.Point(29, 27)
        Me.lblConnectPoint.Name = "lblConnectPoint"
        Me.lblConnectPoint.Size = New System.Drawing.Size(88, 16)
        Me.lblConnectPoint.TabIndex = 0
        Me.lblConnectPoint.Text = "接続先選択"
        '
        'cboConnectPoint
        '
        Me.cboConnectPoint.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboConnectPoint.FormattingEnabled = True
        Me.cboConnectPoint.Location = New System.Drawing.Point(137, 24)
        Me.cboConnectPoint.Name = "cboConnectPoint"
        Me.cboConnectPoint.Size = New System.Drawing.Size(233, 24)
        Me.cboConnectPoint.TabIndex = 1
        '
        'lblWork
        '
        Me.lblWork.AutoSize = True
        Me.lblWork.Location = New System.Drawing.Point(29, 74)
        Me.lblWork.Name = "lblWork"
        Me.lblWork.Size = New System.Drawing.Size(72, 16)
        Me.lblWork.TabIndex = 2
        Me.lblWork.Text = "作業選択"
        '
        'cboWork
        '
        Me.cboWork.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWork.FormattingEnabled = True
        Me.cboWork.Location = New System.Drawing.Point(137, 71)
        Me.cboWork.Name = "cboWork"
        Me.cboWork.Size = New System.Drawing.Size(233, 24)
        Me.cboWork.TabIndex = 3
        '
        'txtReferenceWork
        '
        Me.txtReferenceWork.Location = New System.Drawing.Point(137, 121)
        Me.txtReferenceWork.Name = "txtReferenceWork"
        Me.txtReferenceWork.ReadOnly = True
        Me.txtReferenceWork.Size = New System.Drawing.Size(389, 23)
        Me.txtReferenceWork.TabIndex = 5
        Me.txtReferenceWork.TabStop = False
        '
        'btnReferenceWork
        '
        Me.btnReferenceWork.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnReferenceWork.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnReferenceWork.Location = New System.Drawing.Point(544, 116)
        Me.btnReferenceWork.Name = "btnReferenceWork"
        Me.btnReferenceWork.Size = New System.Drawing.Size(117, 32)
        Me.btnReferenceWork.TabIndex = 6
        Me.btnReferenceWork.Text = "参照"
        Me.btnReferenceWork.UseVisualStyleBackColor = True
        '
        'lblReferenceWork
        '
        Me.lblReferenceWork.AutoSize = True
        Me.lblReferenceWork.Location = New System.Drawing.Point(29, 124)
        Me.lblReferenceWork.Name = "lblReferenceWork"
        Me.lblReferenceWork.Size = New System.Drawing.Size(88, 16)
        Me.lblReferenceWork.TabIndex = 4
        Me.lblReferenceWork.Text = "データ選択"
        '
        'btnExecute
        '
        Me.btnExecute.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnExecute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnExecute.Location = New System.Drawing.Point(137, 170)
        Me.btnExecute.Name = "btnExecute"
        Me.btnExecute.Size = New System.Drawing.Size(117, 32)
        Me.btnExecute.TabIndex = 7
        Me.btnExecute.Text = "作業実行"
        Me.btnExecute.UseVisualStyleBackColor = True
        '
        'ucMaintenance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblConnectPoint)
        Me.Controls.Add(Me.cboConnectPoint)
        Me.Controls.Add(Me.lblWork)
        Me.Controls.Add(Me.cboWork)
        Me.Controls.Add(Me.lblReferenceWork)
        Me.Controls.Add(Me.txtReferenceWork)
        Me.Controls.Add(Me.btnReferenceWork)
        Me.Controls.Add(Me.btnExecute)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ucMaintenance"
        Me.Size = New System.Drawing.Size(712, 448)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnEnd As System.Windows.Forms.Button
    Friend WithEvents lblConnectPoint As System.Windows.Forms.Label
    Friend WithEvents cboConnectPoint As System.Windows.Forms.ComboBox
    Friend WithEvents lblWork As System.Windows.Forms.Label
    Friend WithEvents cboWork As System.Windows.Forms.ComboBox
    Friend WithEvents txtReferenceWork As System.Windows.Forms.TextBox
    Friend WithEvents btnReferenceWork As System.Windows.Forms.Button
    Friend WithEvents lblReferenceWork As System.Windows.Forms.Label
    Friend WithEvents btnExecute As System.Windows.Forms.Button
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
End Class
