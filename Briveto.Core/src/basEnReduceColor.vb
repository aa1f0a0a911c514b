' Declares two functions in EnReduceColor.dll that take file paths and return Short; plain Declare
' passes these strings as ANSI.
Option Explicit On 
Module basEnReduceColor
    Friend Declare Function rdcReduceColorBmp Lib "EnReduceColor.dll" (ByVal srcName As String, ByVal dstNameOS2 As String, ByVal dstNameWin As String, ByVal iColor As Short, ByVal iMode As Short) As Short
    Friend Declare Function rdcCheckOS2BMP Lib "EnReduceColor.dll" (ByVal srcName As String) As Short
End Module
