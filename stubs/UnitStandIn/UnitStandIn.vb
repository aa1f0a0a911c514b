' Stand-in for the power-monitor display unit: it plays the unit's side of the serial protocol
' (shared notes, protocol.md) on its standard input and output, which socat joins to a
' pseudo-terminal that the program opens as its COM port. It answers from the files it is given
' and keeps what it receives in files:
'   --image FILE      the EEPROM image it serves and into which EEPROM writes are stored
'   --out DIR         where received firmware (firmware.bin) and pictures (picture<slot>.bmp) land,
'                     and unit.log, a line for each request
'   --version TEXT    the software version it reports (default PMD47C,0270)
'   --monitor TEXT    the internal monitor version it reports (default 0100)
'   --hold PATH       the pty's slave, held open so that the program may close and reopen it
'   --register COMn   registers the port under HKLM HARDWARE\DEVICEMAP\SERIALCOMM, as the unit's
'                     driver would, while the unit runs
'   --corrupt-block N serves block N of an EEPROM read (either kind) with a wrong checksum
'   --silent CMD      answers the header of transfer CMD (hex: 45, 46, 4B) but none of its blocks
' An older unit's (PMD47A) text-framed read serves the image file as it is, whatever its size.
Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.Win32

Module UnitStandIn
    Private Const SERIALCOMM As String = "HARDWARE\DEVICEMAP\SERIALCOMM"
    Private Const PORT_VALUE As String = "\Device\PMD47CVRCOM0"
    Private mInput As Stream
    Private mOutput As Stream
    Private mImagePath As String
    Private mOutDir As String = "."
    Private mVersion As String = "PMD47C,0270"
    Private mMonitor As String = "0100"
    Private mCorruptBlock As Integer = -1
    Private mSilent As Integer = -1
    Private mLastByte As Date = Date.MinValue

    ' transfer in progress: the command it belongs to, the bytes expected and received so far
    Private mTransferCmd As Byte
    Private mTransfer As MemoryStream
    Private mTransferLength As Integer
    Private mTransferSlot As Integer
    Private mReadImage As Byte()
    Private mReadBlock As Integer

    Function Main(ByVal args() As String) As Integer
        Dim hold As Stream = Nothing
        Dim port As String = Nothing
        For i As Integer = 0 To args.Length - 2 Step 2
            Select Case args(i)
                Case "--image" : mImagePath = args(i + 1)
                Case "--out" : mOutDir = args(i + 1)
                Case "--version" : mVersion = args(i + 1)
                Case "--monitor" : mMonitor = args(i + 1)
                Case "--corrupt-block" : mCorruptBlock = CInt(args(i + 1))
                Case "--silent" : mSilent = Convert.ToInt32(args(i + 1), 16)
                Case "--hold" : hold = New FileStream(args(i + 1), FileMode.Open, FileAccess.Read)
                Case "--register" : port = args(i + 1)
            End Select
        Next
        Directory.CreateDirectory(mOutDir)
        If port IsNot Nothing Then
            Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(SERIALCOMM)
                key.SetValue(PORT_VALUE, port)
                key.Flush()
            End Using
        End If
        mInput = Console.OpenStandardInput()
        mOutput = Console.OpenStandardOutput()
        Log("ready")
        Try
            Do
                Dim first As Integer = ReadByte()
                If first < 0 Then Exit Do
                If first = &H2 Then HandleText() Else HandleFrame(CByte(first))
            Loop
        Catch ex As EndOfStreamException
        End Try
        If hold IsNot Nothing Then hold.Dispose()
        If port IsNot Nothing Then
            Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(SERIALCOMM)
                key.DeleteValue(PORT_VALUE, False)
            End Using
        End If
        Return 0
    End Function

    Private Function ReadByte() As Integer
        Dim b As Integer = mInput.ReadByte()
        ' After two seconds of silence a transfer the program gave up on is dropped.
        If (Date.Now - mLastByte).TotalSeconds > 2 Then mTransfer = Nothing : mReadImage = Nothing
        mLastByte = Date.Now
        Return b
    End Function

    Private Function ReadBytes(ByVal count As Integer) As Byte()
        Dim data(count - 1) As Byte
        For i As Integer = 0 To count - 1
            Dim b As Integer = mInput.ReadByte()
            If b < 0 Then Throw New EndOfStreamException()
            data(i) = CByte(b)
        Next
        mLastByte = Date.Now
        Return data
    End Function

    Function Checksum(ByVal data As IEnumerable(Of Byte)) As Byte
        Return CByte((256 - data.Sum(Function(b) CInt(b)) Mod 256) Mod 256)
    End Function

    Private Sub Send(ByVal cmd As Byte, ByVal payload As Byte(), Optional ByVal corrupt As Boolean = False)
        Dim frame As New List(Of Byte) From {cmd, CByte(payload.Length)}
        frame.AddRange(payload)
        frame.Add(Checksum(frame))
        If corrupt Then frame(frame.Count - 1) = CByte(frame(frame.Count - 1) Xor &HFF)
        mOutput.Write(frame.ToArray(), 0, frame.Count)
        mOutput.Flush()
    End Sub

    Private Sub Ack(ByVal cmd As Byte, Optional ByVal ok As Boolean = True)
        Send(cmd, New Byte() {If(ok, CByte(&H6), CByte(&H15))})
    End Sub

    Private Sub Log(ByVal text As String)
        File.AppendAllText(Path.Combine(mOutDir, "unit.log"), text & Environment.NewLine)
    End Sub

    Private Sub HandleFrame(ByVal cmd As Byte)
        Dim n As Integer = ReadBytes(1)(0)
        Dim payload As Byte() = ReadBytes(n)
        Dim ck As Byte = ReadBytes(1)(0)
        Dim frame As New List(Of Byte) From {cmd, CByte(n)}
        frame.AddRange(payload)
        If Checksum(frame) <> ck Then
            Log(String.Format("checksum error {0:X2}", cmd))
            Ack(cmd, False)
            Return
        End If
        Select Case cmd
            Case &H56
                Log("version")
                Send(&H56, Encoding.ASCII.GetBytes(mVersion))
            Case &H6D
                Log("monitor")
                Send(&H6D, Encoding.ASCII.GetBytes(mMonitor.PadRight(8).Substring(0, 8)))
            Case &H53
                Log(If(payload(0) = 1, "thumbnail show", "thumbnail hide"))
                Ack(&H53)
            Case &H65
                ReadEEPROM(payload)
            Case &H45, &H46, &H4B
                Receive(cmd, payload)
            Case Else
                Log(String.Format("unknown {0:X2}", cmd))
        End Select
    End Sub

    ''' <summary>The image is served in 128-byte blocks, each after the program's ACK of the last.</summary>
    Private Sub ReadEEPROM(ByVal payload As Byte())
        If payload.Length = 0 Then
            Log("eeprom read")
            mReadImage = File.ReadAllBytes(mImagePath)
            mReadBlock = 0
            Dim count As Integer = mReadImage.Length \ 128
            Send(&H65, New Byte() {CByte(count And &HFF), CByte(count >> 8)})
        ElseIf mReadImage Is Nothing Then
            Return
        ElseIf payload(0) = &H6 Then
            mReadBlock += 1
        Else
            Log("eeprom read NAK")
            mReadImage = Nothing
            Return
        End If
        If mReadBlock * 128 >= mReadImage.Length Then
            Log("eeprom read end")
            mReadImage = Nothing
            Return
        End If
        Dim block As New List(Of Byte) From {CByte(mReadBlock And &HFF), CByte(mReadBlock >> 8)}
        block.AddRange(mReadImage.Skip(mReadBlock * 128).Take(128))
        Send(&H65, block.ToArray(), mReadBlock = mCorruptBlock)
    End Sub

    ''' <summary>
    ''' An older unit's (PMD47A) text-framed read: STX, ASCII, ETX. The request "CMD1000FFFF" with
    ''' its checksum in two hex digits is answered by an ACK and, a moment later, the header
    ''' "CMD0100", the size in eight hex digits and a checksum; each ACK after that by the next
    ''' 128-byte block [L][data][checksum], the last one followed a moment later by the end frame
    ''' "CMD1001".
    ''' </summary>
    Private Sub HandleText()
        Dim body As New List(Of Byte)
        Do
            Dim b As Byte = ReadBytes(1)(0)
            If b = &H3 Then Exit Do
            body.Add(b)
        Loop
        Dim text As String = Encoding.ASCII.GetString(body.ToArray())
        If text.StartsWith("CMD1000FFFF") Then
            Dim sum As Byte = Checksum(Encoding.ASCII.GetBytes(ChrW(2) & "CMD1000FFFF"))
            If text.Substring(11) <> sum.ToString("X2") Then
                Log("checksum error 02")
                SendText(ChrW(&H15))
                Return
            End If
            Log("text read")
            mReadImage = File.ReadAllBytes(mImagePath)
            mReadBlock = 0
            SendText(ChrW(6), "CMD0100" & mReadImage.Length.ToString("X8"))
        ElseIf mReadImage Is Nothing Then
            Return
        ElseIf text = ChrW(&H15) Then
            Log("text read NAK")
            mReadImage = Nothing
        ElseIf mReadBlock * 128 >= mReadImage.Length Then
            Log("text read end")
            mReadImage = Nothing
        Else
            Dim block As New List(Of Byte)(mReadImage.Skip(mReadBlock * 128).Take(128))
            block.Insert(0, CByte(block.Count))
            block.Add(CByte(Checksum(block) Xor If(mReadBlock = mCorruptBlock, &HFF, 0)))
            mReadBlock += 1
            mOutput.Write(block.ToArray(), 0, block.Count)
            mOutput.Flush()
            If mReadBlock * 128 >= mReadImage.Length Then Later(TextFrame("CMD1001"))
        End If
    End Sub

    ''' <summary>A text frame with its checksum in two hex digits: STX, the text, the digits, ETX.</summary>
    Private Function TextFrame(ByVal text As String) As Byte()
        Dim frame As Byte() = Encoding.ASCII.GetBytes(ChrW(2) & text)
        Return frame.Concat(Encoding.ASCII.GetBytes(Checksum(frame).ToString("X2") & ChrW(3))).ToArray()
    End Function

    ''' <summary>An ACK or NAK [02][06|15][03], and a text frame a moment after it.</summary>
    Private Sub SendText(ByVal answer As Char, Optional ByVal text As String = Nothing)
        mOutput.Write(New Byte() {&H2, CByte(AscW(answer)), &H3}, 0, 3)
        mOutput.Flush()
        If text IsNot Nothing Then Later(TextFrame(text))
    End Sub

    ''' <summary>Sends the bytes after a pause, as a unit that takes its time to answer.</summary>
    Private Sub Later(ByVal frame As Byte())
        Threading.Thread.Sleep(100)
        mOutput.Write(frame, 0, frame.Length)
        mOutput.Flush()
    End Sub

    ''' <summary>
    ''' EEPROM write (45), firmware (46) and picture (4B): a header, then numbered blocks, each
    ''' acknowledged; after the last one a final result.
    ''' </summary>
    Private Sub Receive(ByVal cmd As Byte, ByVal payload As Byte())
        If mTransfer Is Nothing OrElse mTransferCmd <> cmd Then
            mTransferCmd = cmd
            mTransfer = New MemoryStream()
            Select Case cmd
                Case &H45
                    mTransferLength = 128 * (payload(0) + 256 * payload(1))
                Case &H46
                    mTransferLength = BitConverter.ToInt32(payload, 0)
                Case &H4B
                    mTransferSlot = payload(0) + 1
                    mTransferLength = BitConverter.ToInt32(payload, 1)
            End Select
            Log(String.Format("receive {0:X2} {1} bytes", cmd, mTransferLength))
            Ack(cmd)
        ElseIf cmd = mSilent Then
            Return
        Else
            mTransfer.Write(payload, 2, payload.Length - 2)
            Ack(cmd)
        End If
        If mTransfer.Length < mTransferLength Then Return

        Dim data As Byte() = mTransfer.ToArray()
        mTransfer = Nothing
        Dim ok As Boolean = True
        Select Case cmd
            Case &H45
                Dim image As Byte() = File.ReadAllBytes(mImagePath)
                Array.Copy(data, image, Math.Min(data.Length, image.Length))
                File.WriteAllBytes(mImagePath, image)
            Case &H46
                Dim firmware As Byte() = data.Skip(32).ToArray()
                Using md5 As MD5 = MD5.Create()
                    Dim hash As String = String.Concat(md5.ComputeHash(firmware).Select(Function(b) b.ToString("x2")))
                    ok = (Encoding.ASCII.GetString(data, 0, 32) = hash)
                End Using
                If ok Then File.WriteAllBytes(Path.Combine(mOutDir, "firmware.bin"), firmware)
            Case &H4B
                File.WriteAllBytes(Path.Combine(mOutDir, String.Format("picture{0}.bmp", mTransferSlot)), data)
        End Select
        Log(String.Format("received {0:X2} {1}", cmd, If(ok, "ok", "bad")))
        Ack(cmd, ok)
    End Sub
End Module
