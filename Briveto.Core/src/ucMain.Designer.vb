<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucMain
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'ucMain
        '
        Me.BackgroundImage = My.Resources.IMG_BG_MAIN
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ucMain"
        Me.Size = New System.Drawing.Size(712, 448)
        Me.ResumeLayout(False)

    End Sub
End Class
