Imports System.ComponentModel
Imports System.Drawing.Drawing2D

''' <summary>
''' Pannello a tendina: una barra del titolo (testo, immagine, sfumatura di due colori) sopra i
''' controlli che contiene. Un click sulla barra chiude il pannello alla sola barra o lo riapre
''' all'altezza che aveva; PanChiudi lo chiude dal codice.
''' </summary>
Public Class CtrPanTendina
    Inherits UserControl

    ''' <summary>Modo in cui si sfumano i colori della barra e del fondo.</summary>
    Public Enum TipoDisegno
        ''' <summary>Dal colore 0 a sinistra al colore 1 a destra.</summary>
        Gradiente = 0
        ''' <summary>Cilindrica: colore 0 ai bordi alto e basso, colore 1 nel mezzo.</summary>
        Gradiente_C = 1
    End Enum

    Private Const ALTEZZA_TITOLO As Integer = 20

    Private m_tit As String = ""
    Private m_img As Image
    Private m_ctt As Color = SystemColors.ControlText
    Private m_cst0 As Color = SystemColors.ControlLight
    Private m_cst1 As Color = SystemColors.Control
    Private m_cs0 As Color = SystemColors.Control
    Private m_cs1 As Color = SystemColors.Control
    Private m_tip As TipoDisegno = TipoDisegno.Gradiente
    Private m_chiuso As Boolean
    Private m_alt As Integer

    Public Sub New()
        Me.SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
        Me.Padding = New Padding(0, ALTEZZA_TITOLO, 0, 0)
        Me.Size = New Size(200, 100)
    End Sub

#Region " Proprietà "

    Public Property PanTitolo() As String
        Get
            Return m_tit
        End Get
        Set(ByVal value As String)
            m_tit = If(value, "")
            Invalidate()
        End Set
    End Property

    ''' <summary>Immagine a sinistra del titolo (può mancare).</summary>
    Public Property PanImmagine() As Image
        Get
            Return m_img
        End Get
        Set(ByVal value As Image)
            m_img = value
            Invalidate()
        End Set
    End Property

    Public Property PanColoreTestoTitolo() As Color
        Get
            Return m_ctt
        End Get
        Set(ByVal value As Color)
            m_ctt = value
            Invalidate()
        End Set
    End Property

    Public Property PanColoreSfondoTitolo0() As Color
        Get
            Return m_cst0
        End Get
        Set(ByVal value As Color)
            m_cst0 = value
            Invalidate()
        End Set
    End Property

    Public Property PanColoreSfondoTitolo1() As Color
        Get
            Return m_cst1
        End Get
        Set(ByVal value As Color)
            m_cst1 = value
            Invalidate()
        End Set
    End Property

    Public Property PanColoreSfondo0() As Color
        Get
            Return m_cs0
        End Get
        Set(ByVal value As Color)
            m_cs0 = value
            Invalidate()
        End Set
    End Property

    Public Property PanColoreSfondo1() As Color
        Get
            Return m_cs1
        End Get
        Set(ByVal value As Color)
            m_cs1 = value
            Invalidate()
        End Set
    End Property

    Public Property PanTipoDisegno() As TipoDisegno
        Get
            Return m_tip
        End Get
        Set(ByVal value As TipoDisegno)
            m_tip = value
            Invalidate()
        End Set
    End Property

#End Region

    ''' <summary>Chiude il pannello alla sola barra del titolo.</summary>
    Public Sub PanChiudi()
        If m_chiuso Then Exit Sub
        m_alt = Me.Height
        m_chiuso = True
        ' Il contenuto si nasconde invece di ridursi a 0 px: Mono non mostra più un controllo
        ' che è stato alto 0 px.
        For Each c As Control In Me.Controls
            c.Visible = False
        Next
        Me.Height = ALTEZZA_TITOLO + (Me.Height - Me.ClientSize.Height)
        Invalidate()
    End Sub

    ' Riapre il pannello all'altezza che aveva prima di chiudersi.
    Private Sub Apri()
        If Not m_chiuso Then Exit Sub
        m_chiuso = False
        Me.Height = m_alt
        For Each c As Control In Me.Controls
            c.Visible = True
        Next
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
        MyBase.OnMouseClick(e)
        If e.Button <> MouseButtons.Left OrElse e.Y >= ALTEZZA_TITOLO Then Exit Sub
        If m_chiuso Then Apri() Else PanChiudi()
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim r As New Rectangle(0, ALTEZZA_TITOLO, Me.ClientSize.Width, Math.Max(1, Me.ClientSize.Height - ALTEZZA_TITOLO))
        If r.Width <= 0 Then Exit Sub
        Using b As Brush = Pennello(r, m_cs0, m_cs1)
            e.Graphics.FillRectangle(b, r)
        End Using
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim r As New Rectangle(0, 0, Me.ClientSize.Width, ALTEZZA_TITOLO)
        If r.Width <= 0 Then Exit Sub
        Using b As Brush = Pennello(r, m_cst0, m_cst1)
            g.FillRectangle(b, r)
        End Using
        Dim x As Integer = 2
        If m_img IsNot Nothing Then
            g.DrawImage(m_img, New Rectangle(x, 2, ALTEZZA_TITOLO - 4, ALTEZZA_TITOLO - 4))
            x += ALTEZZA_TITOLO
        End If
        Dim rt As New Rectangle(x, 0, r.Width - x - ALTEZZA_TITOLO, ALTEZZA_TITOLO)
        TextRenderer.DrawText(g, m_tit, Me.Font, rt, m_ctt, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
        ' Freccia: in su se il pannello si può chiudere, in giù se si può aprire.
        Dim cx As Integer = r.Width - ALTEZZA_TITOLO \ 2
        Dim cy As Integer = ALTEZZA_TITOLO \ 2
        Dim d As Integer = If(m_chiuso, 1, -1) * 3
        Using b As New SolidBrush(m_ctt)
            g.FillPolygon(b, New Point() {New Point(cx - 4, cy - d), New Point(cx + 4, cy - d), New Point(cx, cy + d)})
        End Using
        MyBase.OnPaint(e)
    End Sub

    Private Function Pennello(ByVal r As Rectangle, ByVal c0 As Color, ByVal c1 As Color) As Brush
        If m_tip = TipoDisegno.Gradiente_C Then
            Dim lb As New LinearGradientBrush(New Rectangle(r.X, r.Y - 1, r.Width, r.Height + 2), c0, c1, LinearGradientMode.Vertical)
            Dim bl As New Blend(3)
            bl.Factors = New Single() {0.0F, 1.0F, 0.0F}
            bl.Positions = New Single() {0.0F, 0.5F, 1.0F}
            lb.Blend = bl
            Return lb
        End If
        Return New LinearGradientBrush(New Rectangle(r.X - 1, r.Y, r.Width + 2, r.Height), c0, c1, LinearGradientMode.Horizontal)
    End Function

End Class
