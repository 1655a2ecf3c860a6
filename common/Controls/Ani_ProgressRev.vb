Imports System.ComponentModel

''' <summary>
''' 処理中アニメーション: a row of dots in which the lit dot (TopDotColor) runs from left to right,
''' one step each StepInterval milliseconds, with a fading tail. StartDsp shows it and starts the
''' run; EndDsp stops it and hides it. The animation moves while the UI thread is free (a
''' BackgroundWorker run or the caller's DoEvents).
''' </summary>
Public Class Ani_ProgressRev
    Inherits System.Windows.Forms.Control

    ''' <summary>
    ''' There are eight dots; the lit dot's position m_topDot runs over 11 positions (dot count plus
    ''' tail length).
    ''' </summary>
    Private Const C_DOT_COUNT As Integer = 8
    ''' <summary>
    ''' The tail is the three dots behind the lit one, each blended further toward grey.
    ''' </summary>
    Private Const C_TAIL As Integer = 3

    ''' <summary>
    ''' This timer ticks on the UI thread, so the dots advance only while the message loop runs.
    ''' </summary>
    Private WithEvents m_timer As System.Windows.Forms.Timer
    Private m_topDot As Integer = 0
    Private m_topDotColor As Color = Color.OrangeRed
    ''' <summary>点灯していない点の色</summary>
    Private ReadOnly m_dotColor As Color = Color.FromArgb(200, 200, 200)

    Public Sub New()
        MyBase.New()
        ' Double buffering and painting everything in OnPaint avoid flicker at each tick;
        ' ResizeRedraw recomputes the dot size after a resize.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
        ' With Selectable off and TabStop False, the indicator never takes the focus from the
        ' form's fields.
        SetStyle(ControlStyles.Selectable, False)
        Me.TabStop = False
        Me.Size = New Size(100, 15)
        ' The 100 ms interval matches the DefaultValue(100) on StepInterval.
        m_timer = New System.Windows.Forms.Timer With {.Interval = 100}
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso m_timer IsNot Nothing Then
                m_timer.Stop()
                m_timer.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>1 コマの間隔（ミリ秒）</summary>
    <DefaultValue(100)>
    Public Property StepInterval() As Integer
        Get
            Return m_timer.Interval
        End Get
        Set(ByVal value As Integer)
            ' Values under 10 ms are raised to 10.
            m_timer.Interval = Math.Max(10, value)
        End Set
    End Property

    ''' <summary>先頭の（点灯している）点の色</summary>
    Public Property TopDotColor() As Color
        Get
            Return m_topDotColor
        End Get
        Set(ByVal value As Color)
            m_topDotColor = value
            Invalidate()
        End Set
    End Property

    ''' <summary>表示して動かし始める</summary>
    Public Sub StartDsp()
        ' Each start begins with the leftmost dot lit and no tail.
        m_topDot = 0
        Me.Visible = True
        Me.BringToFront()
        m_timer.Start()
        ' Refresh paints at once, so the first frame shows even if the caller then keeps the UI
        ' thread busy.
        Me.Refresh()
    End Sub

    ''' <summary>止めて隠す</summary>
    Public Sub EndDsp()
        m_timer.Stop()
        Me.Visible = False
    End Sub

    Private Sub m_timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_timer.Tick
        ' The positions are 0 to 10. At 8 to 10 the lit dot is past the last dot, so only the tail
        ' shows as it runs off; after 10 the count wraps to 0.
        m_topDot = (m_topDot + 1) Mod (C_DOT_COUNT + C_TAIL)
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        ' For the default 100×15 size: Min(13, 12 - 3) = 9, so each dot is 9 px wide on a 12.5 px
        ' pitch, centred vertically.
        Dim d As Integer = Math.Max(3, Math.Min(Me.ClientSize.Height - 2, (Me.ClientSize.Width \ C_DOT_COUNT) - 3))
        Dim pitch As Single = CSng(Me.ClientSize.Width) / C_DOT_COUNT
        Dim y As Single = (Me.ClientSize.Height - d) / 2.0F
        For i As Integer = 0 To C_DOT_COUNT - 1
            ' back is how far dot i lies behind the lit position; a negative value means the dot
            ' is ahead and stays grey.
            Dim back As Integer = m_topDot - i
            Dim c As Color = m_dotColor
            If back = 0 Then
                c = m_topDotColor
            ElseIf back > 0 AndAlso back <= C_TAIL Then
                ' Tail dots 1, 2 and 3 behind the lit dot get rates 0.25, 0.5 and 0.75, fading
                ' toward grey.
                c = Blend(m_topDotColor, m_dotColor, back / (C_TAIL + 1.0))
            End If
            Using br As New SolidBrush(c)
                e.Graphics.FillEllipse(br, i * pitch + (pitch - d) / 2.0F, y, d, d)
            End Using
        Next
    End Sub

    ''' <summary>2 色の間（PI_Rate 0 = PI_From, 1 = PI_To）</summary>
    Private Shared Function Blend(ByVal PI_From As Color, ByVal PI_To As Color, ByVal PI_Rate As Double) As Color
        ' Converting PI_To.R to Integer keeps the subtraction from being done in Byte, where it
        ' would overflow whenever the target channel is smaller. The result is always opaque.
        Return Color.FromArgb(CInt(PI_From.R + (CInt(PI_To.R) - PI_From.R) * PI_Rate),
                              CInt(PI_From.G + (CInt(PI_To.G) - PI_From.G) * PI_Rate),
                              CInt(PI_From.B + (CInt(PI_To.B) - PI_From.B) * PI_Rate))
    End Function

End Class
