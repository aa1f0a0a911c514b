<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VeltalorMainForm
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuTitle = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVersion = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlTabs = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnMain = New System.Windows.Forms.Button()
        Me.btnCtrElectric = New System.Windows.Forms.Button()
        Me.btnChgPicture = New System.Windows.Forms.Button()
        Me.btnMaintenance = New System.Windows.Forms.Button()
        Me.pbxUsb = New System.Windows.Forms.PictureBox()
        Me.cmbComPort = New System.Windows.Forms.ComboBox()
        Me.pnlComState = New Briveto.Core.pnlConnection()
        Me.pnlLastDownload = New Briveto.Core.pnlLastDownload()
        Me.btnDataDownload = New System.Windows.Forms.Button()
        Me.ucMain = New Briveto.Core.ucMain()
        Me.ucElectric = New Briveto.Core.ucElectric()
        Me.ucPicture = New Briveto.Core.ucPicture()
        Me.ucMaintenance = New Briveto.Core.ucMaintenance()
        Me.spComPort = New System.IO.Ports.SerialPort(Me.components)
        Me.mnuMain.SuspendLayout()
        Me.pnlTabs.SuspendLayout()
        CType(Me.pbxUsb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTitle})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(736, 24)
        Me.mnuMain.TabIndex = 0
        '
        'mnuTitle
        '
        Me.mnuTitle.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuVersion, Me.mnuExit})
        Me.mnuTitle.Name = "mnuTitle"
        Me.mnuTitle.Text = My.Resources.ID_MENU_TITLE
        '
        'mnuVersion
        '
        Me.mnuVersion.Name = "mnuVersion"
        Me.mnuVersion.Text = "バージョン情報(&A)"
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Text = "終了(&X)"
        '
        'pnlTabs
        '
        Me.pnlTabs.Controls.Add(Me.btnMain)
        Me.pnlTabs.Controls.Add(Me.btnCtrElectric)
        Me.pnlTabs.Controls.Add(Me.btnChgPicture)
        Me.pnlTabs.Controls.Add(Me.btnMaintenance)
        Me.pnlTabs.Location = New System.Drawing.Point(12, 28)
        Me.pnlTabs.Name = "pnlTabs"
        Me.pnlTabs.Size = New System.Drawing.Size(440, 66)
        Me.pnlTabs.TabIndex = 1
        '
        'btnMain
        '
        Me.btnMain.BackgroundImage = My.Resources.IMG_BTN_MAIN
        Me.btnMain.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnMain.Margin = New System.Windows.Forms.Padding(3)
        Me.btnMain.Name = "btnMain"
        Me.btnMain.Size = New System.Drawing.Size(102, 56)
        Me.btnMain.TabIndex = 0
        Me.btnMain.Text = "概要"
        '
        'btnCtrElectric
        '
        Me.btnCtrElectric.BackgroundImage = My.Resources.IMG_BTN_CTR_ELECTRIC
        Me.btnCtrElectric.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCtrElectric.Margin = New System.Windows.Forms.Padding(3)
        Me.btnCtrElectric.Name = "btnCtrElectric"
        Me.btnCtrElectric.Size = New System.Drawing.Size(102, 56)
        Me.btnCtrElectric.TabIndex = 1
        Me.btnCtrElectric.Text = "電力管理"
        '
        'btnChgPicture
        '
        Me.btnChgPicture.BackgroundImage = My.Resources.IMG_BTN_CTR_PICTURE
        Me.btnChgPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnChgPicture.Margin = New System.Windows.Forms.Padding(3)
        Me.btnChgPicture.Name = "btnChgPicture"
        Me.btnChgPicture.Size = New System.Drawing.Size(102, 56)
        Me.btnChgPicture.TabIndex = 2
        Me.btnChgPicture.Text = "壁紙変更"
        '
        'btnMaintenance
        '
        Me.btnMaintenance.Margin = New System.Windows.Forms.Padding(3)
        Me.btnMaintenance.Name = "btnMaintenance"
        Me.btnMaintenance.Size = New System.Drawing.Size(102, 56)
        Me.btnMaintenance.TabIndex = 3
        Me.btnMaintenance.Text = "保守"
        '
        'pbxUsb
        '
        Me.pbxUsb.Image = My.Resources.IMG_USB_CONNECT
        Me.pbxUsb.Location = New System.Drawing.Point(460, 32)
        Me.pbxUsb.Name = "pbxUsb"
        Me.pbxUsb.Size = New System.Drawing.Size(32, 32)
        Me.pbxUsb.TabIndex = 2
        Me.pbxUsb.TabStop = False
        '
        'cmbComPort
        '
        Me.cmbComPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbComPort.Location = New System.Drawing.Point(498, 38)
        Me.cmbComPort.Name = "cmbComPort"
        Me.cmbComPort.Size = New System.Drawing.Size(86, 20)
        Me.cmbComPort.TabIndex = 3
        '
        'pnlComState
        '
        Me.pnlComState.Location = New System.Drawing.Point(594, 28)
        Me.pnlComState.Name = "pnlComState"
        Me.pnlComState.Size = New System.Drawing.Size(130, 40)
        Me.pnlComState.TabIndex = 4
        '
        'pnlLastDownload
        '
        Me.pnlLastDownload.Location = New System.Drawing.Point(460, 70)
        Me.pnlLastDownload.Name = "pnlLastDownload"
        Me.pnlLastDownload.Size = New System.Drawing.Size(160, 24)
        Me.pnlLastDownload.TabIndex = 5
        '
        'btnDataDownload
        '
        Me.btnDataDownload.Location = New System.Drawing.Point(624, 70)
        Me.btnDataDownload.Name = "btnDataDownload"
        Me.btnDataDownload.Size = New System.Drawing.Size(100, 24)
        Me.btnDataDownload.TabIndex = 6
        Me.btnDataDownload.Text = "データ読み出し"
        '
        'ucMain
        '
        Me.ucMain.Location = New System.Drawing.Point(12, 100)
        Me.ucMain.Name = "ucMain"
        Me.ucMain.TabIndex = 7
        Me.ucMain.Visible = False
        '
        'ucElectric
        '
        Me.ucElectric.Location = New System.Drawing.Point(12, 100)
        Me.ucElectric.Name = "ucElectric"
        Me.ucElectric.TabIndex = 8
        Me.ucElectric.Visible = False
        '
        'ucPicture
        '
        Me.ucPicture.Location = New System.Drawing.Point(12, 100)
        Me.ucPicture.Name = "ucPicture"
        Me.ucPicture.TabIndex = 9
        Me.ucPicture.Visible = False
        '
        'ucMaintenance
        '
        Me.ucMaintenance.Location = New System.Drawing.Point(12, 100)
        Me.ucMaintenance.Name = "ucMaintenance"
        Me.ucMaintenance.TabIndex = 10
        Me.ucMaintenance.Visible = False
        '
        'VeltalorMainForm
        '
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(736, 560)
        Me.Controls.Add(Me.ucMain)
        Me.Controls.Add(Me.ucElectric)
        Me.Controls.Add(Me.ucPicture)
        Me.Controls.Add(Me.ucMaintenance)
        Me.Controls.Add(Me.btnDataDownload)
        Me.Controls.Add(Me.pnlLastDownload)
        Me.Controls.Add(Me.pnlComState)
        Me.Controls.Add(Me.cmbComPort)
        Me.Controls.Add(Me.pbxUsb)
        Me.Controls.Add(Me.pnlTabs)
        Me.Controls.Add(Me.mnuMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Veltalor
        Me.MainMenuStrip = Me.mnuMain
        Me.MaximizeBox = False
        Me.Name = "VeltalorMainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.pnlTabs.ResumeLayout(False)
        CType(Me.pbxUsb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuTitle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVersion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlTabs As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnMain As System.Windows.Forms.Button
    Friend WithEvents btnCtrElectric As System.Windows.Forms.Button
    Friend WithEvents btnChgPicture As System.Windows.Forms.Button
    Friend WithEvents btnMaintenance As System.Windows.Forms.Button
    Friend WithEvents pbxUsb As System.Windows.Forms.PictureBox
    Friend WithEvents cmbComPort As System.Windows.Forms.ComboBox
    Friend WithEvents pnlComState As Briveto.Core.pnlConnection
    Friend WithEvents pnlLastDownload As Briveto.Core.pnlLastDownload
    Friend WithEvents btnDataDownload As System.Windows.Forms.Button
    Friend WithEvents ucMain As Briveto.Core.ucMain
    Friend WithEvents ucElectric As Briveto.Core.ucElectric
    Friend WithEvents ucPicture As Briveto.Core.ucPicture
    Friend WithEvents ucMaintenance As Briveto.Core.ucMaintenance
    Friend WithEvents spComPort As System.IO.Ports.SerialPort
End Class
