' Draws a button-like status panel whose face is pressed while Connected is true and normal
' otherwise. A status text sits on the right and a connection image on the left. Setting Connected
' invalidates the control, so OnPaint redraws from that one stored flag.
Imports System.ComponentModel

''' <summary>
''' 接続コントロールです。
''' </summary>
Public Class pnlConnection
    Inherits Panel

    Private mConnected As Boolean

    Public Sub New()
        mConnected = False
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' 接続中か否かを示します。
    ''' </summary>
    <Category("Connection")> _
    <Description("接続中か否かを示します。")> _
    Public Property Connected() As Boolean
        Get
            Return mConnected
        End Get
        Set(ByVal value As Boolean)
            mConnected = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' [override]
    ''' </summary>
    ''' <param name="pe"></param>
    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(pe)

        ' The same 4-pixel inset positions the image and bounds the filled area and the text,
        ' which keeps the button border visible around them.
        Dim padding As Integer = 4

        Dim img As Image = My.Resources.IMG_USB_CONNECT
        ' The image is drawn at its own size and centred vertically. With ClientSize.Height 32 and
        ' a 24-pixel image, the top is (32-24)\2 = 4; the image is not scaled to the control.
        Dim rect As New Rectangle(padding, (Me.ClientSize.Height - img.Height) \ 2, img.Width, img.Height)

        Dim state As VisualStyles.PushButtonState
        Dim message As String
        If mConnected Then
            state = VisualStyles.PushButtonState.Pressed
            message = "接続中"
        Else
            state = VisualStyles.PushButtonState.Normal
            message = "接続なし"
        End If

        ' The parent background goes first, so any non-opaque corners of the button face show the
        ' parent. The face, inner fill, text and image are then layered over it in that order.
        ButtonRenderer.DrawParentBackground(pe.Graphics, Me.ClientRectangle, Me)
        ButtonRenderer.DrawButton(pe.Graphics, Me.ClientRectangle, False, state)

        ' The inner rectangle is filled with BackColor over the button face. The status text is
        ' then right-aligned in it, away from the image at the left edge.
        Using fill As New SolidBrush(Me.BackColor), text As New SolidBrush(Me.ForeColor), _
            sf As New StringFormat With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}
            pe.Graphics.FillRectangle(fill, _
                Rectangle.Inflate(Me.ClientRectangle, -padding, -padding))

            '接続ステータスの描画
            pe.Graphics.DrawString(message, Me.Font, text, _
                Rectangle.Inflate(Me.ClientRectangle, -padding, -padding), sf)
        End Using

        'ボタン図イメージの描画
        pe.Graphics.DrawImage(img, rect)
        ' Each resource read is a new bitmap, so it is released after this paint.
        img.Dispose()

    End Sub
End Class
