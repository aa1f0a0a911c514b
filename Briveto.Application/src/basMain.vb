Module basMain
    ''' <summary>
    ''' Started with /maintenance the form is the maintenance tool, otherwise the user program.
    ''' </summary>
    <STAThread()> _
    Sub Main(ByVal args() As String)
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Application.Run(New VeltalorMainForm(args.Contains("/maintenance")))
    End Sub
End Module
