' Shows a one-line last-download label: a fixed caption on the left and, on the right, the date or
' a dashed placeholder when HasValue is false. Both setters invalidate the control. OnPaint
' shrinks the font, starting from the control's Font, until the whole line fits the padded client
' area. If even a 1-point font does not fit, it clears the panel instead.
Imports System.ComponentModel

''' <summary>
''' 最終更新日を示すコントロールです。
''' </summary>
Public Class pnlLastDownload
    Inherits Panel

    ''' <summary>
    ''' While this is false, the stored date is ignored. The constructor leaves mLastDownload at its
    ''' default, so HasValue must be set for a date to appear.
    ''' </summary>
    Private mHasValue As Boolean
    Private mLastDownload As Date

    ''' <summary>
    ''' 新しいインスタンスを生成します。
    ''' </summary>
    Public Sub New()
        mHasValue = False
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' 最終更新日が有効か否かを示します。
    ''' </summary>
    <Description("最終更新日が有効か否かを示します。")> _
    <Category("LastDownload")> _
    Public Property HasValue As Boolean
        Get
            Return mHasValue
        End Get
        Set(ByVal value As Boolean)
            mHasValue = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' 最終更新日を取得または設定します。
    ''' </summary>
    <Description("最終更新日です。")> _
    <Category("LastDownload")> _
    Public Property LastDownload As Date
        Get
            Return mLastDownload
        End Get
        Set(ByVal value As Date)
            mLastDownload = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' [override]
    ''' </summary>
    ''' <param name="pe"></param>
    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(pe)

        Dim showText As Boolean = True

        ' Text is drawn inside Padding, and the fit test below measures against the same area.
        Dim rect As New Rectangle(Me.ClientRectangle.Left + Me.Padding.Left, _
                                  Me.ClientRectangle.Top + Me.Padding.Top, _
                                  Me.ClientRectangle.Width - Me.Padding.Left - Me.Padding.Right, _
                                  Me.ClientRectangle.Height - Me.Padding.Top - Me.Padding.Bottom)

        Dim strFixed As String = "最終読込"
        Dim strDate As String
        Dim strSep As String = " "

        If mHasValue Then
            ' Only the date part is shown, in year/month/day order; the time of day is dropped.
            strDate = mLastDownload.ToString("yyyy/MM/dd")
        Else
            strDate = "----/--/--"
        End If

        'フォントサイズの調整
        Dim strLine As String = String.Concat(strFixed, strSep, strDate)
        Dim fontInUse As Font = Me.Font
        Dim szFont As Size
        ' Shrinks the font until label, separator and date fit on one line within both the padded
        ' width and height.
        While True
            szFont = TextRenderer.MeasureText(pe.Graphics, strLine, fontInUse)
            ' Both the width and the height must fit; failing either one shrinks the font.
            If szFont.Width <= rect.Width Then
                If szFont.Height <= rect.Height Then
                    Exit While
                End If
            End If

            ' This lower bound ends the loop. Each pass lowers Size by 1, so a 9 pt font tries 9,
            ' 8, 7 and so on, and gives up once SizeInPoints is 1 or less.
            If fontInUse.SizeInPoints <= 1.0F Then
                showText = False
                Exit While
            End If

            Dim newFont As New Font(fontInUse.FontFamily, fontInUse.Size - 1.0F)
            ' Only fonts created by this loop are disposed. The control's own Font stays in use by
            ' the control.
            If fontInUse.Equals(Me.Font) = False Then
                fontInUse.Dispose()
            End If

            fontInUse = newFont
        End While

        If showText Then
            TextRenderer.DrawText(pe.Graphics, strFixed, fontInUse, rect, Me.ForeColor, Me.BackColor, _
                                  TextFormatFlags.VerticalCenter)

            TextRenderer.DrawText(pe.Graphics, strDate, fontInUse, rect, Me.ForeColor, Me.BackColor, _
                                  TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
        Else
            ' When no font is small enough, the area is cleared to BackColor instead of drawing
            ' clipped text.
            pe.Graphics.Clear(Me.BackColor)
        End If
        ' Releases the last shrunk font. If the first measurement already fit, fontInUse is still
        ' Me.Font and is kept.
        If fontInUse.Equals(Me.Font) = False Then
            fontInUse.Dispose()
        End If

    End Sub
End Class
