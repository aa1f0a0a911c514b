' Shared helpers for the user interface and the file system. SelectButton highlights one button by
' enlarging it and shrinking its sibling buttons, keeping each button's footprint fixed. The color
' routines recolor a control tree for the maintenance or the normal display. The module also
' converts between signed and unsigned integer widths, fits images into rectangles and edits file
' attributes. It resolves the data folder under the common application-data folder, which the
' trace log writes into.
Option Explicit On
Option Strict On

Imports System.IO

Public Module basUtil

#Region " Member variables "
    ''' <summary>
    ''' Filled on the first read of WorkingDirectory and FormerWorkingDirectory; in VB a Nothing
    ''' string compares equal to an empty one, so the first read sets them.
    ''' </summary>
    Private mWorkingDirectory As String
    Private mFormerWorkingDirectory As String

    Private ReadOnly MAINTENANCE_BACK_COLOR As Color = Color.FromArgb(51, 51, 51)
    Private ReadOnly MAINTENANCE_FORE_COLOR As Color = Color.White
#End Region

#Region " Notes on Windows versions naming "
    '-- Windows Vista
    '     Major Version   6
    '     Minor Version   0
    '     Version       6.00
    '-- Windows XP
    '     Major Version   5
    '     Minor Version   1
    '     Version       5.01
    '-- Windows NT 4.0
    '     Major Version   4
    '     Minor Version   0
    '     Version       4.00
#End Region

    ''' <summary>
    ''' Packs the version as 100 * Major + Minor, so 6.1 gives 601 and 10.0 gives 1000, matching the
    ''' table above.
    ''' </summary>
    Public Function GetWindowsVersion() As Short
        With Environment.OSVersion.Version
            GetWindowsVersion = CShort(100 * .Major + .Minor)
        End With
    End Function

    ''' <summary>
    ''' btnTarget must have a Parent. Only Button siblings in that parent are shrunk. Selecting
    ''' another button later swaps the states without size drift, since both resizes keep the outer
    ''' footprint.
    ''' </summary>
    Public Sub SelectButton(ByVal btnTarget As Button)

        EnlargeButton(btnTarget)

        Dim ctl As Control
        For Each ctl In btnTarget.Parent.Controls
            If TypeOf ctl Is Button Then
                If ctl Is btnTarget = False Then
                    ShrinkButton(CType(ctl, Button))
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Read from the resource on first use and cached in mMargin; resource text that is not a
    ''' number makes CInt throw on each access.
    ''' </summary>
    Private ReadOnly Property DefaultMargin() As Integer
        Get
            If mMargin.HasValue = False Then
                mMargin = CInt(My.Resources.ID_TUBBUTTON_DEFAULT_MARGIN)
            End If
            Return mMargin.Value
        End Get
    End Property

    Private mMargin As Integer?

    ''' <summary>
    ''' Keeps the outer footprint, size plus margins, and gives the button all of it except
    ''' DefaultMargin on each side. Example: width 90, margins 10 and 10 and DefaultMargin 3 give
    ''' footprint 110, new width 104 and margins of 3.
    ''' </summary>
    Private Sub EnlargeButton(ByVal btnTarget As Button)

        Dim orgWidth As Integer = btnTarget.Width + btnTarget.Margin.Left + btnTarget.Margin.Right
        Dim orgHeight As Integer = btnTarget.Height + btnTarget.Margin.Top + btnTarget.Margin.Bottom

        Dim width As Integer = orgWidth - 2 * DefaultMargin
        Dim height As Integer = orgHeight - 2 * DefaultMargin

        btnTarget.Size = New Size(width, height)
        btnTarget.Margin = New Padding(DefaultMargin)
    End Sub

    ''' <summary>
    ''' Takes the same footprint, removes DefaultMargin on each side, then adds one twelfth of the
    ''' rest to each margin. Example: footprint 110 and DefaultMargin 3 give inner 104, 104 \ 12 =
    ''' 8, margin 11 and width 88, and 88 + 2 * 11 = 110 keeps the footprint; integer division
    ''' rounds down.
    ''' </summary>
    Private Sub ShrinkButton(ByVal btnTarget As Button)

        Dim orgWidth As Integer = btnTarget.Width + btnTarget.Margin.Left + btnTarget.Margin.Right - 2 * DefaultMargin
        Dim orgHeight As Integer = btnTarget.Height + btnTarget.Margin.Top + btnTarget.Margin.Bottom - 2 * DefaultMargin

        Dim margX As Integer = DefaultMargin + (orgWidth \ 12)
        Dim margY As Integer = DefaultMargin + (orgHeight \ 12)

        Dim width As Integer = orgWidth - (2 * (orgWidth \ 12))
        Dim height As Integer = orgHeight - (2 * (orgHeight \ 12))

        btnTarget.Size = New Size(width, height)
        btnTarget.Margin = New Padding(margX, margY, margX, margY)

    End Sub

#Region " Public sub procedures "
    ''' <summary>
    ''' Children are recolored first, skipping ucMain, ucElectric and ucPicture together with
    ''' everything inside them. Then the control itself is colored by type: buttons and input
    ''' controls get system colors, and pnlLastDownload gets black on white. Other controls, except
    ''' scroll bars and menu strips, get white on dark gray. Branch order matters, since a Button
    ''' would otherwise fall into the last case.
    ''' </summary>
    Public Sub ChangeColorForMaintenance(ByVal targetControl As Control)

        Dim ctl As Control

        For Each ctl In targetControl.Controls
            If TypeOf ctl Is ucMain = False AndAlso _
                TypeOf ctl Is ucElectric = False AndAlso _
                TypeOf ctl Is ucPicture = False Then
                ChangeColorForMaintenance(ctl)
            End If
        Next ctl

        If TypeOf targetControl Is Button Then
            targetControl.BackColor = SystemColors.Control
            targetControl.ForeColor = SystemColors.ControlText
        ElseIf TypeOf targetControl Is TextBoxBase OrElse _
            TypeOf targetControl Is ListControl Then
            If targetControl.Enabled = True Then
                targetControl.BackColor = SystemColors.Window
            Else
                targetControl.BackColor = SystemColors.Window
            End If
            targetControl.ForeColor = SystemColors.WindowText
        ElseIf TypeOf targetControl Is pnlLastDownload Then
            targetControl.BackColor = Color.White
            targetControl.ForeColor = Color.Black
        ElseIf TypeOf targetControl Is ScrollBar = False AndAlso _
            TypeOf targetControl Is MenuStrip = False Then
            targetControl.BackColor = MAINTENANCE_BACK_COLOR
            targetControl.ForeColor = MAINTENANCE_FORE_COLOR
        End If

    End Sub

    ''' <summary>
    ''' Same traversal and exclusions as ChangeColorForMaintenance, but every recolored control,
    ''' pnlLastDownload included, gets window background and window text colors; scroll bars and
    ''' menu strips keep theirs.
    ''' </summary>
    Public Sub ChangeColorForNonMaintenance(ByVal targetControl As Control)

        Dim ctl As Control

        For Each ctl In targetControl.Controls
            If TypeOf ctl Is ucMain = False AndAlso _
                TypeOf ctl Is ucElectric = False AndAlso _
                TypeOf ctl Is ucPicture = False Then
                ChangeColorForNonMaintenance(ctl)
            End If
        Next ctl

        If TypeOf targetControl Is Button Then
            targetControl.BackColor = SystemColors.Window
            targetControl.ForeColor = SystemColors.WindowText
        ElseIf TypeOf targetControl Is TextBoxBase OrElse _
            TypeOf targetControl Is ListControl Then
            If targetControl.Enabled = True Then
                targetControl.BackColor = SystemColors.Window
            Else
                targetControl.BackColor = SystemColors.Window
            End If
            targetControl.ForeColor = SystemColors.WindowText
        ElseIf TypeOf targetControl Is ScrollBar = False AndAlso _
            TypeOf targetControl Is MenuStrip = False Then
            targetControl.BackColor = SystemColors.Window
            targetControl.ForeColor = SystemColors.WindowText
        End If

    End Sub

    ''' <summary>
    ''' Reads the 32 bits of a negative Integer as unsigned by adding 2^32, so -1 becomes 4294967295
    ''' and Integer.MinValue becomes 2147483648.
    ''' </summary>
    Public Function Unsigned(ByVal base As Integer) As Long
        If base >= 0 Then Return base
        Return 4294967296 + base
    End Function

    ''' <summary>
    ''' Same for 16 bits: -1 becomes 65535 and -32768 becomes 32768.
    ''' </summary>
    Public Function Unsigned(ByVal base As Short) As Integer
        If base >= 0 Then Return base
        Return 65536 + base
    End Function

    ''' <summary>
    ''' Reads the byte as two's-complement signed: values from 128 up drop by 256, so 200 gives -56
    ''' and 255 gives -1.
    ''' </summary>
    Public Function Signed(ByVal base As Byte) As Short
        If base < 128 Then Return base
        Return CShort(base - 256)
    End Function
#End Region

#Region " Read-only properties "
    Public ReadOnly Property WorkingDirectory() As String
        Get
            ' Builds the path on the first read, then creates the folder on any read that finds it
            ' missing. Any failure, such as denied access, returns an empty string, and the trace
            ' log then combines that into a bare file name relative to the current directory.
            Try
                If mWorkingDirectory = "" Then
                    mWorkingDirectory = _
                        Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "JALROVIK BRIVETO")
                End If

                If Directory.Exists(mWorkingDirectory) = False Then
                    '-- ディレクトリがなければ作る
                    Directory.CreateDirectory(mWorkingDirectory)
                End If

                Return mWorkingDirectory
            Catch excpt As Exception
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property FormerWorkingDirectory() As String
        Get
            ' Only builds the path; unlike WorkingDirectory it neither checks for the folder nor
            ' creates it.
            Try
                If mFormerWorkingDirectory = "" Then
                    mFormerWorkingDirectory = _
                        Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "VELTALOR2")
                End If
                Return mFormerWorkingDirectory
            Catch excpt As Exception
                Return ""
            End Try
        End Get
    End Property
#End Region

#Region " Public shared methods "
    ''' <summary>
    ''' Path.Combine discards base when the second part is rooted, so one leading backslash is
    ''' dropped first: base and \data give base\data. An empty anotherPath throws, since Chars(0)
    ''' does not exist.
    ''' </summary>
    Public Function Combine(ByVal base As String, ByVal anotherPath As String) As String
        If anotherPath.Chars(0) = "\"c Then
            Return Path.Combine(base, anotherPath.Substring(1))
        Else
            Return Path.Combine(base, anotherPath)
        End If
    End Function

    Public Function IsAttributesSet(path As String, fileAttributes As FileAttributes) As Boolean
        '// Returns Value indicating if specified attribute sets to path file or folder

        '// See https://technet.microsoft.com/ja-jp/en-us/cc738300(v=ws.10).aspx
        '// for more information

        Dim fileInfo As New IO.FileInfo(path)
        Dim attributes As IO.FileAttributes

        attributes = fileInfo.Attributes
        ' True only when every requested flag is set: asking for ReadOnly Or Hidden on a file that
        ' is only ReadOnly gives False, and asking for no flags gives True.
        If (attributes And fileAttributes) = fileAttributes Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Sub AddAttributes(path As String, fileAttributes As FileAttributes)
        '// Adds specified attributes to path file or folder

        '// See https://technet.microsoft.com/ja-jp/en-us/cc738300(v=ws.10).aspx
        '// for more information

        Dim fileInfo As New IO.FileInfo(path)
        Dim attributes As IO.FileAttributes

        attributes = fileInfo.Attributes
        ' Reading first keeps every attribute already set and adds the requested ones.
        fileInfo.Attributes = attributes Or fileAttributes
    End Sub

    Public Sub RemoveAttributes(path As String, fileAttributes As FileAttributes)
        '// Removes specified attributes to path file or folder

        '// See https://technet.microsoft.com/ja-jp/en-us/cc738300(v=ws.10).aspx
        '// for more information

        Dim fileInfo As New IO.FileInfo(path)
        Dim attributes As IO.FileAttributes

        attributes = fileInfo.Attributes
        ' And Not clears only the requested flags and keeps the rest.
        fileInfo.Attributes = attributes And Not fileAttributes
    End Sub
#End Region

#Region " Public methods "
    Public Function GetSelectedText(ByVal combo As ComboBox) As String
        ' SelectedIndex -1 means nothing is selected and gives an empty string.
        If combo.SelectedIndex = -1 Then Return ""
        Return combo.Items(combo.SelectedIndex).ToString()
    End Function

    ''' <summary>
    ''' Returns where to draw an image inside container. An image that fits and may not be enlarged
    ''' is centered at its own size. Otherwise it is scaled to fill the tighter dimension with its
    ''' aspect ratio kept, and centered along the other.
    ''' </summary>
    Public Function GetDrawRect(ByVal container As Rectangle, ByVal imageSize As Size, ByVal allowEnlarge As Boolean) As Rectangle

        GetDrawRect = New Rectangle()

        ' Width may equal the container's but height must be strictly smaller; an image exactly as
        ' tall takes the scaling path at scale 1, which gives the same size.
        If allowEnlarge = False AndAlso _
            imageSize.Width <= container.Width AndAlso _
            imageSize.Height < container.Height Then

            With GetDrawRect
                '-- 拡大する必要はない
                .Width = imageSize.Width
                .Height = imageSize.Height
                .X = container.X + (container.Width - imageSize.Width) \ 2
                .Y = container.Y + (container.Height - imageSize.Height) \ 2

            End With

            Exit Function
        End If

        Dim scaleX As Double = CDbl(container.Width) / CDbl(imageSize.Width)
        Dim scaleY As Double = CDbl(container.Height) / CDbl(imageSize.Height)

        ' The smaller scale decides the fit. Example: container 200x100 and image 400x100 give
        ' scaleX 0.5 and scaleY 1, so width 200, height 100 * 200 \ 400 = 50, and Y offset (100 -
        ' 50) \ 2 = 25.
        If scaleX < scaleY Then
            GetDrawRect.Width = container.Width
            GetDrawRect.Height = (imageSize.Height * container.Width) \ imageSize.Width
            GetDrawRect.X = container.X

            GetDrawRect.Y = container.Y + (container.Height - GetDrawRect.Height) \ 2
        Else
            GetDrawRect.Width = (imageSize.Width * container.Height) \ imageSize.Height
            GetDrawRect.Height = container.Height
            GetDrawRect.X = container.X + (container.Width - GetDrawRect.Width) \ 2
            GetDrawRect.Y = container.Y
        End If

    End Function

#End Region

End Module
