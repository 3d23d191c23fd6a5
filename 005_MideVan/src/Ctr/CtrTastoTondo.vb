Imports System.Drawing.Drawing2D

''' <summary>
''' Pulsante tondo: una capsula del colore di fondo con il bordo smussato e, con Cupola, un
''' riflesso nella metà alta. Si schiarisce sotto il mouse e si scurisce quando è premuto.
''' </summary>
Public Class CtrTastoTondo
    Inherits Button

    ''' <summary>
    ''' Draws a rounded push button entirely by hand, since UserPaint is set in the constructor. The
    ''' mouse overrides keep two flags, hover and pressed, and call Invalidate so that OnPaint
    ''' repaints with them. OnPaint fills a capsule shape from Capsula in the back colour, which is
    ''' darkened when pressed and lightened on hover. It then draws an optional translucent white
    ''' dome in the upper half and a darker border of width ProfonditaSmussatura. Finally it draws
    ''' the text inside the capsule, away from the round ends.
    ''' </summary>
    Private m_as As Integer = 2
    Private m_ps As Integer = 2
    Private m_cup As Boolean = True
    Private m_nic As Integer
    Private m_sopra As Boolean
    Private m_prem As Boolean

    Public Sub New()
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
    End Sub

    ''' <summary>Distanza in pixel del riflesso della cupola dal bordo.</summary>
    Public Property AltezzaSmussatura() As Integer
        Get
            Return m_as
        End Get
        Set(ByVal value As Integer)
            m_as = Math.Max(0, value)
            Invalidate()
        End Set
    End Property

    ''' <summary>Spessore in pixel del bordo smussato.</summary>
    Public Property ProfonditaSmussatura() As Integer
        Get
            Return m_ps
        End Get
        Set(ByVal value As Integer)
            m_ps = Math.Max(0, value)
            Invalidate()
        End Set
    End Property

    ''' <summary>Se vero la metà alta ha il riflesso di una cupola.</summary>
    Public Property Cupola() As Boolean
        Get
            Return m_cup
        End Get
        Set(ByVal value As Boolean)
            m_cup = value
            Invalidate()
        End Set
    End Property

    ''' <summary>Rientro in pixel della capsula dai bordi del controllo.</summary>
    Public Property Nicchia() As Integer
        Get
            Return m_nic
        End Get
        Set(ByVal value As Integer)
            m_nic = Math.Max(0, value)
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        m_sopra = True
        Invalidate()
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        m_sopra = False
        ' Pressed is cleared too, so leaving with the button held stops showing the darker colour.
        m_prem = False
        Invalidate()
        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        ' Only the left button shows as pressed, but any button forces a repaint.
        If e.Button = MouseButtons.Left Then m_prem = True
        Invalidate()
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        m_prem = False
        Invalidate()
        MyBase.OnMouseUp(e)
    End Sub

    Private Shared Function Capsula(ByVal r As RectangleF) As GraphicsPath
        Dim p As New GraphicsPath()
        ' The end arcs have a diameter equal to the smaller side. For a 100×30 rectangle, d = 30
        ' gives two half circles joined by straight edges.
        Dim d As Single = Math.Min(r.Height, r.Width)
        ' An empty or negative size cannot take arcs, so a plain rectangle keeps the returned path
        ' usable.
        If d <= 0 Then
            p.AddRectangle(r)
            Return p
        End If
        p.AddArc(r.X, r.Y, d, d, 90, 180)
        p.AddArc(r.Right - d, r.Y, d, d, 270, 180)
        p.CloseFigure()
        Return p
    End Function

    Protected Overrides Sub OnPaint(ByVal pevent As PaintEventArgs)
        Dim g As Graphics = pevent.Graphics
        ' Clearing with the parent's colour makes the corners outside the capsule match what
        ' surrounds the button.
        g.Clear(If(Me.Parent IsNot Nothing, Me.Parent.BackColor, SystemColors.Control))
        g.SmoothingMode = SmoothingMode.AntiAlias
        ' The half-pixel offset and the one-pixel reduction keep the antialiased outline inside
        ' the control. With Nicchia 0 and a 100×30 button, r is 0.5, 0.5, 99×29.
        Dim r As New RectangleF(m_nic + 0.5F, m_nic + 0.5F, Me.Width - 2 * m_nic - 1, Me.Height - 2 * m_nic - 1)
        If r.Width <= 1 OrElse r.Height <= 1 Then Exit Sub
        Dim fondo As Color = Me.BackColor
        If Not Me.Enabled Then
            fondo = SystemColors.Control
        ElseIf m_prem Then
            fondo = ControlPaint.Dark(fondo, 0.1F)
        ElseIf m_sopra Then
            fondo = ControlPaint.Light(fondo, 0.3F)
        End If
        Using p As GraphicsPath = Capsula(r)
            Using b As New SolidBrush(fondo)
                g.FillPath(b, p)
            End Using
            If m_cup Then
                ' The dome is inset by both smoothing values and fills at most the upper half. For
                ' the 99×29 capsule with defaults 2 and 2, it is 91 wide and 10.5 high.
                Dim rc As New RectangleF(r.X + m_as + m_ps, r.Y + m_as + m_ps, r.Width - 2 * (m_as + m_ps), r.Height / 2 - m_as - m_ps)
                If rc.Width > 1 AndAlso rc.Height > 1 Then
                    Using pc As GraphicsPath = Capsula(rc)
                        ' The gradient rectangle is one pixel taller at both ends, so the path's
                        ' top and bottom rows lie inside it. The dome fades from alpha 160 to 20.
                        Using bc As New LinearGradientBrush(New RectangleF(rc.X, rc.Y - 1, rc.Width, rc.Height + 2), Color.FromArgb(160, Color.White), Color.FromArgb(20, Color.White), LinearGradientMode.Vertical)
                            g.FillPath(bc, pc)
                        End Using
                    End Using
                End If
            End If
            ' The border is drawn after the dome so that it covers the dome's edge.
            If m_ps > 0 Then
                Using pn As New Pen(ControlPaint.Dark(fondo, 0.2F), m_ps)
                    g.DrawPath(pn, p)
                End Using
            End If
        End Using
        Dim ft As TextFormatFlags = TextFormatFlags.WordBreak Or TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter
        ' Top and bottom alignments still centre vertically, and only the horizontal part is kept.
        Select Case Me.TextAlign
            Case ContentAlignment.MiddleLeft, ContentAlignment.TopLeft, ContentAlignment.BottomLeft
                ft = TextFormatFlags.WordBreak Or TextFormatFlags.Left Or TextFormatFlags.VerticalCenter
            Case ContentAlignment.MiddleRight, ContentAlignment.TopRight, ContentAlignment.BottomRight
                ft = TextFormatFlags.WordBreak Or TextFormatFlags.Right Or TextFormatFlags.VerticalCenter
        End Select
        Dim rt As Rectangle = Rectangle.Round(r)
        ' The text is moved in by a quarter of the height on each side, 7 px for a height of 29,
        ' to keep it off the rounded ends.
        rt.Inflate(-CInt(r.Height / 4), 0)
        TextRenderer.DrawText(g, Me.Text, Me.Font, rt, If(Me.Enabled, Me.ForeColor, SystemColors.GrayText), ft)
    End Sub

End Class
