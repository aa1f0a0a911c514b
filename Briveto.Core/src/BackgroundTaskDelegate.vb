' Background job signature: argument, running worker and DoWork args in, result object out.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Public Delegate Function BackgroundTaskDelegate( _
                  ByVal arg As Object, _
                  ByVal bgWorker As BackgroundWorker, _
                  ByVal e As DoWorkEventArgs) As Object
