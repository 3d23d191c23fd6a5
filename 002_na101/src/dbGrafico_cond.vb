Imports System.Drawing.Drawing2D

''' <summary>
''' Database of a 2-D drawing (lines, arcs and texts in drawing units, y upwards) plotted into a
''' PictureBox, shared by the programs (this one file is compiled into each program that draws with
''' it). scala is the number of drawing units in one millimetre of screen; xOri, yOri the pixel
''' where the drawing's origin falls. A negative size (radius, text height) is in millimetres of
''' screen, whatever the scale. Colours are integers as RGB() packs them. The text styles are shared
''' by all the databases of the program.
''' </summary>
Public Class dbGrafico_cond
    Private Const PIXELPERMM As Double = 96.0# / 25.4#
    Private Const TITOLOLOC As String = "DB grafico"

    Public xOri As Double
    Public yOri As Double
    Public scala As Double
    ''' <summary>
    ''' 0 black background, any other value white.
    ''' </summary>
    Public dbg_colsfondo As Integer

    Public Shared nroslt As Integer
    Public Shared nomslt(-1) As String
    Public Shared fonslt(-1) As String
    Public Shared altslt(-1) As Double
    Public Shared colslt(-1) As Integer
    Public Shared grsslt(-1) As Boolean
    Public Shared angslt(-1) As Double

    Private Class Entita
        Public tipo As Integer ' 1 linea, 2 testo, 3 arco
        Public x1, y1, x2, y2, raggio, spessore, angIni, angFin As Double
        Public colore, livello, oggetto, punslt As Integer
        Public descrizione, testo, opzioni As String
        Public tratto As DashStyle
    End Class

    Private m_entita As New List(Of Entita)
    Private m_max(3) As Integer
    Private Shared m_maxStili As Integer = 500
    Private m_maxLivelli As Integer
    Private m_margini(3) As Double

    Public Sub New(Optional ByVal colsfondo As Integer = 0, Optional ByVal maxLinee As Integer = 32000, Optional ByVal maxArchi As Integer = 32000, _
                   Optional ByVal maxTesti As Integer = 500, Optional ByVal maxStiliTesto As Integer = 500, Optional ByVal maxLivelli As Integer = 500, _
                   Optional ByVal scalaIniziale As Double = 1.0#, Optional ByVal margineSinistro As Double = 10, Optional ByVal margineDestro As Double = 10, _
                   Optional ByVal margineAlto As Double = 10, Optional ByVal margineBasso As Double = 10)
        dbg_colsfondo = colsfondo
        m_max(1) = maxLinee : m_max(2) = maxTesti : m_max(3) = maxArchi
        m_maxStili = maxStiliTesto
        m_maxLivelli = maxLivelli
        scala = If(scalaIniziale > 0, scalaIniziale, 1.0#)
        m_margini(0) = margineSinistro : m_margini(1) = margineDestro : m_margini(2) = margineAlto : m_margini(3) = margineBasso
    End Sub

    ''' <summary>
    ''' Empties the drawing; a positive nuovaScala becomes the scale, a margin of 0 or more all four
    ''' margins (millimetres).
    ''' </summary>
    Public Sub svuotaDataBase(Optional ByVal nuovaScala As Double = -1, Optional ByVal margine As Double = -1)
        m_entita.Clear()
        If nuovaScala > 0 Then scala = nuovaScala
        If margine >= 0 Then
            For i As Integer = 0 To 3
                m_margini(i) = margine
            Next
        End If
    End Sub

#Region "stili di testo"
    Public Shared Sub aggiungiStileTesto(ByVal nomeFont As String, ByVal altezza As Double, ByVal colore As Integer, ByVal nome As String, _
                                  ByVal grassetto As Boolean, Optional ByVal angolo As Double = 0, Optional ByVal livello As Integer = 0, _
                                  Optional ByVal nroCaratteri As Integer = 0, Optional ByRef ritorno As Integer = 1)
        ritorno = ControllaMassimo_(nroslt + 1, m_maxStili, "stili di testo")
        If ritorno = 0 Then Exit Sub
        nroslt += 1
        ReDim Preserve nomslt(nroslt - 1), fonslt(nroslt - 1), altslt(nroslt - 1), colslt(nroslt - 1), grsslt(nroslt - 1), angslt(nroslt - 1)
        nomslt(nroslt - 1) = nome
        fonslt(nroslt - 1) = nomeFont
        altslt(nroslt - 1) = altezza
        colslt(nroslt - 1) = colore
        grsslt(nroslt - 1) = grassetto
        angslt(nroslt - 1) = angolo
    End Sub

    ''' <summary>
    ''' The index of the style nome, or -1 (with a message when visualizzaerrore = 1).
    ''' </summary>
    Public Shared Function punslt_(ByVal nome As String, Optional ByVal visualizzaerrore As Integer = 1) As Integer
        For i As Integer = 0 To nroslt - 1
            If String.Compare(nomslt(i), nome, True) = 0 Then Return i
        Next
        If visualizzaerrore = 1 Then MsgBox("Stile di testo non trovato: " & nome, MsgBoxStyle.Exclamation, TITOLOLOC)
        Return -1
    End Function

    ''' <summary>
    ''' Height of the characters of the style in drawing units (factor = 0 for the style as it is).
    ''' </summary>
    Public Function altCarat_(ByVal punslt As Integer, Optional ByVal fattore As Double = 0) As Double
        If punslt < 0 OrElse punslt >= nroslt Then Return 0
        Return altslt(punslt) * scala * If(fattore > 0, fattore, 1.0#)
    End Function

    ''' <summary>
    ''' Width of a character of the style in drawing units (the fonts are monospaced).
    ''' </summary>
    Public Function baseCarat_(ByVal punslt As Integer, Optional ByVal fattore As Double = 0) As Double
        Return altCarat_(punslt, fattore) * 0.6#
    End Function
#End Region

#Region "inserimento"
    Public Sub aggiungiLinea(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal colore As Integer, _
                             ByVal spessore As Double, ByVal descrizione As String, ByVal livello As Integer, ByVal oggetto As Integer, _
                             Optional ByRef ritorno As Integer = 1, Optional ByVal tratto As DashStyle = DashStyle.Solid, _
                             Optional ByVal titolo As String = TITOLOLOC)
        Dim e As New Entita With {.tipo = 1, .x1 = x1, .y1 = y1, .x2 = x2, .y2 = y2, .colore = colore, .spessore = spessore, _
                                  .descrizione = descrizione, .livello = livello, .oggetto = oggetto, .tratto = tratto}
        ritorno = Inserisci(e, titolo)
    End Sub

    ''' <summary>
    ''' The arc of centre (xc, yc) from angIni to angFin (radians, counterclockwise); a negative
    ''' spessore fills it.
    ''' </summary>
    Public Sub aggiungiArco(ByVal xc As Double, ByVal yc As Double, ByVal raggio As Double, ByVal colore As Integer, ByVal spessore As Double, _
                            ByVal angIni As Double, ByVal angFin As Double, ByVal descrizione As String, ByVal livello As Integer, _
                            ByVal oggetto As Integer, Optional ByRef ritorno As Integer = 1)
        Dim e As New Entita With {.tipo = 3, .x1 = xc, .y1 = yc, .raggio = raggio, .colore = colore, .spessore = spessore, .angIni = angIni, _
                                  .angFin = angFin, .descrizione = descrizione, .livello = livello, .oggetto = oggetto, .tratto = DashStyle.Solid}
        ritorno = Inserisci(e, TITOLOLOC)
    End Sub

    ''' <summary>
    ''' The text with its lower left corner at (x, y); opzioni "|testoopaco=colore|" paints the
    ''' colour behind it; colore -1 takes the style's.
    ''' </summary>
    Public Sub aggiungiTesto(ByVal testo As String, ByVal x As Double, ByVal y As Double, ByVal nomeStile As String, ByVal angolo As Double, _
                             ByVal opzioni As String, ByVal livello As Integer, ByVal oggetto As Integer, Optional ByRef ritorno As Integer = 1, _
                             Optional ByVal colore As Integer = -1)
        Dim punslt As Integer = punslt_(nomeStile)
        ritorno = 0
        If punslt < 0 Then Exit Sub
        Dim e As New Entita With {.tipo = 2, .testo = testo, .x1 = x, .y1 = y, .punslt = punslt, .angIni = angolo, .opzioni = opzioni, _
                                  .livello = livello, .oggetto = oggetto, .colore = If(colore = -1, colslt(punslt), colore)}
        ritorno = Inserisci(e, TITOLOLOC)
    End Sub

    Private Function Inserisci(ByVal e As Entita, ByVal titolo As String) As Integer
        Dim nro As Integer = m_entita.FindAll(Function(a) a.tipo = e.tipo).Count
        If ControllaMassimo_(nro + 1, m_max(e.tipo), New String() {"", "linee", "testi", "archi"}(e.tipo), titolo) = 0 Then Return 0
        If ControllaMassimo_(e.livello + 1, m_maxLivelli, "livelli", titolo) = 0 Then Return 0
        m_entita.Add(e)
        Return 1
    End Function
#End Region

#Region "visualizzazione"
    Private Function Pixel_(ByVal unita As Double) As Double
        Return unita * PIXELPERMM / scala
    End Function

    Private Function Unita_(ByVal misura As Double) As Double
        ' A negative size is in millimetres of screen.
        Return If(misura < 0, -misura * scala, misura)
    End Function

    Private Function Punto_(ByVal x As Double, ByVal y As Double) As PointF
        Return New PointF(CSng(xOri + Pixel_(x)), CSng(yOri - Pixel_(y)))
    End Function

    Private Function Colore_(ByVal colore As Integer) As Color
        Dim col As Color = ColorTranslator.FromWin32(colore)
        Dim sfondo As Color = ColoreSfondo_()
        ' A colour equal to the background is drawn in the opposite one, so it stays visible.
        If col.R = sfondo.R AndAlso col.G = sfondo.G AndAlso col.B = sfondo.B Then Return If(dbg_colsfondo = 0, Color.White, Color.Black)
        Return col
    End Function

    Private Function ColoreSfondo_() As Color
        Return If(dbg_colsfondo = 0, Color.Black, Color.White)
    End Function

    ''' <summary>
    ''' Scale and origin that show the whole drawing in the PictureBox within the margins.
    ''' </summary>
    Public Sub scalaOttimizzata(ByVal pb As PictureBox)
        If m_entita.Count = 0 OrElse pb.Width <= 0 OrElse pb.Height <= 0 Then Exit Sub
        Dim xmin As Double = Double.MaxValue, xmax As Double = Double.MinValue
        Dim ymin As Double = Double.MaxValue, ymax As Double = Double.MinValue
        For Each e As Entita In m_entita
            Dim r As Double = If(e.tipo = 3, Unita_(e.raggio), 0)
            xmin = Math.Min(xmin, e.x1 - r) : xmax = Math.Max(xmax, e.x1 + r)
            ymin = Math.Min(ymin, e.y1 - r) : ymax = Math.Max(ymax, e.y1 + r)
            If e.tipo = 1 Then
                xmin = Math.Min(xmin, e.x2) : xmax = Math.Max(xmax, e.x2)
                ymin = Math.Min(ymin, e.y2) : ymax = Math.Max(ymax, e.y2)
            End If
        Next
        Dim larg As Double = pb.Width - (m_margini(0) + m_margini(1)) * PIXELPERMM
        Dim alt As Double = pb.Height - (m_margini(2) + m_margini(3)) * PIXELPERMM
        If larg <= 0 OrElse alt <= 0 Then Exit Sub
        Dim pixelPerUnita As Double = Math.Min(larg / Math.Max(xmax - xmin, 0.0000001), alt / Math.Max(ymax - ymin, 0.0000001))
        scala = PIXELPERMM / pixelPerUnita
        xOri = m_margini(0) * PIXELPERMM + larg / 2 - (xmin + xmax) / 2 * pixelPerUnita
        yOri = m_margini(2) * PIXELPERMM + alt / 2 + (ymin + ymax) / 2 * pixelPerUnita
    End Sub

    ''' <summary>
    ''' Draws the database into the PictureBox.
    ''' </summary>
    Public Sub plottoDatabase(ByVal pb As PictureBox)
        If pb.Width <= 0 OrElse pb.Height <= 0 Then Exit Sub
        Dim bmp As New Bitmap(pb.Width, pb.Height)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.SmoothingMode = SmoothingMode.AntiAlias
            g.Clear(ColoreSfondo_())
            For Each e As Entita In m_entita
                Select Case e.tipo
                    Case 1
                        Using p As New Pen(Colore_(e.colore), CSng(Math.Max(e.spessore, 1)))
                            p.DashStyle = e.tratto
                            g.DrawLine(p, Punto_(e.x1, e.y1), Punto_(e.x2, e.y2))
                        End Using
                    Case 3
                        Dim r As Single = CSng(Pixel_(Unita_(e.raggio)))
                        If r <= 0 Then Continue For
                        Dim c As PointF = Punto_(e.x1, e.y1)
                        Dim rett As New RectangleF(c.X - r, c.Y - r, 2 * r, 2 * r)
                        Dim inizio As Single = CSng(-e.angFin * 180 / Math.PI)
                        Dim ampiezza As Single = CSng((e.angFin - e.angIni) * 180 / Math.PI)
                        If e.spessore < 0 Then
                            Using b As New SolidBrush(Colore_(e.colore))
                                g.FillPie(b, rett.X, rett.Y, rett.Width, rett.Height, inizio, ampiezza)
                            End Using
                        Else
                            Using p As New Pen(Colore_(e.colore), CSng(Math.Max(e.spessore, 1)))
                                g.DrawArc(p, rett, inizio, ampiezza)
                            End Using
                        End If
                    Case 2
                        Dim altPixel As Single = CSng(Math.Max(Pixel_(altCarat_(e.punslt)), 1))
                        Using f As New Font(fonslt(e.punslt), altPixel, If(grsslt(e.punslt), FontStyle.Bold, FontStyle.Regular), GraphicsUnit.Pixel)
                            Dim misura As SizeF = g.MeasureString(e.testo, f)
                            Dim p As PointF = Punto_(e.x1, e.y1)
                            Dim stato As GraphicsState = g.Save()
                            g.TranslateTransform(p.X, p.Y)
                            g.RotateTransform(CSng(-(e.angIni + angslt(e.punslt))))
                            Dim opaco As String = ""
                            If VarBan.VarieBanali.estraistringadatesto_(e.opzioni, "testoopaco", opaco, "=", "|") = 1 Then
                                Using b As New SolidBrush(ColorTranslator.FromWin32(CInt(Val(opaco))))
                                    g.FillRectangle(b, 0, -misura.Height, misura.Width, misura.Height)
                                End Using
                            End If
                            Using b As New SolidBrush(Colore_(e.colore))
                                g.DrawString(e.testo, f, b, 0, -misura.Height)
                            End Using
                            g.Restore(stato)
                        End Using
                End Select
            Next
        End Using
        Dim vecchia As Image = pb.Image
        pb.Image = bmp
        If vecchia IsNot Nothing Then vecchia.Dispose()
    End Sub

    ''' <summary>
    ''' Zooms by the mouse wheel (delta) about the pixel (x, y), 1.25 times a notch (the other way
    ''' round with inverti = 1), and draws again with ridisegna = 1.
    ''' </summary>
    Public Sub mouserotellina(ByVal pb As PictureBox, ByVal delta As Integer, ByVal x As Double, ByVal y As Double, _
                              Optional ByVal inverti As Integer = 0, Optional ByVal ridisegna As Integer = 1)
        Dim fattore As Double = 1.25# ^ (delta / 120.0#)
        If inverti = 1 Then fattore = 1 / fattore
        xOri = x - (x - xOri) * fattore
        yOri = y - (y - yOri) * fattore
        scala = scala / fattore
        If ridisegna = 1 Then plottoDatabase(pb)
    End Sub

    ''' <summary>
    ''' Finds the entity under the pixel (x, y), within tolleranza pixels (4 when 0): tipo is 1 for a
    ''' line, 2 for a text, 3 for an arc, 0 for none, and oggetto is the object it was given. Where
    ''' several lie there, the last inserted wins (the first with ultimoInserito = 0).
    ''' </summary>
    Public Sub selezioneDiretta(ByVal x As Double, ByVal y As Double, ByRef tipo As Integer, Optional ByRef oggetto As Integer = 0, _
                                Optional ByVal tolleranza As Double = 0, Optional ByVal cercaLinee As Integer = 1, Optional ByVal cercaTesti As Integer = 1, _
                                Optional ByVal cercaArchi As Integer = 1, Optional ByVal ultimoInserito As Integer = 1)
        If tolleranza <= 0 Then tolleranza = 4
        tipo = 0
        For Each e As Entita In m_entita
            If tipo <> 0 AndAlso ultimoInserito = 0 Then Exit For
            Dim preso As Boolean = False
            Select Case e.tipo
                Case 1
                    If cercaLinee = 1 Then
                        Dim p1 As PointF = Punto_(e.x1, e.y1), p2 As PointF = Punto_(e.x2, e.y2)
                        preso = VarBan.VarieBanali.distanza_punto_segmento_(p1.X, p1.Y, p2.X, p2.Y, x, y) <= tolleranza
                    End If
                Case 2
                    If cercaTesti = 1 Then
                        Dim p As PointF = Punto_(e.x1, e.y1)
                        Dim alt As Double = Pixel_(altCarat_(e.punslt))
                        preso = x >= p.X - tolleranza AndAlso x <= p.X + Pixel_(baseCarat_(e.punslt)) * Len(e.testo) + tolleranza AndAlso _
                                y >= p.Y - alt - tolleranza AndAlso y <= p.Y + tolleranza
                    End If
                Case 3
                    If cercaArchi = 1 Then
                        Dim c As PointF = Punto_(e.x1, e.y1)
                        Dim r As Double = Pixel_(Unita_(e.raggio))
                        Dim d As Double = VarBan.VarieBanali.Lunghezza_Segmento_(c.X, c.Y, x, y)
                        preso = Math.Abs(d - r) <= tolleranza OrElse (e.spessore < 0 AndAlso d <= r)
                    End If
            End Select
            If preso Then
                tipo = e.tipo
                oggetto = e.oggetto
            End If
        Next
    End Sub
#End Region

    Private Shared Function ControllaMassimo_(ByVal valore As Integer, ByVal massimo As Integer, ByVal descrizione As String, _
                                              Optional ByVal titolo As String = TITOLOLOC) As Integer
        If valore <= massimo Then Return 1
        MsgBox("Superato il numero massimo (" & massimo & ") di " & descrizione & ".", MsgBoxStyle.Exclamation, titolo)
        Return 0
    End Function

End Class
