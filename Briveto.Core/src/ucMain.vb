''' <summary>概要</summary>
Public Class ucMain
End Class
