' Draws a density stereogram on a custom control when it is unlocked. OnPaint fits a square plot
' area, then draws the polar stereogram, grid and two legends from the same centre and radius.
' Setting ColSter or Bloccato forces a repaint. Any drawing exception clears the control to its
' back colour.
Imports System.Math
Public Class ctr_densita

    Private m_colster As Boolean
    ''' <summary>
    ''' Starts locked, so nothing is drawn until Bloccato is set to False.
    ''' </summary>
    Private m_bloccato As Boolean = True

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

    End Sub

    Public Property ColSter() As Boolean
        Get
            Return m_colster
        End Get
        Set(ByVal value As Boolean)
            m_colster = value
            Invalidate()
        End Set
    End Property
    Public Property Bloccato() As Boolean
        Get
            Return m_bloccato
        End Get
        Set(ByVal value As Boolean)
            m_bloccato = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        If m_bloccato Then Exit Sub

        Dim r As Rectangle = ClientRectangle
        Dim raggio As Integer
        Dim cx As Integer
        Dim cy As Integer

        Try
            ' Areas of 200 pixels or less on either side stay blank.
            If r.Width > 200 And r.Height > 200 Then
                QuadratoStereogramma(r, cx, cy, raggio)
                DisegnaStereogrammaPolare(e.Graphics, cx, cy, raggio, m_colster, s_paster)
                ' The grid and legends are drawn after the stereogram, so they paint over it.
                DisegnaReticolo(e.Graphics, cx, cy, raggio)
                LegendaDensitaDX(e.Graphics, cx, cy, raggio)
                LegendaDensitaSX(e.Graphics, cx, cy, raggio)
            End If
        Catch ex As Exception
            e.Graphics.Clear(BackColor)
        End Try
    End Sub

End Class
