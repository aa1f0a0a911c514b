' Implements the host side of a serial protocol for reading and writing a device's EEPROM,
' updating its firmware, replacing a wallpaper picture, toggling its thumbnail display and
' querying its version strings. Each public method either runs an exchange directly or hands a
' private Impl function to a progress dialog, which runs it with a BackgroundWorker and passes
' back its result. Every exchange starts with CleanBuffer, sends frames through Send, reads
' replies through the Receive overloads that wait in ReceiveImpl, and checks them with
' CalcChecksum. Veltalor1ReadEEPROMImpl uses ASCII frames between STX and ETX with a two-digit hex
' checksum. The other exchanges use binary frames of a command byte, a count and a trailing
' checksum byte. The only shared state is the port and the last UART error recorded by the
' ErrorReceived handler.
Imports System.IO
Imports System.IO.Ports
Imports System.Text
Imports System.Security.Cryptography
Imports System.ComponentModel

Public Class SerialCommLogic

    '' プロトコルでパラメータとして規定される、 経過時間表示目安
    Private Const REQUIRED_TIME_UPLOAD_PICTURE As Int64 = 3500
    ''' <summary>
    ''' Both values are in milliseconds and are only handed to frmTimeProgressMonitor.RequiredTime.
    ''' 8 * 60 * 1000 is 480000, or eight minutes, for a firmware upload, against 3500 for a
    ''' picture.
    ''' </summary>
    Private Const REQUIRED_TIME_UPLOAD_FIRMWARE As Int64 = 8 * 60 * 1000

    '' ファームウェアでも定義されている、コマンド
    Private Const COMMAND_EEPROM_READ As Byte = &H65
    ''' <summary>
    ''' Each binary request starts with one of these bytes, and each reply check below requires the
    ''' same byte back at index 0.
    ''' </summary>
    Private Const COMMAND_EEPROM_WRITE As Byte = &H45
    Private Const COMMAND_FIRMWARE_UPDATE As Byte = &H46
    Private Const COMMAND_REQUEST_THUMBNAIL As Byte = &H53
    Private Const COMMAND_CHANGE_PICTURE As Byte = &H4B
    Private Const COMMAND_GET_VERSION As Byte = &H56
    Private Const COMMAND_MONITOR_PROTOCOL As Byte = &H6D

    '' マクロ
    Private Const ANSWER_ACK As Byte = 6
    ''' <summary>
    ''' These are the ASCII ACK (0x06) and NAK (0x15) values.
    ''' </summary>
    Private Const ANSWER_NAK As Byte = 21

    ''' <summary>
    ''' Declared WithEvents so that mPort_ErrorReceived is attached. Assigning a new port through
    ''' Port moves that handler to the new object.
    ''' </summary>
    Private WithEvents mPort As SerialPort
    ''' <summary>
    ''' Written by mPort_ErrorReceived and thrown by ReceiveImpl just before it reads from the port,
    ''' so a line error surfaces in whichever exchange reads next.
    ''' </summary>
    Private mUARTError As UARTErrorException

    ''' <summary>
    ''' The port is stored as given and not opened. CleanBuffer runs at the start of most exchanges
    ''' and calls Discard on the port, which SerialPort rejects on a closed port, so callers open it
    ''' first.
    ''' </summary>
    Public Sub New(port As SerialPort)
        Me.mPort = port
    End Sub

    ''' <summary>
    ''' Reads and writes the same field as mPort, which the Impl methods use interchangeably with
    ''' Port.
    ''' </summary>
    Public Property Port As SerialPort
        Get
            Return mPort
        End Get
        Set(value As SerialPort)
            mPort = value
        End Set
    End Property

    Public Function Veltalor1ReadEEPROM() As Byte()

        ' frmProgressMonitor runs BackgroundTask and exposes its return value as ReturnValue. Any
        ' outcome other than OK (cancel, timeout or protocol error) becomes an empty array, so a
        ' caller sees every failed read as zero bytes.
        Dim dialog As New frmProgressMonitor
        With dialog
            .ProgressTitle = ""
            .ProgressMessage = "データを読み込んでいます" & vbCrLf & "読み込みが完了するまでUSBケーブルを抜かないでください"
            .FinishedTitle = "読み込み完了"
            .FinishedMessage = "データの読み込みが完了しました"
            .AbortedTitle = "エラーメッセージ"
            .AbortedMessage = "タイムアウトエラーが発生しました" & vbCrLf & _
                "ケーブルの状態を確認し、もう一度「作業実行」ボタンを押してください"
            .CancelledTitle = "読み込み中止確認"
            .CancelledMessage = "データの読み出しを中止しました"
            .BackgroundTask = AddressOf Veltalor1ReadEEPROMImpl
        End With
        If dialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Return DirectCast(dialog.ReturnValue, Byte())
        Else
            '' エラーと同じ扱いにする。
            Return New Byte() {}
        End If
    End Function

    ''' <summary>
    ''' Matches the BackgroundTask signature. arg is not read here, and bgWorker may be Nothing, in
    ''' which case the cancel and progress steps are skipped.
    ''' </summary>
    Private Function Veltalor1ReadEEPROMImpl(arg As Object, bgWorker As BackgroundWorker, e As DoWorkEventArgs) As Byte()

        '' 通信部分
        Dim command As Byte()
        ' Byte count of the data, parsed from the header; the loop below runs until this many
        ' bytes are stored.
        Dim expected = 0
#Region " 受取ブロック開始 "
        ' Shared by the header phase and the block phase. Any error stored here is answered with a
        ' NAK frame before it is rethrown.
        Dim lastException As Exception = Nothing
#End Region
        Try

            '' バッファを空にする。
            CleanBuffer()

#Region " 送信 "

            '' 特殊なマクロを手計算で確認しながら作成
            '' まず、チェックサム計算部分の文字列
            Dim request = ChrW(2) & "CMD1000FFFF"
            ' request is STX plus 11 ASCII characters, 12 in all, and the checksum covers indices
            ' 0 through 11 including STX. The frame sent is those 12 bytes, two uppercase hex
            ' digits and ETX, 15 bytes.
            command = Encoding.ASCII.GetBytes(request)

            '' 続いて、計算部を数値に
            Dim checksum = CalcChecksum(command, 0, request.Length - 1)

            '' 数値を16進数文字列に
            Dim checksumstring = checksum.ToString("X2")

            '' 一まとめにしたものを送信
            command = Encoding.ASCII.GetBytes(request & checksumstring & ChrW(3))

            '' 送信
            Send(command)

            '' 受信
            mPort.ReadTimeout = 20000

            '' [STX][ACK][ETX]が戻ってくればOK.
            command = Receive(3)
            ' The 20 s timeout set just above covers only this three-byte acknowledgement; later
            ' reads set their own.
            If command(0) = &H2 AndAlso command(1) = ANSWER_ACK AndAlso command(2) = &H3 Then
                '' OK
            Else
                Throw New CommandErrorException("受信コマンド無効(送信要求応答)")
            End If

#End Region
#Region " 返答受取 "
            Try

                ' The header is 19 bytes: STX, "CMD0100", the length in eight hex digits, the
                ' checksum in two and ETX. It is awaited, as it may follow the ACK later.
                command = Receive(19)

                ' Index 0 must be STX and indices 4 and 5 must be '0' and '1', the characters
                ' after "CMD" in "CMD0100".
                If command(0) = &H2 AndAlso command(4) = &H30 AndAlso command(5) = &H31 Then
                    '' OK
                Else
                    Throw New CommandErrorException("受信コマンド無効(バイナリデータ送信開始)")
                End If

                '' チェックサムの確認
                Dim chksum_hex = Encoding.ASCII.GetString(command, command.Length - 3, 2)
                ' In the 19-byte header the checksum digits sit at 16 and 17, and the sum runs
                ' over 0 through 15, STX, command and length, leaving out the digits and ETX.
                Dim chksum As Byte
                Try
                    chksum = Convert.ToByte(chksum_hex, 16)
                Catch ex As Exception
                    Throw New CommandErrorException("受信コマンド無効(バイナリデータ送信開始)", ex)
                End Try
                '' 総計とチェックサムを比較する。
                If CalcChecksum(command, 0, command.Length - 4) <> chksum Then
                    Throw New ChecksumErrorException("チェックサム異常(バイナリデータ送信開始)")
                End If

                '' &H8からの８文字をパース
                Dim length_hex = Encoding.ASCII.GetString(command, &H8, &H8)
                ' Bytes 8 to 15 are the length as eight hex digits; "00000200" gives expected =
                ' 512. A value that is not hex is reported as a CommandErrorException.
                Try
                    expected = Convert.ToInt32(length_hex, 16)
                Catch ex As Exception
                    Throw New CommandErrorException("受信コマンド無効(バイナリデータ送信開始)", ex)
                End Try
            Catch ex As UARTErrorException
                lastException = ex
            Catch ex As CommandErrorException
                lastException = ex
            Catch ex As ChecksumErrorException
                lastException = ex
            End Try
            If lastException IsNot Nothing Then
                ' The NAK frame mirrors the ACK frame, [STX][NAK][ETX].
                command = New Byte() {&H2, ANSWER_NAK, &H3}
                Send(command)
                Throw lastException
            End If
            '' Ack
            command = New Byte() {&H2, ANSWER_ACK, &H3}
            Send(command)
#End Region

#Region " データ受取 "

            '' データ受取開始
            Using received As New MemoryStream
                ' The loop body runs at least once, and after each block the device gets an ACK or
                ' a NAK before anything else happens.
                Do
                    Try

                        ' Each block has 500 ms. Receive(2, 0) reads the length byte L at index 0,
                        ' then L data bytes, then one more byte, L + 2 in all. With L = 0x80 that
                        ' is 130 bytes, with the checksum over 0 through 128 compared with byte
                        ' 129.
                        mPort.ReadTimeout = 500

                        ' [L][L data bytes][checksum]
                        command = Receive(2, 0)
                        '' 末尾のチェックサムだけ分けて確認
                        If CalcChecksum(command, 0, command.Length - 2) <> command(command.Length - 1) Then
                            Throw New ChecksumErrorException("チェックサム異常(ブロックデータ)")
                        End If
                        '' 長さの確認
                        If command.Length <> command(0) + 2 Then
                            Throw New CommandErrorException("受信コマンド無効(ブロックデータ)")
                        End If

                        ' Only the data bytes, index 1 up to Length - 2, go into the result; the
                        ' length and checksum bytes are dropped.
                        received.Write(command, 1, command.Length - 2)

                    Catch ex As ChecksumErrorException
                        lastException = ex
                    Catch ex As CommandErrorException
                        lastException = ex
                    Catch ex As UARTErrorException
                        lastException = ex
                    End Try

                    '' キャンセル確認
                    If bgWorker IsNot Nothing AndAlso bgWorker.CancellationPending Then
                        ' Cancellation is tested before the stored error. A cancel during a failed
                        ' block therefore sends NAK and returns an empty array instead of
                        ' throwing.
                        e.Cancel = True
                        '' NakをEcono2へ。
                        command = New Byte() {&H2, ANSWER_NAK, &H3}
                        Send(command)
                        Return New Byte() {}
                    Else
                        '' エラー確認
                        If lastException IsNot Nothing Then
                            '' NakをEcono2へ。
                            command = New Byte() {&H2, ANSWER_NAK, &H3}
                            Send(command)
                            Throw lastException
                        Else
                            '' Ackをエコノ2へ。
                            command = New Byte() {&H2, ANSWER_ACK, &H3}
                            Send(command)

                            ' Progress is bytes stored over expected with integer division: 128 of
                            ' 512 gives 25.
                            If bgWorker IsNot Nothing Then
                                '' 最大でも100%
                                Dim progress = CInt((100 * received.Length) \ expected)
                                bgWorker.ReportProgress(progress)
                            End If
                        End If
                    End If

                Loop While received.Length < expected

#End Region

#Region " 終了アナウンス受取 "

                '' データ受取が終わった状態で、終了通知を受け取る
                ' STX, "CMD1001", a two-digit checksum and ETX: 11 bytes, awaited.
                command = Receive(11)

                '' STX&H31&H30&H30&H31が終了を示す。 チェックサムは省略
                If command(0) <> &H2 OrElse command(4) <> &H31 OrElse command(5) <> &H30 OrElse command(6) <> &H30 OrElse command(7) <> &H31 Then
                    Throw New CommandErrorException("受信コマンド無効(バイナリデータ送信開始)")
                End If

                If bgWorker IsNot Nothing Then
                    '' 最後の応答を待っている間は100でおく。
                    bgWorker.ReportProgress(100)
                End If

                ' Holds every data byte received. Because the loop stops only once the count
                ' reaches expected, it can be longer than expected when the last block runs past
                ' it.
                Return received.ToArray()

#End Region

            End Using

        Catch ex As Exception
            ' Every failure leaves the method as an exception, which frmProgressMonitor turns into
            ' its aborted outcome.
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Same dialog handling as Veltalor1ReadEEPROM, running the binary-frame task instead.
    ''' </summary>
    Public Function Veltalor2or3ReadEEPROM() As Byte()

        Dim dialog As New frmProgressMonitor
        With dialog
            .ProgressTitle = ""
            .ProgressMessage = "データを読み込んでいます" & vbCrLf & "読み込みが完了するまでUSBケーブルを抜かないでください"
            .FinishedTitle = "読み込み完了"
            .FinishedMessage = "データの読み込みが完了しました"
            .AbortedTitle = "エラーメッセージ"
            .AbortedMessage = "タイムアウトエラーが発生しました" & vbCrLf & _
                "ケーブルの状態を確認し、もう一度「読み込み」ボタンを押してください"
            .CancelledTitle = "読み込み中止確認"
            .CancelledMessage = "データの読み出しを中止しました"
            .BackgroundTask = AddressOf Veltalor2or3ReadEEPROMImpl
        End With
        If dialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Return DirectCast(dialog.ReturnValue, Byte())
        Else
            '' エラーと同じ扱いにする。
            Return New Byte() {}
        End If
    End Function

    ''' <summary>
    ''' Runs the task on the calling thread with no dialog. With bgWorker Nothing, the cancel and
    ''' progress code is skipped, so the Nothing e is never touched. Any exception gives an empty
    ''' array, the same result as a failed read.
    ''' </summary>
    Public Function BrivetoReadEEPROMSilent() As Byte()
        Try
            Return Veltalor2or3ReadEEPROMImpl(Nothing, Nothing, Nothing)
        Catch ex As Exception
            Return New Byte(-1) {}
        End Try
    End Function

    ''' <summary>
    ''' Reads the EEPROM as numbered 128-byte blocks in binary frames, answering each block with its
    ''' own ACK or NAK frame.
    ''' </summary>
    Private Function Veltalor2or3ReadEEPROMImpl(arg As Object, bgWorker As BackgroundWorker, e As DoWorkEventArgs) As Byte()

        '' 通信部分
        Dim command As Byte()
        Dim expected = 0

        Try

            '' バッファを空にする。
            CleanBuffer()

#Region " 送信 "
            ' The request is [0x65][0x00][sum]. The checksum range 0 to 2 includes the zero
            ' placeholder, which adds nothing, so the sum byte is 0x9B.
            command = New Byte(2) {COMMAND_EEPROM_READ, &H0, &H0}
            command(2) = CalcChecksum(command, 0, 2)

            '' 送信
            Send(command)

            '' 受信
            mPort.ReadTimeout = 500

            ' The five-byte reply is [0x65][0x02][lo][hi][sum]. expected is a block count in
            ' little-endian order: lo 0x00 and hi 0x02 mean 512 blocks, 65536 bytes.
            command = Receive(5)
            '' 頭の2文字がokなら前向処理へ。
            If command(0) = COMMAND_EEPROM_READ AndAlso command(1) = &H2 Then
                '' OK
            Else
                Throw New CommandErrorException("受信コマンド無効(容量通知)")
            End If

            '' ３文字目,4文字目の検査
            expected = command(2) + 256 * command(3)
            '' 全てが0 および 全てが1 の場合は読み出し不能とする。
            If expected = 0 OrElse expected = 65535 Then
                Throw New CommandErrorException("EEPROM読み出し不能")
            End If

            ' The sum covers the command, count and both count bytes, indices 0 to 3.
            If CalcChecksum(command, 0, 3) <> command(4) Then
                Throw New CommandErrorException("チェックサム異常(容量通知)")
            End If

            '' データ受取開始
            Using received As New MemoryStream

                ' Each pass reads one block and answers it before the next is read.
                For index As Integer = 0 To expected - 1

                    ' Reset for every block, so only an error in the current block leads to the
                    ' NAK below.
                    Dim lastException As Exception = Nothing

                    Try

                        lastException = Nothing
                        mPort.ReadTimeout = 500

                        ' A block frame is 133 bytes: 0x82 = 130 counts the two index bytes and
                        ' 128 data bytes. The index must equal the loop counter, so a repeated or
                        ' skipped block fails with CommandErrorException.
                        command = Receive(133)
                        '' 頭の４文字がokなら前向処理へ。
                        If command(0) = COMMAND_EEPROM_READ AndAlso command(1) = &H82 AndAlso index = command(2) + 256 * command(3) Then
                            '' OK
                        Else
                            Throw New CommandErrorException("受信コマンド無効(ブロックデータ)")
                        End If

                        ' A checksum failure is recorded instead of thrown, so control still
                        ' reaches the write and the NAK path below. A bad header or a timeout
                        ' leaves the loop at once without any reply to the device.
                        If CalcChecksum(command, 0, 131) <> command(132) Then
                            lastException = New ChecksumErrorException("チェックサム異常(ブロックデータ)")
                        End If

                    Catch ex As UARTErrorException
                        lastException = ex
                    End Try

                    '' 毎度書き込む。
                    '' ただし先頭の４文字は含めないように
                    received.Write(command, 4, 128)

                    ' The reply frame is [0x65][0x01][ACK or NAK][sum over 0 to 2], with the
                    ' checksum slot still zero while the sum is taken. A cancel sends NAK and ends
                    ' with an empty array.
                    If bgWorker IsNot Nothing AndAlso bgWorker.CancellationPending Then
                        e.Cancel = True
                        '' NakをEcono2へ。
                        command = New Byte() {COMMAND_EEPROM_READ, &H1, ANSWER_NAK, &H0}
                        command(3) = CalcChecksum(command, 0, 2)
                        Send(command)
                        Return New Byte() {}
                    Else

                        '' エラー確認
                        If lastException IsNot Nothing Then
                            '' NakをEcono2へ。
                            command = New Byte() {COMMAND_EEPROM_READ, &H1, ANSWER_NAK, &H0}
                            command(3) = CalcChecksum(command, 0, 2)
                            Send(command)
                            Throw lastException
                        Else
                            '' Ackをエコノ2へ。
                            command = New Byte() {COMMAND_EEPROM_READ, &H1, ANSWER_ACK, &H0}
                            command(3) = CalcChecksum(command, 0, 2)
                            Send(command)
                            ' Progress counts finished blocks: in 512 blocks, index 255 gives (100
                            ' * 256) \ 512 = 50.
                            If bgWorker IsNot Nothing Then
                                '' 最大でも100%
                                Dim progress = ((100 * (index + 1))) \ expected
                                bgWorker.ReportProgress(progress)
                            End If
                        End If
                    End If
                Next

                If bgWorker IsNot Nothing Then
                    bgWorker.ReportProgress(100)
                End If
                ' When every block passes, the result is 128 * expected bytes.
                Return received.ToArray()

            End Using
#End Region
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' True only when the dialog ends with OK; cancel and errors both give False.
    ''' </summary>
    Public Function BrivetoWriteEEPROM(eeprom As Byte()) As Boolean

        Dim dialog As New frmProgressMonitor
        With dialog
            .ProgressTitle = ""
            .ProgressMessage = "データを書き換えています" & vbCrLf & "書き込みが終わるまではUSBケーブルを抜かないでください"
            .FinishedTitle = "書き込み完了"
            .FinishedMessage = "データの書き込みが完了しました"
            .AbortedTitle = "エラーメッセージ"
            .AbortedMessage = "タイムアウトエラーが発生しました" & vbCrLf & _
                "ケーブルの状態を確認し、もう一度「作業実行」ボタンを押してください"
            .CancelledTitle = "書き込み中止確認"
            .CancelledMessage = "書き込みを中止しました"
            .BackgroundTask = AddressOf BrivetoWriteEEPROMImpl
            .Argument = eeprom
        End With
        If dialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' arg must be the Byte() set as Argument by BrivetoWriteEEPROM.
    ''' </summary>
    Private Function BrivetoWriteEEPROMImpl(arg As Object, bgWorker As BackgroundWorker, e As DoWorkEventArgs) As Boolean
        Try

            '' バッファを空にする。
            CleanBuffer()

            Dim content = DirectCast(arg, Byte())
            ' The content is cut into 128-byte blocks: 300 bytes give 3 blocks, the last holding
            ' 44. An empty array gives 0 blocks, so the loop is skipped but the start and result
            ' frames are still exchanged.
            Dim blocks = CInt(Math.Ceiling(content.Length / 128))
            ' The block count is sent in two bytes, so at most 65535 blocks, 8388480 bytes, can be
            ' written.
            If blocks > UInt16.MaxValue Then
                Throw New NotSupportedException("指定した内容が大きすぎます")
            End If

            Dim command As Byte()
            ' The start frame is [0x45][0x02][lo][hi][sum over 0 to 3]. For 3 blocks that is 45 02
            ' 03 00 B6, since 0x45 + 0x02 + 0x03 = 0x4A and 0x4A + 0xB6 = 0x100.
            command = New Byte(4) {COMMAND_EEPROM_WRITE, &H2, &H0, &H0, &H0}
            command(2) = CByte(blocks And &HFF)
            command(3) = CByte((blocks >> 8) And &HFF)
            command(4) = CalcChecksum(command, 0, 3)

            '' 送信
            Send(command)

            '' 受信
            mPort.ReadTimeout = 500
            ' Every reply in this exchange is four bytes, [0x45][0x01][ACK][sum over 0 to 2],
            ' checked in order: header, then ACK, then checksum.
            command = Receive(4)
            '' 先頭２文字がWriteリプライ:&H45, &H1 なら受付OK.
            If command(0) <> COMMAND_EEPROM_WRITE OrElse command(1) <> &H1 Then
                Throw New CommandErrorException("受信コマンド無効(開始応答)")
            End If
            '' ACKならEEPROM受け取り開始OK.
            If command(2) <> ANSWER_ACK Then
                Throw New CommandErrorException("NAK回答(開始応答)")
            End If
            If CalcChecksum(command, 0, 2) <> command(3) Then
                Throw New ChecksumErrorException("チェックサム異常(開始応答)")
            End If

            For block As Integer = 0 To blocks - 1

                ' Cancellation is tested before each block is sent, so every block already sent
                ' has had its reply read. The read here waits up to 1000 ms for a four-byte frame
                ' and discards it; a timeout is ignored, while any other exception still
                ' propagates.
                If bgWorker IsNot Nothing AndAlso bgWorker.CancellationPending Then
                    e.Cancel = True

                    Try
                        Port.ReadTimeout = 1000
                        command = Receive(4)
                    Catch ex As TimeoutException
                        ' 放置
                    End Try

                    Return False

                End If

                '' [45H][NUM][ID][DATA1]...[DATA128][SUM]
                Dim size = Math.Min(content.Length - 128 * block, 128)
                ' The frame is 5 + size bytes: command, count 2 + size (at most 130), two index
                ' bytes, data and a checksum over everything before it.
                command = New Byte(4 + size) {}
                Array.Clear(command, 0, command.Length)

                command(0) = COMMAND_EEPROM_WRITE
                command(1) = CByte(2 + size)
                command(2) = CByte(block And &HFF)
                command(3) = CByte((block >> 8) And &HFF)
                Array.Copy(content, 128 * block, command, 4, size)

                command(command.Length - 1) = CalcChecksum(command, 0, command.Length - 2)

                '' 送信
                Send(command)

                '' 受信
                Me.Port.ReadTimeout = 500
                command = Receive(4)
                '' 先頭２文字がWriteリプライ:&H45, &H1 なら受付OK.
                If command(0) <> COMMAND_EEPROM_WRITE OrElse command(1) <> &H1 Then
                    Throw New CommandErrorException("受信コマンド無効(ブロック送信応答)")
                End If
                '' ACKならEEPROM受け取り開始OK.
                If command(2) <> ANSWER_ACK Then
                    Throw New CommandErrorException("NAK回答(ブロック送信応答)")
                End If
                If CalcChecksum(command, 0, 2) <> command(3) Then
                    Throw New ChecksumErrorException("チェックサム異常(ブロック送信応答)")
                End If

                ' Progress is bytes sent over content length: for 300 bytes, block 0 gives 12800 \
                ' 300 = 42 and block 2 gives 100.
                If bgWorker IsNot Nothing Then
                    '' 最大でも100%
                    Dim progress = CInt((100 * (128 * block + size)) \ content.Length)
                    bgWorker.ReportProgress(progress)
                End If

            Next

            ' After the last block, the device's result frame has up to 10 s to arrive.
            Port.ReadTimeout = 10000
            '' 返答
            command = Receive(4)
            '' 先頭２文字がWrite終了リプライ:&H45, &H1 なら受付OK.
            If command(0) <> COMMAND_EEPROM_WRITE OrElse command(1) <> &H1 Then
                Throw New CommandErrorException("受信コマンド無効(結果応答)")
            End If
            '' ACKならEEPROM受け取り開始OK.
            If command(2) <> ANSWER_ACK Then
                Throw New CommandErrorException("NAK回答(結果応答)")
            End If
            If CalcChecksum(command, 0, 2) <> command(3) Then
                Throw New ChecksumErrorException("チェックサム異常(結果応答)")
            End If

            If bgWorker IsNot Nothing Then
                bgWorker.ReportProgress(100)
            End If

            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' frmTimeProgressMonitor also gets RequiredTime. On OK the port is closed, ignoring any error
    ''' from Close, so it must be reopened before the next exchange.
    ''' </summary>
    Public Function BrivetoUpdateFirmware(firmware As Byte()) As Boolean

        Dim dialog As New frmTimeProgressMonitor
        With dialog
            .ProgressTitle = ""
            .ProgressMessage = "データを書き換えています" & vbCrLf & "書き込みが終わるまではUSBケーブルを抜かないでください"
            .FinishedTitle = "書き込み完了"
            .FinishedMessage = "データの書き込みが完了しました"
            .AbortedTitle = "エラーメッセージ"
            .AbortedMessage = "タイムアウトエラーが発生しました" & vbCrLf & _
                "ケーブルの状態を確認し、もう一度「作業実行」ボタンを押してください"
            .CancelledTitle = ""
            .CancelledMessage = "書き込みを中止しました"
            .BackgroundTask = AddressOf BrivetoUpdateFirmwareImpl
            .Argument = firmware
            .RequiredTime = REQUIRED_TIME_UPLOAD_FIRMWARE
        End With
        If dialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
                If mPort.IsOpen Then
                    mPort.Close()
                End If
            Catch ex As Exception
            End Try
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' arg must be the firmware Byte() set as Argument by BrivetoUpdateFirmware.
    ''' </summary>
    Private Function BrivetoUpdateFirmwareImpl(arg As Object, bgWorker As BackgroundWorker, e As DoWorkEventArgs) As Boolean
        Try

            '' バッファを空にする。
            CleanBuffer()

            Dim content = DirectCast(arg, Byte())

            '' MD5ハッシュを作成する。
            Dim hashservice = New MD5CryptoServiceProvider()
            ' MD5 output is 16 bytes, which the block below turns into 32 lowercase hex ASCII
            ' characters.
            Dim hash = hashservice.ComputeHash(content)
            If hash.Length = 16 Then
                '' hashは最初から16byteの長さを持つ
                Dim builder = New StringBuilder
                For i As Integer = 0 To hash.Length - 1
                    builder.AppendFormat("{0:x2}", hash(i))
                Next
                hash = Encoding.ASCII.GetBytes(builder.ToString())
            End If

            '' ファームウェアの前に32byteのMD5ハッシュが付与される
            Dim hashedContent = New Byte(content.Length + &H1F) {}
            ' New Byte(n + &H1F) holds n + 32 elements. The hex text fills 0 to 31, and the
            ' firmware starts at 0x20.
            Array.Copy(hash, hashedContent, hash.Length)
            Array.Copy(content, 0, hashedContent, &H20, content.Length)

            '' コマンド
            Dim command As Byte()
            ' The block count covers the hash text too: 968 bytes of firmware give 1000 bytes, 8
            ' blocks, the last holding 104.
            Dim blocks = CInt(Math.Ceiling(hashedContent.Length / 128))
            command = New Byte(6) {}
            command(0) = COMMAND_FIRMWARE_UPDATE
            command(1) = 4
            command(2) = &H0
            command(3) = &H0
            command(4) = &H0
            command(5) = &H0
            command(6) = &H0
            ' The four length bytes overwrite the zeros in little-endian order: 1000 becomes E8 03
            ' 00 00. The checksum covers 0 to 5.
            command(2) = CByte(hashedContent.Length And &HFF)
            command(3) = CByte((hashedContent.Length >> 8) And &HFF)
            command(4) = CByte((hashedContent.Length >> 16) And &HFF)
            command(5) = CByte((hashedContent.Length >> 24) And &HFF)
            command(6) = CalcChecksum(command, 0, 5)

            '' 送信
            Send(command)

            '' In
            mPort.ReadTimeout = 500
            ' Same four-byte reply layout as the EEPROM write, with 0x46 as the command byte.
            command = Receive(4)
            '' [46H][0x1][ACK][SUM]なら受付OK.
            If command(0) <> COMMAND_FIRMWARE_UPDATE OrElse command(1) <> &H1 Then
                Throw New CommandErrorException("受信コマンド無効(開始応答)")
            End If
            '' ACKなら受付OK.
            If command(2) <> ANSWER_ACK Then
                Throw New CommandErrorException("NAK回答(開始応答)")
            End If
            If CalcChecksum(command, 0, 2) <> command(3) Then
                Throw New ChecksumErrorException("チェックサム異常(開始応答)")
            End If

            For block As Integer = 0 To blocks - 1

                ' Messages are pumped once per block, on top of those pumped inside Send and
                ' ReceiveImpl.
                Application.DoEvents()

                ' Same cancel handling as the EEPROM write: one four-byte frame is read and
                ' dropped, with a timeout ignored.
                If bgWorker IsNot Nothing AndAlso bgWorker.CancellationPending Then
                    e.Cancel = True
                    Try
                        Port.ReadTimeout = 1000
                        command = Receive(4)
                    Catch ex As TimeoutException
                        ' 放置
                    End Try
                    Return False
                End If

                '' [46H][NUM][ID][DATA1]...[DATA128][SUM]
                Dim size = Math.Min(hashedContent.Length - 128 * block, 128)
                ' Same block framing as the EEPROM write, with 0x46 as the command byte.
                command = New Byte(4 + size) {}
                Array.Clear(command, 0, command.Length)

                '' ファームウェア書き込み命令
                command(0) = COMMAND_FIRMWARE_UPDATE

                '' size作成
                command(1) = CByte(2 + size)

                command(2) = CByte(block And &HFF)
                command(3) = CByte((block >> 8) And &HFF)
                Array.Copy(hashedContent, 128 * block, command, 4, size)

                command(command.Length - 1) = CalcChecksum(command, 0, command.Length - 2)

                '' 送信
                Send(command)

                '' RECV
                If block <> blocks - 1 Then
                    Me.Port.ReadTimeout = 1000
                Else
                    Me.Port.ReadTimeout = 10000
                End If
                ' ReceiveOn behaves like Receive. Every block reply gets 1 s except the last
                ' block's, which gets 10 s.
                command = ReceiveOn(4)
                '' [46H][1][ACK][SUM]なら受付OK.
                If command(0) <> COMMAND_FIRMWARE_UPDATE OrElse command(1) <> 1 Then
                    Throw New CommandErrorException("受信コマンド無効(ブロック送信応答)")
                End If
                '' ACKならEEPROM受け取り開始OK.
                If command(2) <> ANSWER_ACK Then
                    Throw New CommandErrorException("NAK回答(ブロック送信応答)")
                End If
                If CalcChecksum(command, 0, 2) <> command(3) Then
                    Throw New ChecksumErrorException("チェックサム異常(ブロック送信応答)")
                End If

            Next

            '' RECV
            Me.Port.ReadTimeout = 60000
            ' The result frame gets up to 60 s after the last block is acknowledged.
            command = ReceiveOn(4)
            '' [0x46][1][ACK][SUM]なら受付OK.
            If command(0) <> COMMAND_FIRMWARE_UPDATE OrElse command(1) <> 1 Then
                Throw New CommandErrorException("受信コマンド無効(結果応答)")
            End If
            '' ACKならEEPROM受け取り開始OK.
            If command(2) <> ANSWER_ACK Then
                Throw New CommandErrorException("NAK回答(結果応答)")
            End If
            If CalcChecksum(command, 0, 2) <> command(3) Then
                Throw New ChecksumErrorException("チェックサム異常(結果応答)")
            End If

            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Sends [0x53][0x01][1 to show or 0 to hide][sum] on the calling thread with no dialog. Any
    ''' exception, timeout included, gives False.
    ''' </summary>
    Public Function BrivetoControlThumbnail(show As Boolean) As Boolean

        '' 通信部分
        Dim command As Byte()
        Try
            '' バッファを空にする。
            CleanBuffer()

            '' Command
            command = New Byte(3) {COMMAND_REQUEST_THUMBNAIL, &H1, &H0, &H0}
            If show Then
                command(2) = &H1
            Else
                command(2) = &H0
            End If
            command(3) = CalcChecksum(command, 0, 2)
            '' 送信
            Send(command)

            '' 受信
            mPort.ReadTimeout = 500
            ' Only an ACK counts as success; a well-formed NAK reply also returns False.
            command = Receive(4)
            '' 頭の2文字が h'53 h'1 なので、以降が回答
            '' ACK/NAKならOK.
            If command(0) <> COMMAND_REQUEST_THUMBNAIL OrElse command(1) <> &H1 Then
                Throw New CommandErrorException("受信コマンド無効")
            ElseIf command(2) <> ANSWER_ACK Then
                Throw New CommandErrorException("NAK回答")
            ElseIf CalcChecksum(command, 0, 2) <> command(3) Then
                Throw New ChecksumErrorException("チェックサム異常")
            End If

        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Slots 1 to 5 are accepted; the device receives them as 0 to 4.
    ''' </summary>
    Public Function BrivetoUploadPicture(no As Integer, picture As Byte()) As Boolean

        If no <= 0 OrElse no >= 6 Then
            Return False
        End If

        Dim dialog As New frmTimeProgressMonitor
        With dialog
            .ProgressTitle = ""
            .ProgressMessage = "エコノナビットの壁紙画像を書き換えています" & vbCrLf & "壁紙の書き換えが終わるまではUSBケーブルを抜かないでください"
            .FinishedTitle = "書き換え完了確認"
            .FinishedMessage = "壁紙の書き換えが完了しました"
            .AbortedTitle = "エラーメッセージ"
            .AbortedMessage = "タイムアウトエラーが発生しました" & vbCrLf & "ケーブルの状態を確認し、もう一度「書き換え開始」ボタンを押してください"
            .CancelledTitle = "書き換え中止確認"
            .CancelledMessage = "壁紙の書き換えを中止しました"
            .BackgroundTask = AddressOf BrivetoUploadPictureImpl
            .Argument = New Object() {no, picture}
            .RequiredTime = REQUIRED_TIME_UPLOAD_PICTURE
        End With
        ' On OK the port is reopened, the thumbnail display is switched on and the method waits
        ' one second before returning True.
        If dialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            '' プログレスモニタ中にポートを閉じているため、ここで開き直している。
            mPort.Open()

            '' サムネイル表示機能は通信を止めることで初期化されるっぽい。
            BrivetoControlThumbnail(True)

            Threading.Thread.Sleep(1000)
            Return True
        Else
            Return False
        End If

    End Function

    Private Function BrivetoUploadPictureImpl(arg As Object, bgWorker As BackgroundWorker, e As DoWorkEventArgs) As Boolean
        Try

            '' バッファを空にする。
            CleanBuffer()

            ' arg is the Object() {no, picture} built by BrivetoUploadPicture.
            Dim params = DirectCast(arg, Object())
            Dim no = CInt(params(0))
            Dim content = DirectCast(params(1), Byte())

            Dim blocks = CInt(Math.Ceiling(content.Length / 128))

            Dim command As Byte()
            ' The start frame is 8 bytes, [0x4B][0x05][slot - 1][length in 4 bytes
            ' little-endian][sum over 0 to 6]; slot 1 goes out as 0.
            command = New Byte(7) {}
            command(0) = COMMAND_CHANGE_PICTURE
            command(1) = &H5
            command(2) = &H0
            command(3) = &H0
            command(4) = &H0
            command(5) = &H0
            command(6) = &H0
            command(7) = &H0
            command(2) = CByte(no - 1)
            command(3) = CByte(content.Length And &HFF)
            command(4) = CByte((content.Length >> 8) And &HFF)
            command(5) = CByte((content.Length >> 16) And &HFF)
            command(6) = CByte((content.Length >> 24) And &HFF)
            command(7) = CalcChecksum(command, 0, 6)

            '' 送信
            Send(command)

            '' In
            mPort.ReadTimeout = 500
            command = Receive(4)
            '' [4BH][0x1][ACK][SUM]なら受付OK.
            If command(0) <> COMMAND_CHANGE_PICTURE OrElse command(1) <> &H1 Then
                Throw New CommandErrorException("受信コマンド無効(開始応答)")
            End If
            '' ACKなら受付OK.
            If command(2) <> ANSWER_ACK Then
                Throw New CommandErrorException("NAK回答(開始応答)")
            End If
            If CalcChecksum(command, 0, 2) <> command(3) Then
                Throw New ChecksumErrorException("チェックサム異常(開始応答)")
            End If

            ' Same block loop as the EEPROM write, with 0x4B as the command byte and 500 ms for
            ' each block reply.
            For block As Integer = 0 To blocks - 1

                '' キャンセル
                If bgWorker IsNot Nothing AndAlso bgWorker.CancellationPending Then

                    e.Cancel = True

                    Try
                        Port.ReadTimeout = 1000
                        command = Receive(4)
                    Catch ex As TimeoutException
                        ' 放置
                    End Try

                    Return False

                End If

                '' [4BH][NUM][ID][DATA1]...[DATA128][SUM]
                Dim size = Math.Min(content.Length - 128 * block, 128)
                command = New Byte(4 + size) {}
                Array.Clear(command, 0, command.Length)

                command(0) = COMMAND_CHANGE_PICTURE
                command(1) = CByte(2 + size)
                command(2) = CByte(block And &HFF)
                command(3) = CByte((block >> 8) And &HFF)
                Array.Copy(content, 128 * block, command, 4, size)

                command(command.Length - 1) = CalcChecksum(command, 0, command.Length - 2)

                '' 送信
                Send(command)

                '' RECV
                Me.Port.ReadTimeout = 500
                command = Receive(4)
                '' [4BH][1][ACK][SUM]なら受付OK.
                If command(0) <> COMMAND_CHANGE_PICTURE OrElse command(1) <> &H1 Then
                    Throw New CommandErrorException("受信コマンド無効(ブロック送信応答)")
                End If
                '' ACKならEEPROM受け取り開始OK.
                If command(2) <> ANSWER_ACK Then
                    Throw New CommandErrorException("NAK回答(ブロック送信応答)")
                End If
                If CalcChecksum(command, 0, 2) <> command(3) Then
                    Throw New ChecksumErrorException("チェックサム異常(ブロック送信応答)")
                End If

            Next

            '' RECV
            Me.Port.ReadTimeout = 5000
            ' The result frame gets up to 5 s after the last block.
            command = Receive(4)
            '' [4BH][1][ACK][SUM]なら受付OK.
            If command(0) <> COMMAND_CHANGE_PICTURE OrElse command(1) <> &H1 Then
                Throw New CommandErrorException("受信コマンド無効(結果応答)")
            End If
            '' ACKならEEPROM受け取り開始OK.
            If command(2) <> ANSWER_ACK Then
                Throw New CommandErrorException("NAK回答(結果応答)")
            End If
            If CalcChecksum(command, 0, 2) <> command(3) Then
                Throw New ChecksumErrorException("チェックサム異常(結果応答)")
            End If

            '' ポートをクローズしないと失敗する模様
            If Not bgWorker.CancellationPending Then
                ' The port is closed only when no cancel is pending. The test reads bgWorker
                ' without a Nothing check, so this task needs the worker that the dialog supplies.
                mPort.Close()
            End If

            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Any failure, timeout included, gives an empty string.
    ''' </summary>
    Public Function BrivetoGetSoftwareVersion() As String


        Try

            '' 通信部分
            Dim command As Byte()
            '' バッファを空にする。
            CleanBuffer()
            '' Command
            command = New Byte(2) {COMMAND_GET_VERSION, &H0, &H0}
            ' The request is [0x56][0x00][sum]. The range 0 to 1 leaves out the zero placeholder,
            ' which gives the same sum as including it.
            command(2) = CalcChecksum(command, 0, 1)
            '' 送信
            Send(command)
            '' 受信
            mPort.ReadTimeout = 500
            ' Receive(3, 1) reads [0x56][L], then L bytes, then one checksum byte, L + 3 in all.
            ' With L = 5 the version is bytes 2 to 6, and the sum over 0 to 6 is compared with
            ' byte 7.
            command = Receive(3, 1)
            '' 頭の文字が 0x56 なら回答を受け取ったとみなし、内部を検査
            If command(0) = COMMAND_GET_VERSION Then
                '' 末尾のチェックサムだけ分けて確認
                If CalcChecksum(command, 0, command.Length - 2) <> command(command.Length - 1) Then
                    Throw New ChecksumErrorException("チェックサム異常")
                End If
                '' VERの3文字目からチェックサム手前までがバージョン文字列
                Return Encoding.ASCII.GetString(command, 2, CInt(command(1)))
            Else
                Throw New CommandErrorException("受信コマンド無効")
            End If

        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Any failure, timeout included, gives an empty string.
    ''' </summary>
    Public Function BrivetoGetInternalMonitorVersion() As String


        Try

            '' 通信部分
            Dim command As Byte()
            '' バッファを空にする。
            CleanBuffer()
            '' Command
            command = New Byte(2) {COMMAND_MONITOR_PROTOCOL, &H0, &H0}
            command(2) = CalcChecksum(command, 0, 1)
            '' 送信
            Send(command)
            '' 受信
            mPort.ReadTimeout = 500
            ' The reply is a fixed 11 bytes, [0x6D][0x08][8 payload bytes][sum]. The checksum
            ' covers 0 to 9 and is compared with byte 10, and only the first 4 payload bytes are
            ' returned.
            command = Receive(11)
            '' 頭の2文字が 0x6D 0x08 なら回答を受け取ったとみなし、内部を検査
            If command(0) = COMMAND_MONITOR_PROTOCOL AndAlso command(1) = 8 Then
                '' 末尾のチェックサムだけ分けて確認
                If CalcChecksum(command, 0, 1 + CInt(command(1))) <> command(2 + CInt(command(1))) Then
                    Throw New ChecksumErrorException("チェックサム異常")
                End If
                '' 3文字目からの4文字がバージョン文字列
                Return Encoding.ASCII.GetString(command, 2, 4)
            Else
                Throw New CommandErrorException("受信コマンド無効")
            End If

        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Sums bytes calcFrom through calcTo inclusive, modulo 256, and returns the two's complement,
    ''' so the summed bytes plus the checksum total 0 modulo 256. For 0x65 the result is 0x9B, since
    ''' 0x65 + 0x9B = 0x100.
    ''' </summary>
    Protected Function CalcChecksum(bytes As Byte(), calcFrom As Integer, calcTo As Integer) As Byte
        ' Masking after each addition keeps sum at or below 255 before the next byte, so the
        ' UInt16 cannot overflow.
        Dim sum As UInt16 = 0
        For index As Integer = calcFrom To calcTo
            sum += bytes(index)
            sum = sum And &HFF
        Next
        '' 全て足し上げた総計が0x00なら、 (オーバーフローするので)補正。
        If sum = 0 Then
            ' Nothing as a Byte is 0. Without this branch, 1 + (Not 0) = 256 would overflow CByte.
            Return Nothing
        End If

        '(Not CHKSUM) + 1
        Dim tmp As Byte = CByte(sum)
        tmp = CByte(1 + (Not tmp))

        Return tmp
    End Function

    ''' <summary>
    ''' Drops stale bytes in both directions so that a leftover frame from an earlier exchange is
    ''' not read as the new reply.
    ''' </summary>
    Protected Sub CleanBuffer()
        mPort.DiscardInBuffer()
        mPort.DiscardOutBuffer()
    End Sub

    ''' <summary>
    ''' Writes the frame in slices of at most 16 bytes, pumping messages after each. A 20-byte frame
    ''' goes out as 16 bytes from offset 0, then 4 from offset 16. An empty array writes nothing.
    ''' </summary>
    Protected Sub Send(command As Byte())

        Dim left = command.Length
        ''	コマンド送信
        Dim maxPacketSize = 16
        For onceSendStartIndex = 1 To command.Length Step maxPacketSize
            If left < maxPacketSize Then
                '' 残りが規定量未満なら一気に送る
                mPort.Write(command, onceSendStartIndex - 1, left)
            Else
                '' 規定量以上なら規定量だけ送る
                mPort.Write(command, onceSendStartIndex - 1, maxPacketSize)
            End If
            left -= maxPacketSize
            Application.DoEvents()
        Next

    End Sub

    ''' <summary>
    ''' Waits until the port holds at least length bytes, then reads exactly that many. Zero returns
    ''' an empty array without touching the port, and a negative length throws.
    ''' </summary>
    Protected Function ReceiveImpl(length As Integer) As Byte()
        If length < 0 Then
            Throw New ArgumentOutOfRangeException("length", "負の長さは指定できません")
        ElseIf length = 0 Then
            Return New Byte() {}
        End If

        Dim store = New Byte(length - 1) {}
        Array.Clear(store, 0, length)

        Dim sw As New Stopwatch

        Try

            sw.Start()

            ' ReadTimeout is applied here as a deadline for the whole wait, measured by the
            ' Stopwatch, while messages are pumped. A negative ReadTimeout times out on the first
            ' pass when the bytes are not already there.
            While mPort.BytesToRead < length
                If sw.ElapsedMilliseconds > mPort.ReadTimeout Then
                    Throw New TimeoutException("読み取りタイムアウトが発生しました。")
                End If
                Application.DoEvents()
            End While

            ' A recorded UART error is thrown only after enough bytes arrived; if they never
            ' arrive, the timeout is thrown instead.
            If mUARTError IsNot Nothing Then Throw mUARTError
            mPort.Read(store, 0, length)
            Return store

        Finally
            sw.Stop()
        End Try

    End Function

    ''' <summary>
    ''' Fixed-length read; all waiting and error handling is done in ReceiveImpl.
    ''' </summary>
    Protected Function Receive(length As Integer) As Byte()
        Return ReceiveImpl(length)
    End Function

    ''' <summary>
    ''' Drains whatever is already buffered without waiting and returns it, possibly empty.
    ''' </summary>
    Protected Function Receive() As Byte()

        Dim buffer As New MemoryStream
        While mPort.BytesToRead > 0
            Dim data = mPort.ReadByte()
            If data = -1 Then
                Exit While
            Else
                buffer.WriteByte(CByte(data))
            End If
        End While
        Return buffer.ToArray()

    End Function

    ''' <summary>
    ''' Same as ReceiveImpl: mPort.ReadTimeout is the deadline for the whole wait.
    ''' </summary>
    Protected Function ReceiveOn(length As Integer) As Byte()
        Return ReceiveImpl(length)
    End Function

    ''' <summary>
    ''' Reads a frame whose data part has a length byte at dataLengthIndex; fixedLength counts all
    ''' the other bytes. With fixedLength 3 and index 1 the frame is two header bytes, the data and
    ''' one tail byte.
    ''' </summary>
    Protected Function Receive(fixedLength As Integer, dataLengthIndex As Integer) As Byte()
        If fixedLength <= 0 Then
            Throw New ArgumentOutOfRangeException("fixedLength", "0以下の長さは指定できません")
        ElseIf (dataLengthIndex < 0) OrElse fixedLength <= dataLengthIndex Then
            Throw New ArgumentOutOfRangeException("dataLengthIndex", "不正な指定です")
        End If

        '' 柔軟ヘッダ（STXなど）の受信
        Dim head = ReceiveImpl(dataLengthIndex + 1)
        '' 長さからデータ部分を取得
        Dim data = ReceiveImpl(head(dataLengthIndex))
        '' 残りを受信
        Dim tail = ReceiveImpl(fixedLength - dataLengthIndex - 1)

        '' 前後を合成
        Dim buffer As New MemoryStream
        buffer.Write(head, 0, head.Length)
        buffer.Write(data, 0, data.Length)
        buffer.Write(tail, 0, tail.Length)
        Return buffer.ToArray()

    End Function

    ''' <summary>
    ''' Busy-waits msec milliseconds while pumping messages, so the calling thread stays responsive
    ''' but fully busy.
    ''' </summary>
    Protected Sub Wait(msec As Integer)
        Dim sw As New Stopwatch
        sw.Start()

        While sw.ElapsedMilliseconds < msec
            Application.DoEvents()
        End While

        sw.Stop()

    End Sub

    ''' <summary>
    ''' Formats a frame as its length and hex bytes. The three bytes 65 00 9B give the length 3
    ''' followed by " 65 00 9B".
    ''' </summary>
    Protected Function Dump(command As Byte()) As String

        ' デバッグ用に出力
        Dim builder As New StringBuilder
        builder.AppendFormat("コマンド 長さ{0} 内容: ", command.Length)
        If command.Length = 0 Then
            builder.Append("(空のコマンド)")
        Else
            For index = 0 To command.Length - 1
                builder.AppendFormat(" {0:X2}", command(index))
            Next
        End If
        Return builder.ToString()

    End Function

    ''' <summary>
    ''' SerialPort raises ErrorReceived on its own thread, not on the thread running a transfer,
    ''' so the error is kept here and the transfer's next read throws it.
    ''' </summary>
    Private Sub mPort_ErrorReceived(sender As Object, e As SerialErrorReceivedEventArgs) Handles mPort.ErrorReceived
        '' UARTエラーに関しては検査しておく。
        mUARTError = New UARTErrorException(e.EventType)
    End Sub

End Class
