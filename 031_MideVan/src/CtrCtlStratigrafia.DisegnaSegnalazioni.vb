' Draws a stratigraphic column into a CAD drawing and keeps the stratigraphy model in this control
' in step with user edits. DisegnaStratigrafia creates line, hatch, text and dimension styles
' sized from the column width. It then stacks one rectangle per layer downward from the top
' elevation, labels each one with text built by TestoDatiStrato, and overlays the groundwater
' bands. The event handlers write edited values into m_str, and most of them then redraw, rebuild
' the report and call SegnalaDatoCambiato. Every handler except the tab switch returns at once
' while m_eventoff is set, and handlers that refresh dependent controls set that flag around the
' refresh.
Option Strict On
Option Explicit On
Imports MideVan.Cad

''' <summary>
''' Controllo per la gestione della stratigrafia.
''' </summary>
Partial Public Class CtrCtlStratigrafia
    Inherits System.Windows.Forms.UserControl

#Region "Disegna"
    ''' <summary>
    ''' Disegna i dati inseriti.
    ''' </summary>
    ''' <param name="dis"></param>
    ''' <param name="larst">Larghezza dello strato più largo</param>
    ''' <param name="istsel">Indice dello strato selezionato</param>
    ''' <remarks></remarks>
    Private Sub DisegnaStratigrafia(ByVal dis As ICadDisegno, ByVal larst As Double, ByVal istsel As Integer)
        ' With no stratigraphy loaded nothing is drawn, and the drawing keeps whatever it already
        ' holds.
        If Not m_str Is Nothing Then
            ' A zero or negative width would give zero-sized styles and degenerate rectangles, so
            ' the drawing is abandoned.
            If larst <= 0 Then Exit Sub
            ' The width is also the scale for every style below: line thickness, hatch tiles, text
            ' heights and arrowheads are all fractions of it, so the picture looks the same at any
            ' column width.
            Dim scala As Single = CType(larst, Single)
            ' A tiny positive Double can become 0 when narrowed to Single, so the scale falls back
            ' to 1 instead of producing zero-sized styles.
            If scala <= 0 Then scala = 1.0F
            '
            ' Calcolo stili
            ' -------- tratti ----------
            Dim t0 As CadStileTratto = dis.Stili.AggiungiStileTratto(scala * 0.001F, False)
            t0.DimensioniStile = Cad.DimensioniStile.AssolutoPS
            t0.UsaRiempimento = False
            ' -------- retini  ---------
            Dim r0 As CadStileRetino = dis.Stili.AggiungiStileRetino(False)
            r0.DimensioniStile = Cad.DimensioniStile.AssolutoPS
            r0.UsaRiempimento = True
            r0.Riempimento.Tipo = CadDatiTinta.TipoRetino.Piastrella
            r0.Riempimento.Colore = AppColoriStandard.ColoreTerrenoNonCoesivo
            r0.Riempimento.Piastrella = AppImmaginiStandard.RetinoTerrenoNonCoesivoGhiaia
            ' Granular-soil tiles (r0, r1) use twice the tile scale of the cohesive, rock and
            ' organic tiles (0.0005 against 0.00025 times the width).
            r0.Riempimento.PiastrellaScala = 0.0005F * scala
            Dim r1 As CadStileRetino = dis.Stili.AggiungiStileRetino(False)
            r1.DimensioniStile = Cad.DimensioniStile.AssolutoPS
            r1.UsaRiempimento = True
            r1.Riempimento.Tipo = CadDatiTinta.TipoRetino.Piastrella
            r1.Riempimento.Colore = AppColoriStandard.ColoreTerrenoNonCoesivo
            r1.Riempimento.Piastrella = AppImmaginiStandard.RetinoTerrenoNonCoesivoSabbia
            r1.Riempimento.PiastrellaScala = 0.0005F * scala
            Dim r2 As CadStileRetino = dis.Stili.AggiungiStileRetino(False)
            r2.DimensioniStile = Cad.DimensioniStile.AssolutoPS
            r2.UsaRiempimento = True
            r2.Riempimento.Tipo = CadDatiTinta.TipoRetino.Piastrella
            r2.Riempimento.Colore = AppColoriStandard.ColoreTerrenoCoesivo
            r2.Riempimento.Piastrella = AppImmaginiStandard.RetinoTerrenoCoesivoLimo
            r2.Riempimento.PiastrellaScala = 0.00025F * scala
            Dim r3 As CadStileRetino = dis.Stili.AggiungiStileRetino(False)
            r3.DimensioniStile = Cad.DimensioniStile.AssolutoPS
            r3.UsaRiempimento = True
            r3.Riempimento.Tipo = CadDatiTinta.TipoRetino.Piastrella
            r3.Riempimento.Colore = AppColoriStandard.ColoreTerrenoCoesivo
            r3.Riempimento.Piastrella = AppImmaginiStandard.RetinoTerrenoCoesivoArgilla
            r3.Riempimento.PiastrellaScala = 0.00025F * scala
            Dim r4 As CadStileRetino = dis.Stili.AggiungiStileRetino(False)
            r4.DimensioniStile = Cad.DimensioniStile.AssolutoPS
            r4.UsaRiempimento = True
            r4.Riempimento.Tipo = CadDatiTinta.TipoRetino.Piastrella
            r4.Riempimento.Colore = AppColoriStandard.ColoreRoccia
            r4.Riempimento.Piastrella = AppImmaginiStandard.RetinoRoccia
            r4.Riempimento.PiastrellaScala = 0.00025F * scala
            Dim r5 As CadStileRetino = dis.Stili.AggiungiStileRetino(False)
            r5.DimensioniStile = Cad.DimensioniStile.AssolutoPS
            r5.UsaRiempimento = True
            r5.Riempimento.Tipo = CadDatiTinta.TipoRetino.Piastrella
            r5.Riempimento.Colore = AppColoriStandard.ColoreTerrenoOrganico
            r5.Riempimento.Piastrella = AppImmaginiStandard.RetinoTerrenoOrganico
            r5.Riempimento.PiastrellaScala = 0.00025F * scala
            Dim r6 As CadStileRetino = dis.Stili.AggiungiStileRetino(False)
            r6.DimensioniStile = Cad.DimensioniStile.AssolutoPS
            r6.UsaRiempimento = True
            ' The groundwater fill is a vertical linear gradient between two semi-transparent
            ' colours, so layer hatches stay visible beneath it.
            r6.Riempimento.Tipo = CadDatiTinta.TipoRetino.SfumaturaLineare
            r6.Riempimento.GradLinColore0 = Drawing.Color.FromArgb(120, 0, 0, 200)
            r6.Riempimento.GradLinColore1 = Drawing.Color.FromArgb(80, 0, 255, 255)
            r6.Riempimento.GradLinAngolo = 90.0F
            ' ---- stili testo -----
            Dim s0 As CadStileTesto = dis.Stili.AggiungiStileTesto(0.08F * scala, "Arial", False)
            s0.DimensioniStile = Cad.DimensioniStile.AssolutoPS
            s0.UsaSfondo = False
            s0.UsaBordo = False
            Dim s1 As CadStileTesto = dis.Stili.AggiungiStileTesto(0.06F * scala, "Arial", False)
            s1.DimensioniStile = Cad.DimensioniStile.AssolutoPS
            s1.UsaSfondo = True
            s1.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Nessuno
            s1.RiempimentoSfondo.Colore = Drawing.Color.WhiteSmoke
            s1.UsaBordo = True
            s1.TrattoBordo.Spessore = scala * 0.001F
            Dim s2 As CadStileTesto = dis.Stili.AggiungiStileTesto(0.06F * scala, "Arial", False)
            s2.DimensioniStile = Cad.DimensioniStile.AssolutoPS
            s2.UsaSfondo = True
            s2.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Nessuno
            s2.RiempimentoSfondo.Colore = Drawing.Color.WhiteSmoke
            s2.UsaBordo = True
            s2.TrattoBordo.Spessore = scala * 0.001F
            ' ------ stile quote ------
            Dim q0 As CadStileQuota = dis.Stili.AggiungiStileQuota(0.08F * scala, "Arial", False)
            q0.DimensioniStile = Cad.DimensioniStile.AssolutoPS
            q0.Linea.Spessore = scala * 0.001F
            q0.DimensioniPuntaFreccia = 0.05F * scala
            q0.StilePuntaFreccia = Cad.TipoPuntaFreccia.Obliqua
            q0.DistanzaTestoLinea = 0.01F * scala
            q0.UsaSfondoTesto = False
            q0.UsaBordoTesto = False
            q0.UsaRiempimentoTesto = True
            q0.RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.Nessuno
            q0.RiempimentoTesto.Colore = Drawing.Color.Blue
            q0.UsaRiempimentoLinea = True
            q0.RiempimentoLinea.Tipo = CadDatiTinta.TipoRetino.Nessuno
            q0.RiempimentoLinea.Colore = Drawing.Color.Blue
            q0.UsaRiempimentoEstensione = True
            q0.RiempimentoEstensione.Tipo = CadDatiTinta.TipoRetino.Nessuno
            q0.RiempimentoEstensione.Colore = Drawing.Color.Blue
            '
            'Disegna gli strati
            Dim pp1 As New G2dPunto(0, m_str.z0)
            Dim pp2 As New G2dPunto(larst, m_str.z0)
            ' Layers are stacked in index order, so layer 0 is the topmost; each one begins where
            ' the previous one ended.
            For i As Integer = 0 To m_str.StrNumero - 1
                ' After these two lines the edge sits at the layer's bottom. Example: z0=0 with
                ' heights 2 and 3 gives layer 1 from -2 to 0 and layer 2 from -5 to -2.
                pp1.y -= m_str.Strato(i).Altezza
                pp2.y -= m_str.Strato(i).Altezza
                ' pp3 and pp4 are the top-right and top-left corners, rebuilt by adding the height
                ' back to the bottom edge.
                Dim pp3 As New G2dPunto(pp2.x, pp1.y + m_str.Strato(i).Altezza)
                Dim pp4 As New G2dPunto(pp1.x, pp2.y + m_str.Strato(i).Altezza)
                'Traccia
                Dim pol1 As New G2dPoligono(4)
                pol1.Vertice(0) = pp1
                pol1.Vertice(1) = pp2
                pol1.Vertice(2) = pp3
                pol1.Vertice(3) = pp4
                ' Styles are selected by activation before each Aggiungi call, so every element
                ' takes whatever styles are active at that moment.
                dis.Stili.AttivaStileTratto(t0.Indice)
                ' Rock gets the rock hatch and soil is split by subgroup. Any other class, and any
                ' soil subgroup not listed, falls through to the organic hatch r5.
                Select Case m_str.Strato(i).Classe
                    Case Geo.TipoTerreno.Roccia
                        dis.Stili.AttivaStileRetino(r4.Indice)
                    Case Geo.TipoTerreno.Terreno
                        ' Gravel subgroups map to r0, sand to r1, OL/ML/MH to the silt tile r2,
                        ' and CL/OH/CH to the clay tile r3.
                        Select Case m_str.Strato(i).ClasseTerreno.Sottogruppo
                            Case GeoClasseTerreno.SUSottoGruppo.GW, _
                            GeoClasseTerreno.SUSottoGruppo.GP, _
                            GeoClasseTerreno.SUSottoGruppo.GM, _
                            GeoClasseTerreno.SUSottoGruppo.GC
                                dis.Stili.AttivaStileRetino(r0.Indice)
                            Case GeoClasseTerreno.SUSottoGruppo.SW, _
                            GeoClasseTerreno.SUSottoGruppo.SP, _
                            GeoClasseTerreno.SUSottoGruppo.SM, _
                            GeoClasseTerreno.SUSottoGruppo.SC
                                dis.Stili.AttivaStileRetino(r1.Indice)
                            Case GeoClasseTerreno.SUSottoGruppo.OL, _
                            GeoClasseTerreno.SUSottoGruppo.ML, _
                            GeoClasseTerreno.SUSottoGruppo.MH
                                dis.Stili.AttivaStileRetino(r2.Indice)
                            Case GeoClasseTerreno.SUSottoGruppo.CL, _
                            GeoClasseTerreno.SUSottoGruppo.OH, _
                            GeoClasseTerreno.SUSottoGruppo.CH
                                dis.Stili.AttivaStileRetino(r3.Indice)
                            Case Else
                                dis.Stili.AttivaStileRetino(r5.Indice)
                        End Select
                    Case Else
                        dis.Stili.AttivaStileRetino(r5.Indice)
                End Select
                dis.AggiungiPoligono(pol1, String.Empty, Drawing.Color.Brown)
                'Quote
                dis.Stili.AttivaStileQuota(q0.Indice)
                ' Vertical dimension from bottom-left to top-left, so it reads the layer
                ' thickness, offset to the left by 20% of the width (groundwater dimensions use
                ' 40%, so the two do not overlap).
                dis.AggiungiQuota(pp1, pp4, pp1.Traslato(-0.2 * larst, 0), Cad.TipoQuota.Lineare, G2d.Allineamento.SopraCentro, _
                                  String.Empty, Drawing.Color.Black)
                'Testo
                dis.Stili.AttivaStileTesto(s0.Indice)
                ' The caption is anchored at the top-left corner, aligned below-right, so it sits
                ' inside the rectangle.
                Dim pb As G2dPunto = pp4
                Dim txt As String = String.Format("Strato {0}", i + 1)
                dis.AggiungiTesto(pb, txt, 0.0, G2d.Allineamento.SottoDestra, String.Empty, Drawing.Color.Black)
                ' An empty result means no property of the layer is flagged as defined, and only
                ' the name is shown. Otherwise the text starts with a line break, so the name and
                ' colon sit on their own line and a full stop ends the data.
                txt = TestoDatiStrato(i, True)
                If String.IsNullOrEmpty(txt) Then
                    txt = m_str.Strato(i).Nome
                Else
                    txt = String.Format("{0}: {1}.", m_str.Strato(i).Nome, txt)
                End If
                ' ws and hs are half the rectangle's width and height. Example: width 10 and
                ' height 4 give a 5 x 2 box with 0.2 margins.
                Dim ws As Double = 0.5 * (pol1.Vertice(1).x - pol1.Vertice(0).x)
                Dim hs As Double = 0.5 * (pol1.Vertice(2).y - pol1.Vertice(1).y)
                dis.Stili.AttivaStileTesto(s1.Indice)
                ' The box origin is the centroid moved back by half the box size on each axis.
                ' AdattaTesto lets the text adapt to the box.
                dis.AggiungiCasellaTesto(pol1.Baricentro.Traslato(-0.5 * ws, -0.5 * hs), ws, hs, _
                                         txt, 0, G2d.Allineamento.Centrato, Cad.MCAdattamento.AdattaTesto, _
                                         G2d.MarginiRett.Uguali(0.1 * hs), String.Empty, Drawing.Color.Black)
                'Quota z
                Dim pq2 As G2dPunto = pp3
                Dim pq1 As G2dPunto = pq2.Traslato(0.2 * larst, 0)
                dis.AggiungiSegmento(pq2, pq1, String.Empty, Drawing.Color.Black)
                ' The triangle's apex touches the leader end and its base is 0.04 of the width
                ' higher, so it points down onto the level.
                Dim tri As New G2dPoligono(3)
                tri.Vertice(0) = pq1
                tri.Vertice(1) = pq1.Traslato(0.04 * larst, 0.04 * larst)
                tri.Vertice(2) = pq1.Traslato(-0.04 * larst, 0.04 * larst)
                dis.AggiungiPoligono(tri, String.Empty, Drawing.Color.Black)
                dis.Stili.AttivaStileTesto(s2.Indice)
                ' The label shows the layer's top elevation with one decimal in the current
                ' culture's number format, centred just above the triangle base.
                txt = String.Format("{0:N1}", pq2.y)
                dis.AggiungiTesto(G2d.PuntoMedio(tri.Vertice(1), tri.Vertice(2), 0.5), txt, 0.0, G2d.Allineamento.SopraCentro, String.Empty, Drawing.Color.Black)
                ' Only the layer at istsel is highlighted, and never when there is a single layer.
                ' A negative istsel matches no layer.
                If i = istsel AndAlso m_str.StrNumero > 1 Then
                    ' The overlay uses fixed style entries 1 and 0 instead of the styles created
                    ' above, and draws a clone of the rectangle in translucent green over the
                    ' hatched one.
                    dis.Stili.AttivaStileTratto(1)
                    dis.Stili.AttivaStileRetino(0)
                    dis.AggiungiPoligono(CType(pol1.Clone(), G2dPoligono), String.Empty, _
                                                Drawing.Color.FromArgb(120, 0, 255, 0))
                End If
            Next
            'Disegna le falde
            For i As Integer = 0 To m_str.FalNumero - 1
                ' Each band spans z1 at the bottom edge (pf1, pf2) to z0 at the top edge (pf3,
                ' pf4) across the full column width, and is drawn over the layers because it comes
                ' after them.
                Dim pf1 As New G2dPunto(0, m_str.Falda(i).z1)
                Dim pf2 As New G2dPunto(larst, m_str.Falda(i).z1)
                Dim pf3 As New G2dPunto(pf2.x, m_str.Falda(i).z0)
                Dim pf4 As New G2dPunto(pf1.x, m_str.Falda(i).z0)
                'Traccia
                Dim pol1 As New G2dPoligono(4)
                pol1.Vertice(0) = pf1
                pol1.Vertice(1) = pf2
                pol1.Vertice(2) = pf3
                pol1.Vertice(3) = pf4
                dis.Stili.AttivaStileTratto(t0.Indice)
                ' The gradient fill replaces the soil hatch inside the band.
                dis.Stili.AttivaStileRetino(r6.Indice)
                dis.AggiungiPoligono(pol1, "", Drawing.Color.Blue)
                'Quote
                dis.Stili.AttivaStileQuota(q0.Indice)
                ' Band thickness dimension placed 40% of the width to the left, outside the layer
                ' dimensions at 20%.
                dis.AggiungiQuota(pf1, pf4, pf1.Traslato(-0.4 * larst, 0), Cad.TipoQuota.Lineare, G2d.Allineamento.SopraCentro, _
                                  String.Empty, Drawing.Color.Black)
                'Testo
                dis.Stili.AttivaStileTesto(s0.Indice)
                ' The caption is anchored at the top-right corner, aligned below-left, so it sits
                ' inside the band's upper right.
                Dim pb As G2dPunto = pf3
                Dim txt As String = String.Format("Falda {0}", i + 1)
                dis.AggiungiTesto(pb, txt, 0.0, G2d.Allineamento.SottoSinistra, String.Empty, Drawing.Color.Black)
                'Quota z
                Dim pq2 As G2dPunto = pf3
                Dim pq1 As G2dPunto = pq2.Traslato(0.4 * larst, 0)
                dis.AggiungiSegmento(pq2, pq1, String.Empty, Drawing.Color.Black)
                Dim tri As New G2dPoligono(3)
                tri.Vertice(0) = pq1
                tri.Vertice(1) = pq1.Traslato(0.04 * larst, 0.04 * larst)
                tri.Vertice(2) = pq1.Traslato(-0.04 * larst, 0.04 * larst)
                dis.AggiungiPoligono(tri, String.Empty, Drawing.Color.Black)
                dis.Stili.AttivaStileTesto(s2.Indice)
                txt = String.Format("{0:N1}", pq2.y)
                dis.AggiungiTesto(G2d.PuntoMedio(tri.Vertice(1), tri.Vertice(2), 0.5), txt, 0.0, G2d.Allineamento.SopraCentro, String.Empty, Drawing.Color.Black)
                'Quota z
                pq2 = pf2
                pq1 = pq2.Traslato(0.4 * larst, 0)
                dis.AggiungiSegmento(pq2, pq1, String.Empty, Drawing.Color.Black)
                tri = New G2dPoligono(3)
                tri.Vertice(0) = pq1
                tri.Vertice(1) = pq1.Traslato(0.04 * larst, 0.04 * larst)
                tri.Vertice(2) = pq1.Traslato(-0.04 * larst, 0.04 * larst)
                dis.AggiungiPoligono(tri, String.Empty, Drawing.Color.Black)
                dis.Stili.AttivaStileTesto(s2.Indice)
                txt = String.Format("{0:N1}", pq2.y)
                dis.AggiungiTesto(G2d.PuntoMedio(tri.Vertice(1), tri.Vertice(2), 0.5), txt, 0.0, G2d.Allineamento.SopraCentro, String.Empty, Drawing.Color.Black)
                ' When zp is in use, a narrow strip covering the rightmost 5% of the width is
                ' drawn between z0 and zp, with an elevation marker at zp.
                If m_str.Falda(i).UsaZp Then
                    Dim ps As New G2dPoligono(4)
                    ps.Vertice(0) = New G2dPunto(0.95 * larst, m_str.Falda(i).z0)
                    ps.Vertice(1) = New G2dPunto(larst, m_str.Falda(i).z0)
                    ps.Vertice(2) = New G2dPunto(larst, m_str.Falda(i).zp)
                    ps.Vertice(3) = New G2dPunto(0.95 * larst, m_str.Falda(i).zp)
                    dis.AggiungiPoligono(ps, "", Drawing.Color.Blue)
                    ' The zp marker starts at the strip's Vertice(2), at the right edge and at
                    ' height zp.
                    pq1 = ps.Vertice(2).Traslato(0.4 * larst, 0)
                    dis.AggiungiSegmento(ps.Vertice(2), pq1, String.Empty, Drawing.Color.Black)
                    tri = New G2dPoligono(3)
                    tri.Vertice(0) = pq1
                    tri.Vertice(1) = pq1.Traslato(0.04 * larst, 0.04 * larst)
                    tri.Vertice(2) = pq1.Traslato(-0.04 * larst, 0.04 * larst)
                    dis.AggiungiPoligono(tri, String.Empty, Drawing.Color.Black)
                    dis.Stili.AttivaStileTesto(s2.Indice)
                    dis.AggiungiTesto(G2d.PuntoMedio(tri.Vertice(1), tri.Vertice(2), 0.5), String.Format("{0:N1}", ps.Vertice(2).y), _
                                      0.0, G2d.Allineamento.SopraCentro, String.Empty, Drawing.Color.Black)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Genera il testo di uno strato.
    ''' </summary>
    ''' <param name="istr">Indice dello strato.</param>
    ''' <param name="acap">Testo andante a capo.</param>
    ''' <returns></returns>
    Private Function TestoDatiStrato(ByVal istr As Integer, ByVal acap As Boolean) As String
        ' Builds at most five groups of values: strength, stiffness, unit weights, OCR/kid and
        ' Vs/liquefaction. A group is written only if at least one of its Def flags is set, and
        ' values use the current culture's N formats.
        Dim ts As New System.Text.StringBuilder
        ' Each group is preceded by a line break when acap is set, otherwise by a space, so any
        ' non-empty result starts with that separator. Example: only c'=10 and fi'=30, acap False,
        ' gives " c'=10.0 fi'=30.0".
        If m_str.Strato(istr).CoeDef OrElse m_str.Strato(istr).FiDef OrElse _
           m_str.Strato(istr).SuDef OrElse m_str.Strato(istr).QuDef OrElse m_str.Strato(istr).RQDDef Then
            If acap Then
                ts.AppendLine()
            Else
                ts.Append(" ")
            End If
            If m_str.Strato(istr).CoeDef Then
                ts.AppendFormat("c'={0:N1}", m_str.Strato(istr).Coe)
                ' A separating space is added only if a later item in the same group is defined,
                ' so a group never ends with a trailing space.
                If m_str.Strato(istr).FiDef OrElse m_str.Strato(istr).SuDef OrElse m_str.Strato(istr).QuDef OrElse m_str.Strato(istr).RQDDef Then
                    ts.Append(" ")
                End If
            End If
            If m_str.Strato(istr).FiDef Then
                ts.AppendFormat("fi'={0:N1}", m_str.Strato(istr).Fi)
                If m_str.Strato(istr).SuDef OrElse m_str.Strato(istr).QuDef OrElse m_str.Strato(istr).RQDDef Then
                    ts.Append(" ")
                End If
            End If
            If m_str.Strato(istr).SuDef Then
                ts.AppendFormat("su={0:N1}", m_str.Strato(istr).Su)
                If m_str.Strato(istr).QuDef OrElse m_str.Strato(istr).RQDDef Then
                    ts.Append(" ")
                End If
            End If
            If m_str.Strato(istr).QuDef Then
                ts.AppendFormat("qu={0:N1}", m_str.Strato(istr).Qu)
                If m_str.Strato(istr).RQDDef Then
                    ts.Append(" ")
                End If
            End If
            If m_str.Strato(istr).RQDDef Then
                ts.AppendFormat("RQD={0:N2}", m_str.Strato(istr).RQD)
            End If
        End If
        ' Stiffness group: E', G', nu', Eu, Gu in this order, with the same trailing-space rule;
        ' nu' is shown with two decimals.
        If m_str.Strato(istr).ModE1Def OrElse m_str.Strato(istr).ModG1Def OrElse _
           m_str.Strato(istr).CoefNu1Def OrElse m_str.Strato(istr).ModEuDef OrElse _
           m_str.Strato(istr).ModGuDef Then
            If acap Then
                ts.AppendLine()
            Else
                ts.Append(" ")
            End If
            If m_str.Strato(istr).ModE1Def Then
                ts.AppendFormat("E'={0:N1}", m_str.Strato(istr).ModE1)
                If m_str.Strato(istr).ModG1Def OrElse m_str.Strato(istr).CoefNu1Def OrElse _
                    m_str.Strato(istr).ModEuDef OrElse m_str.Strato(istr).ModGuDef Then
                    ts.Append(" ")
                End If
            End If
            If m_str.Strato(istr).ModG1Def Then
                ts.AppendFormat("G'={0:N1}", m_str.Strato(istr).ModG1)
                If m_str.Strato(istr).CoefNu1Def OrElse _
                    m_str.Strato(istr).ModEuDef OrElse m_str.Strato(istr).ModGuDef Then
                    ts.Append(" ")
                End If
            End If
            If m_str.Strato(istr).CoefNu1Def Then
                ts.AppendFormat("nu'={0:N2}", m_str.Strato(istr).CoefNu1)
                If m_str.Strato(istr).ModEuDef OrElse m_str.Strato(istr).ModGuDef Then
                    ts.Append(" ")
                End If
            End If
            If m_str.Strato(istr).ModEuDef Then
                ts.AppendFormat("Eu={0:N1}", m_str.Strato(istr).ModEu)
                If m_str.Strato(istr).ModGuDef Then
                    ts.Append(" ")
                End If
            End If
            If m_str.Strato(istr).ModGuDef Then
                ts.AppendFormat("Gu={0:N1}", m_str.Strato(istr).ModGu)
            End If
        End If
        ' Unit weights use five decimals.
        If m_str.Strato(istr).GdDef OrElse m_str.Strato(istr).GtDef Then
            If acap Then
                ts.AppendLine()
            Else
                ts.Append(" ")
            End If
            If m_str.Strato(istr).GdDef Then
                ts.AppendFormat("gd={0:N5}", m_str.Strato(istr).Gd)
                If m_str.Strato(istr).GtDef Then
                    ts.Append(" ")
                End If
            End If
            If m_str.Strato(istr).GtDef Then
                ts.AppendFormat("gt={0:N5}", m_str.Strato(istr).Gt)
            End If
        End If
        ' OCR uses two decimals and kid five.
        If m_str.Strato(istr).OCRDef OrElse m_str.Strato(istr).KidDef Then
            If acap Then
                ts.AppendLine()
            Else
                ts.Append(" ")
            End If
            If m_str.Strato(istr).OCRDef Then
                ts.AppendFormat("OCR={0:N2}", m_str.Strato(istr).OCR)
                If m_str.Strato(istr).KidDef Then
                    ts.Append(" ")
                End If
            End If
            If m_str.Strato(istr).KidDef Then
                ts.AppendFormat("kid={0:N5}", m_str.Strato(istr).Kid)
            End If
        End If
        ' Vs and the liquefaction verdict are separated by a comma instead of a space. When
        ' LiquefDef is set, the Liquef boolean chooses between the two fixed phrases.
        If m_str.Strato(istr).VsDef OrElse m_str.Strato(istr).LiquefDef Then
            If acap Then
                ts.AppendLine()
            Else
                ts.Append(" ")
            End If
            If m_str.Strato(istr).VsDef Then
                ts.AppendFormat("Vs={0:N2}", m_str.Strato(istr).Vs)
                If m_str.Strato(istr).LiquefDef Then
                    ts.Append(", ")
                End If
            End If
            If m_str.Strato(istr).LiquefDef Then
                If m_str.Strato(istr).Liquef Then
                    ts.Append("potenzialmente liquefacibile")
                Else
                    ts.Append("non liquefacibile")
                End If
            End If
        End If
        ' Returns an empty string when no flag is set, which the caller treats as no data.
        Return ts.ToString
    End Function
#End Region

#Region " Segnalazioni di modifica utente "

    ''' <summary>
    ''' Switching tabs refreshes only the content of the newly shown page: the drawing on c_tab1 or
    ''' the report on c_tab2. Other tabs trigger nothing.
    ''' </summary>
    Private Sub c_tab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tab.SelectedIndexChanged
        If c_tab.SelectedTab Is c_tab1 Then
            CtrDisegna(True)
        ElseIf c_tab.SelectedTab Is c_tab2 Then
            CtrCreaRelazioneWebCtr()
        End If
    End Sub
    Private Sub c_nom_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_nom.TextChanged
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        ' Comparing first skips redundant redraws and change notifications when the text is set to
        ' the value already stored.
        If m_str.Nome <> c_nom.Text Then
            m_str.Nome = c_nom.Text
            Me.CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub
    Private Sub c_note_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_note.TextChanged
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        If m_str.Note <> c_note.Text Then
            m_str.Note = c_note.Text
            Me.CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub
    Private Sub c_z0_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_z0.ISNumTextChanged
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        ' A new top elevation is passed to m_str.Trasla rather than assigned to z0, and the whole
        ' column is then redrawn from it.
        If m_str.z0 <> c_z0.NumValore Then
            m_str.Trasla(c_z0.NumValore)
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub
    Private Sub c_pfd_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_pfd.ISNumTextChanged
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        ' This value and the three settlement values below do not appear in the drawing or report,
        ' so only the model and the change notification are updated.
        If m_str.PeriodoFondamentale <> c_pfd.NumValore Then
            m_str.PeriodoFondamentale = c_pfd.NumValore
            SegnalaDatoCambiato()
        End If
    End Sub
    Private Sub c_ctu_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_ctu.ISNumTextChanged
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        If m_str.CedimTotSlu <> c_ctu.NumValore Then
            m_str.CedimTotSlu = c_ctu.NumValore
            SegnalaDatoCambiato()
        End If
    End Sub
    Private Sub c_cta_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_cta.ISNumTextChanged
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        If m_str.CedimTotSleImm <> c_cta.NumValore Then
            m_str.CedimTotSleImm = c_cta.NumValore
            SegnalaDatoCambiato()
        End If
    End Sub
    Private Sub c_ctl_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_ctl.ISNumTextChanged
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        If m_str.CedimTotSleLun <> c_ctl.NumValore Then
            m_str.CedimTotSleLun = c_ctl.NumValore
            SegnalaDatoCambiato()
        End If
    End Sub
    '
    Private Sub c_str_ISGriTextChanging(ByVal sender As Object, ByVal e As CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_str.ISGriTextChanging
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim icol As Integer = e.ICol
        Select Case icol
            Case 1 'Altezza
                ' Column 1 holds the layer height; a zero or negative value is refused, which
                ' keeps each rectangle in DisegnaStratigrafia above its bottom edge.
                If e.ValoreNumeroNuovo <= 0 Then
                    e.ConsentiModifica = False
                End If
        End Select
    End Sub
    Private Sub c_str_ISGriTextChanged(ByVal sender As Object, ByVal e As CtrGriStringhe.ISGriIndexEventArgs) Handles c_str.ISGriTextChanged
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        ' Column 0 updates the name and column 1 the height; the change is signalled only when the
        ' stored value actually differs.
        Select Case e.ICol
            Case 0 'Nome
                If m_str.Strato(e.IRig).Nome <> c_str.GriValoreStringa(e.IRig, e.ICol) Then
                    m_str.Strato(e.IRig).Nome = c_str.GriValoreStringa(e.IRig, e.ICol)
                    SegnalaDatoCambiato()
                End If
            Case 1 'Altezza
                If m_str.Strato(e.IRig).Altezza <> c_str.GriValoreNumero(e.IRig, e.ICol) Then
                    m_str.Strato(e.IRig).Altezza = c_str.GriValoreNumero(e.IRig, e.ICol)
                    SegnalaDatoCambiato()
                End If
        End Select
        ' CtrAggreggaStrato refreshes the detail controls with m_eventoff set, so their change
        ' events do not write back into m_str. The redraw and report follow for every column, even
        ' when nothing changed.
        m_eventoff = True
        CtrAggiornaStrato()
        m_eventoff = False
        CtrDisegna(False)
        CtrCreaRelazioneWebCtr()
    End Sub
    Private Sub c_str_ISGriSelectedIndexChanged(ByVal sender As Object, ByVal e As CtrGriStringhe.ISGriSelectedIndexChangedEventArgs) Handles c_str.ISGriSelectedIndexChanged
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        ' Guarding the whole block stops CtrAggiornaStrato and the button updates from re-entering
        ' other handlers.
        m_eventoff = True
        If c_str.GriSelRig >= 0 Then
            c_tab0.Text = String.Format("Caratteristiche strato {0}", c_str.GriSelRig + 1)
        Else
            c_tab0.Text = "Nessuno strato selezionato"
        End If
        ' Delete and insert need a selected row. Up needs a row other than the first, and down
        ' needs a row before the last. Example: with 3 rows and row 2 selected, up is enabled and
        ' down is not.
        c_str_eli.Enabled = c_str.GriSelRig >= 0
        c_str_ins.Enabled = c_str.GriSelRig >= 0
        c_str_su.Enabled = c_str.GriSelRig > 0
        c_str_giu.Enabled = c_str.GriSelRig >= 0 AndAlso c_str.GriSelRig < c_str.GriNumRig - 1
        CtrAggiornaStrato()
        m_eventoff = False
        ' The drawing is redrawn after the flag is cleared, with the new selection to highlight.
        CtrDisegna(True)
        CtrCreaRelazioneWebCtr()
    End Sub
    Private Sub c_fal_ISGriTextChanging(ByVal sender As Object, ByVal e As CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_fal.ISGriTextChanging
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Select Case e.ICol
            Case 1 'Superficie
                ' Column 1 must stay strictly below the band's z0, column 3 must be positive, and
                ' column 5 may not be below z0. Refused edits leave the cell unchanged.
                If e.ValoreNumeroNuovo >= m_str.Falda(e.IRig).z0 Then
                    e.ConsentiModifica = False
                End If
            Case 3 'Imporzione
                If e.ValoreNumeroNuovo <= 0 Then
                    e.ConsentiModifica = False
                End If
            Case 5 'Fondo scavo
                If e.ValoreNumeroNuovo < m_str.Falda(e.IRig).z0 Then
                    e.ConsentiModifica = False
                End If
        End Select
        ' The redraw and report rebuild run on every changing event, including refused ones.
        CtrDisegna(False)
        CtrCreaRelazioneWebCtr()
    End Sub

#End Region

End Class
