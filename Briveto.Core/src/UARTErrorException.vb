' Exception that carries the SerialError value given at construction and exposes it read-only
' through ErrorType.
Imports System.IO.Ports

Public Class UARTErrorException : Inherits Exception
    Private mErrorType As SerialError
    ''' <summary>
    ''' Only the error type is stored, and no message is passed to the base Exception.
    ''' </summary>
    Public Sub New(ByVal errorType As SerialError)
        mErrorType = errorType
    End Sub

    Public ReadOnly Property ErrorType() As SerialError
        Get
            Return mErrorType
        End Get
    End Property
End Class
