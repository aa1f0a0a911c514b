''' <summary>
''' Exception raised for a command error, with a message and optionally the exception that caused
''' it.
''' </summary>
Public Class CommandErrorException : Inherits Exception
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    Public Sub New(ByVal message As String, ByVal innerExcetion As Exception)
        MyBase.New(message, innerExcetion)
    End Sub
End Class
