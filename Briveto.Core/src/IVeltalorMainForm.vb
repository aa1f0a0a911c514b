' Defines what a main form exposes: its title, its MainFormLogic, the serial port with its
' connection panel and port selector, the navigation buttons, the four content panels and the form
' itself.
Imports System.IO.Ports

Public Interface IVeltalorMainForm
    ReadOnly Property FormTitle() As String
    ReadOnly Property FormLogic() As MainFormLogic
    ''' <summary>
    ''' SerialPort comes from System.IO.Ports, which is the reason for the import above.
    ''' </summary>
    ReadOnly Property ComPort As SerialPort
    ReadOnly Property ComState As pnlConnection
    ReadOnly Property ComComboBox As ComboBox
    ReadOnly Property DataDownloadButton As Button
    ReadOnly Property LastDownloadLabel As pnlLastDownload
    ReadOnly Property MainButton As Button
    ReadOnly Property PowerManagementButton As Button
    ReadOnly Property PictureChangeButton As Button
    ReadOnly Property MaintenanceButton As Button
    ReadOnly Property MainPanel As ucMain
    ReadOnly Property PowerManagementPanel As ucElectric
    ReadOnly Property PictureChangePanel As ucPicture
    ReadOnly Property MaintenacePanel As ucMaintenance
    ReadOnly Property Form As Form
End Interface
