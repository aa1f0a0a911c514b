Imports System.IO.Ports

''' <summary>
''' Main window of both programs. The user program has the overview, power and wallpaper tabs; the
''' maintenance tool has the power, wallpaper and maintenance tabs. MainFormLogic does the work.
''' </summary>
Public Class VeltalorMainForm
    Implements IVeltalorMainForm

    ''' <summary>
    ''' Built last in the constructor, so every event handler below relies on it already being set;
    ''' Load runs only after the constructor returns.
    ''' </summary>
    Private mFormLogic As MainFormLogic
    ''' <summary>
    ''' Kept only so the version dialog can pick its icon; the window title is not parsed back for
    ''' this.
    ''' </summary>
    Private mMaintenance As Boolean

    ''' <summary>
    ''' Both tab sets exist after InitializeComponent, and one set is disposed here, so the form
    ''' always carries exactly one of the overview tab and the maintenance tab.
    ''' </summary>
    Public Sub New(ByVal maintenance As Boolean)
        InitializeComponent()
        mMaintenance = maintenance
        ' Each program drops the tab that belongs to the other one.
        If maintenance Then
            Me.Text = "PCツール（保守）"
            btnMain.Dispose()
            ' Setting the field to Nothing makes MainButton and MainPanel return Nothing in the
            ' tool rather than a disposed control, so callers can test for Nothing.
            btnMain = Nothing
            ucMain.Dispose()
            ucMain = Nothing
            ' The tool starts on its own tab; the load only applies its colours, before the port opens.
            ucMaintenance.Visible = True
            SelectButton(btnMaintenance)
        Else
            Me.Text = "PCツール"
            btnMaintenance.Dispose()
            ' In the user program MaintenanceButton and MaintenacePanel return Nothing from here
            ' on.
            btnMaintenance = Nothing
            ucMaintenance.Dispose()
            ucMaintenance = Nothing
        End If
        ' The logic receives the form only after the unused tab is gone, so it sees the final set
        ' of controls and the final title.
        mFormLogic = New MainFormLogic(Me)
    End Sub

#Region "IVeltalorMainForm"
    ''' <summary>
    ''' Returns the title chosen in the constructor, so it differs between the two programs; the
    ''' version dialog shows it as the software name.
    ''' </summary>
    Public ReadOnly Property FormTitle() As String Implements IVeltalorMainForm.FormTitle
        Get
            Return Me.Text
        End Get
    End Property

    Public ReadOnly Property FormLogic() As MainFormLogic Implements IVeltalorMainForm.FormLogic
        Get
            Return mFormLogic
        End Get
    End Property

    Public ReadOnly Property ComPort As SerialPort Implements IVeltalorMainForm.ComPort
        Get
            Return spComPort
        End Get
    End Property

    Public ReadOnly Property ComState As pnlConnection Implements IVeltalorMainForm.ComState
        Get
            Return pnlComState
        End Get
    End Property

    Public ReadOnly Property ComComboBox As ComboBox Implements IVeltalorMainForm.ComComboBox
        Get
            Return cmbComPort
        End Get
    End Property

    Public ReadOnly Property DataDownloadButton As Button Implements IVeltalorMainForm.DataDownloadButton
        Get
            Return btnDataDownload
        End Get
    End Property

    Public ReadOnly Property LastDownloadLabel As pnlLastDownload Implements IVeltalorMainForm.LastDownloadLabel
        Get
            Return pnlLastDownload
        End Get
    End Property

    ''' <summary>
    ''' Nothing in the maintenance tool, because the constructor disposed this button.
    ''' </summary>
    Public ReadOnly Property MainButton As Button Implements IVeltalorMainForm.MainButton
        Get
            Return btnMain
        End Get
    End Property

    Public ReadOnly Property PowerManagementButton As Button Implements IVeltalorMainForm.PowerManagementButton
        Get
            Return btnCtrElectric
        End Get
    End Property

    Public ReadOnly Property PictureChangeButton As Button Implements IVeltalorMainForm.PictureChangeButton
        Get
            Return btnChgPicture
        End Get
    End Property

    ''' <summary>
    ''' Nothing in the user program.
    ''' </summary>
    Public ReadOnly Property MaintenanceButton As Button Implements IVeltalorMainForm.MaintenanceButton
        Get
            Return btnMaintenance
        End Get
    End Property

    ''' <summary>
    ''' Nothing in the maintenance tool.
    ''' </summary>
    Public ReadOnly Property MainPanel As ucMain Implements IVeltalorMainForm.MainPanel
        Get
            Return ucMain
        End Get
    End Property

    Public ReadOnly Property PowerManagementPanel As ucElectric Implements IVeltalorMainForm.PowerManagementPanel
        Get
            Return ucElectric
        End Get
    End Property

    Public ReadOnly Property PictureChangePanel As ucPicture Implements IVeltalorMainForm.PictureChangePanel
        Get
            Return ucPicture
        End Get
    End Property

    ''' <summary>
    ''' Nothing in the user program.
    ''' </summary>
    Public ReadOnly Property MaintenacePanel As ucMaintenance Implements IVeltalorMainForm.MaintenacePanel
        Get
            Return ucMaintenance
        End Get
    End Property

    Public ReadOnly Property Form As Form Implements IVeltalorMainForm.Form
        Get
            Return Me
        End Get
    End Property
#End Region

#Region "イベント"
    Private Sub VeltalorMainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Runs once, when the form is first shown, after the constructor has created the logic and
        ' trimmed the tabs.
        mFormLogic.HandleFormLoadEvent()
    End Sub

    Private Sub VeltalorMainForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Any answer other than Yes cancels the close. The Exit menu goes through this same
        ' prompt, because Close raises FormClosing.
        If MessageBox.Show(My.Resources.ID_INFO_EXIT_CONFIRM, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
            e.Cancel = True
        End If
    End Sub

    Private Sub btnMain_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMain.Click
        mFormLogic.HandleButtonMainClickEvent()
    End Sub

    Private Sub btnCtrElectric_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCtrElectric.Click
        mFormLogic.HandleButtonCtrElectricClickEvent()
    End Sub

    Private Sub btnChgPicture_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnChgPicture.Click
        mFormLogic.HandleButtonChgPictureClickEvent()
    End Sub

    Private Sub btnMaintenance_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMaintenance.Click
        mFormLogic.HandleButtonMaintenanceClickEvent()
    End Sub

    ''' <summary>
    ''' SelectedIndexChanged also fires when code sets SelectedIndex, not only when the user picks a
    ''' port.
    ''' </summary>
    Private Sub cmbComPort_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbComPort.SelectedIndexChanged
        mFormLogic.HandleComComboBoxSelectedIndexChangedEvent()
    End Sub

    Private Sub btnDataDownload_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDataDownload.Click
        ' The download button calls the logic's data fetch directly, with no separate Handle
        ' method as the other buttons have.
        mFormLogic.GetElectricData()
    End Sub

    Private Sub mnuVersion_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuVersion.Click
        ' Using disposes the dialog once ShowDialog returns, because a modal form is hidden, not
        ' disposed, when it closes.
        Using frm As New frmCopyright()
            frm.SoftwareName = FormTitle
            ' The icon follows the mode flag, so it matches whichever tab set the constructor
            ' kept.
            If mMaintenance Then
                frm.SoftwareIcon = frmCopyright.SoftwareIconType.Maintenance
            Else
                frm.SoftwareIcon = frmCopyright.SoftwareIconType.Main
            End If
            frm.ShowDialog(Me)
        End Using
    End Sub

    Private Sub mnuExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExit.Click
        ' Close goes through the FormClosing confirmation, so choosing No keeps the window open.
        Me.Close()
    End Sub
#End Region
End Class
