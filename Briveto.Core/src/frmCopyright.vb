Public Class frmCopyright
    ''' <summary>
    ''' Assigning the field here does not fill lblVersion. The label is only set when the
    ''' SoftwareName setter runs.
    ''' </summary>
    Private mSoftwareName As String = "エコノナビット PCツール"
    ''' <summary>
    ''' The initial value does not set a logo image. Only the SoftwareIcon setter assigns pbLogo.
    ''' </summary>
    Private mIconType As SoftwareIconType = SoftwareIconType.Main
    Enum SoftwareIconType As Int16
        Picture
        Electric
        Main
        Maintenance
    End Enum

    Property SoftwareIcon() As SoftwareIconType
        Get
            Return mIconType
        End Get
        Set(ByVal value As SoftwareIconType)
            mIconType = value
            Select Case mIconType
                Case SoftwareIconType.Picture
                    pbLogo.BackgroundImage = My.Resources.IMG_BTN_CTR_PICTURE
                Case SoftwareIconType.Electric
                    pbLogo.BackgroundImage = My.Resources.IMG_BTN_CTR_ELECTRIC
                Case SoftwareIconType.Main
                    pbLogo.BackgroundImage = My.Resources.IMG_BTN_MAIN
                Case SoftwareIconType.Maintenance
                    pbLogo.BackgroundImage = My.Resources.IMG_BTN_SETTEI_YELLOW
                ' Values cast from Int16 outside the four members clear the logo.
                Case Else
                    pbLogo.BackgroundImage = Nothing
            End Select
        End Set
    End Property

    Property SoftwareName() As String
        Get
            Return mSoftwareName
        End Get
        Set(ByVal value As String)
            mSoftwareName = value
            ' For version 1.2 the label shows the name, a line break, then "Version 1.2"; build
            ' and revision are not shown.
            lblVersion.Text = String.Format("{0}{1}Version {2}.{3}", _
                                            mSoftwareName, _
                                            ControlChars.NewLine, _
                                            My.Application.Info.Version.Major, _
                                            My.Application.Info.Version.Minor)
        End Set
    End Property

    Property Copyright() As String
        Get
            Return lblCopyright.Text
        End Get
        Set(ByVal value As String)
            lblCopyright.Text = value
        End Set
    End Property

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    Private Sub frmCopyright_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Text = "バージョン情報"
        Me.Copyright = "Copyright © 2010 JALROVIK Corporation" & ControlChars.CrLf & "All Rights Reserved."
    End Sub

    Private Sub frmCopyright_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        cmdOK.Select()
    End Sub
End Class
