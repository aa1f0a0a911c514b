' Paints a transparent panel that shows an achievement indicator: a frame image chosen by
' Achieved, the index name in the upper half and the ratio in the lower half. Each property setter
' stores its value and calls Invalidate, so the next OnPaint reads the three fields afresh. No
' other state is kept between paints.
Imports System.ComponentModel
Imports System.Drawing.Imaging

''' <summary>
''' 達成度コントロールです。
''' </summary>
Public Class pnlAchievement
    Inherits Panel

    Private mAchievementIndexName As String
    Private mAchieved As Boolean
    Private mRatio As Integer

    ''' <summary>
    ''' 新規インスタンスの初期化
    ''' </summary>
    Public Sub New()
        ' SupportsTransparentBackColor has to be set before BackColor is set to Transparent below,
        ' or that assignment is rejected. ResizeRedraw repaints the whole control on resize,
        ' because the frame and both text halves scale with its size.
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.BackColor = Color.Transparent

        mAchievementIndexName = "省エネ達成度"
        mAchieved = False
        ' -1 starts the control in the not-measurable state, so the placeholder text shows until a
        ' ratio is assigned.
        mRatio = -1
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' 達成度のような指標の名称です。
    ''' </summary>
    <Category("Achievement")> _
    <Description("「省エネ達成度」のような指標の名称です。")> _
    Public Property AchievementIndexName() As String
        Get
            Return mAchievementIndexName
        End Get
        Set(ByVal value As String)
            ' Nothing is stored as an empty string, so OnPaint's DrawString gets a real string.
            mAchievementIndexName = If(value Is Nothing, "", value)
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' 達成したか否かを示します。
    ''' </summary>
    <Description("達成したか否かを示します。")> _
    <Category("Achievement")> _
    Public Property Achieved() As Boolean
        Get
            Return mAchieved
        End Get
        Set(ByVal value As Boolean)
            mAchieved = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' パーセント単位で現した達成率です。
    ''' </summary>
    <Description("パーセント単位で表した達成率です。負の値は「計測不能」を表します。")> _
    <Category("Achievement")> _
    Public Property Ratio() As Integer
        Get
            Return mRatio
        End Get
        Set(ByVal value As Integer)
            mRatio = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' [override]
    ''' </summary>
    ''' <param name="pe"></param>
    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(pe)

        Dim imgBack As Image = Nothing
        If mAchieved Then
            imgBack = My.Resources.IMG_FRM_ACHIEVED
        Else
            imgBack = My.Resources.IMG_FRM_NOT_ACHIEVED
        End If
        Dim iattrBack As New ImageAttributes
        ' Keying white to white makes the pure white pixels of the frame image transparent, so the
        ' parent shows through them.
        iattrBack.SetColorKey(Color.White, Color.White)
        ' The full source image is stretched over the whole client area, so the frame follows the
        ' control's size and aspect ratio.
        pe.Graphics.DrawImage(imgBack, New Rectangle(0, 0, Me.Width, Me.Height), _
            0, 0, imgBack.Width, imgBack.Height, _
            GraphicsUnit.Pixel, iattrBack)
        ' Each resource read is a new bitmap, so it is released after this paint.
        imgBack.Dispose()
        iattrBack.Dispose()
        '-----------------------------------------------------------------
        '文字の描画
        Dim ratioText As String = ""
        ' Any negative ratio, not only -1, selects the dashed placeholder.
        If mRatio < 0 Then
            ratioText = "―――％"
        Else
            ' StrConv Wide converts the text to full-width characters: for example, 85 becomes
            ' "85%" and then "８５％".
            ratioText = StrConv(String.Format("{0}%", mRatio), VbStrConv.Wide)
        End If
        Using sbrush As New SolidBrush(Me.ForeColor)
            Dim sf As New StringFormat
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Center
            sf.Trimming = StringTrimming.None
            ' The height is split by integer division. With Height 41, each half is 20 pixels: the
            ' name is centred in rows 0–19, the ratio in rows 20–39, and the last row stays empty.
            pe.Graphics.DrawString(mAchievementIndexName, Me.Font, sbrush, _
                New RectangleF(0, 0, Me.Width, Me.Height \ 2), sf)
            pe.Graphics.DrawString(ratioText, Me.Font, sbrush, _
                New RectangleF(0, Me.Height \ 2, Me.Width, Me.Height \ 2), sf)
            sf.Dispose()
        End Using
    End Sub

    ''' <summary>
    ''' コンポーネントを初期化します。
    ''' </summary>
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        Me.ResumeLayout(False)
    End Sub
End Class
