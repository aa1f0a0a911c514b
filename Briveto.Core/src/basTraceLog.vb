' Appends trace lines to TRACE.txt in the working directory, each tagged with the source file,
' method and line number of the code that called WriteLog. The caller is found by scanning the
' text of the current stack trace. All three WriteLog overloads carry Conditional("TRACE"), so
' calls to them are dropped from builds without that symbol, and only the single-message overload
' writes anything.
Option Explicit On
Option Strict On

Imports System.Text.RegularExpressions
Imports System.IO
Imports System.Text
Imports System.Reflection

Public Module basTraceLog

    Private Const TraceLogFileName As String = "TRACE.txt"

    Private Const ProgramName As String = "メンテナンスソフト"

    ''' <summary>
    ''' Matches one stack frame line in the Japanese-language runtime format, which adds file and
    ''' line when debug symbols are present; the second pattern matches frames without them.
    ''' </summary>
    Private Const StackTracePatternString1 As String _
        = "場所 (?<method>.+) 場所 (?<file>.+):行 (?<line>\d+)"

    Private Const StackTracePatternString2 As String _
        = "場所 (?<method>.+)"

    Private Const Unknown As String _
        = "(不明)"
    ''' <summary>
    ''' Compiled once and shared by every call.
    ''' </summary>
    Private ReadOnly StackTracePattern1 As New Regex(StackTracePatternString1, RegexOptions.Compiled)
    Private ReadOnly StackTracePattern2 As New Regex(StackTracePatternString2, RegexOptions.Compiled)

    Private ReadOnly Property TraceLogFilePath() As String
        Get
            Return Combine(WorkingDirectory, TraceLogFileName)
        End Get
    End Property

    <Conditional("TRACE")> _
    Public Sub WriteLog(ByVal message As String)

        Dim now As Date = DateTime.Now

        Dim program As String = Unknown
        Dim method As String = Unknown
        Dim line As String = Unknown

        Dim stackTrace As String
        Dim lines As String()
        Dim match As Match

        If message Is Nothing Then message = ""

        ' Full name of this module's WriteLog; every frame whose method text contains it belongs
        ' to the logging call itself.
        Dim mb As MethodBase = MethodBase.GetCurrentMethod
        Dim caller As String = mb.DeclaringType.FullName & "." & mb.Name

        stackTrace = Environment.StackTrace
        ' Each frame becomes one entry; splitting on both CR and LF and dropping empty entries
        ' handles CRLF line endings.
        lines = stackTrace.Split(New Char() {ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)

        '' 1 つ前の呼び出し元で WriteLog が呼ばれたコードを書いた呼び出し元、とする。
        Dim reachedCaller As Boolean = False
        Dim foundCallerCaller As Boolean = False
        ' Frames above WriteLog, such as the stack-trace getter, are passed over while
        ' reachedCaller is False. After the WriteLog frames, the first other frame is the caller,
        ' and leaving the loop keeps its parsed fields.
        For Each line In lines
            match = StackTracePattern1.Match(line)
            If match IsNot Nothing AndAlso match.Success Then
                program = IO.Path.GetFileName(match.Groups("file").Value)
                method = match.Groups("method").Value
                line = match.Groups("line").Value
            Else
                match = StackTracePattern2.Match(line)
                If match IsNot Nothing AndAlso match.Success Then
                    program = Unknown
                    method = match.Groups("method").Value
                    line = Unknown
                Else
                    program = Unknown
                    method = Unknown
                    line = Unknown
                End If
            End If

            If method.Contains(caller) = True Then
                reachedCaller = True
            ElseIf reachedCaller = True Then
                foundCallerCaller = True
                Exit For
            End If
        Next

        ' Without a caller frame the fields would hold whatever the last scanned line gave, so all
        ' are reset to the unknown marker.
        If foundCallerCaller = False Then
            program = Unknown
            method = Unknown
            line = Unknown
        End If

        ' Opens in append mode with Shift-JIS encoding, so lines accumulate across runs; a failure
        ' to open or write propagates to the code that called WriteLog.
        Using stream As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(TraceLogFilePath, True, Encoding.GetEncoding("shift_jis"))
            ' Six comma-separated fields: millisecond timestamp, program label, source file name,
            ' method, line number and message.
            stream.WriteLine("{0:yyyy/MM/dd HH:mm:ss.fff},{1},{2},{3},{4},{5}", now, ProgramName, program, method, line, message)
            stream.Flush()
            stream.Close()
        End Using
    End Sub

    <Conditional("TRACE")> _
    Public Sub WriteLog()
        '' Do nothing
    End Sub

    <Conditional("TRACE")> _
    Public Sub WriteLog(ByVal format As String, ByVal ParamArray args As Object())
        '' Do nothing
    End Sub
End Module
