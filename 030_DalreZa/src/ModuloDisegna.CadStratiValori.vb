' Draws a soil stratigraphy column on a CAD drawing and adds on-demand annotations to it: a
' translucent highlight over one layer, and value labels for pressures, CPT qc, SPT and DP
' readings at a chosen elevation. Each label routine works the same way. It activates one of the
' drawing layers that CadCreaLayer creates, builds a text style and writes the value beside the
' point. It then draws a grey dashed leader to the right of the column with the elevation text
' right-aligned against the leader's left end. StileRetinoStrato maps a stratum's hatch code to a
' tiled image. SalvaImmaginePrincipale builds a separate drawing at the configured scale, creates
' the layers, draws everything into it and saves it as a JPEG.
Imports IS_Esterni
Imports IS_Geotecnica
Imports IS_Risorse

Imports MideVan
Imports MideVan.Cad
Imports MideVan.G2d
Imports MideVan.Risorse
Imports System.Drawing.Drawing2D.GraphicsPath
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Partial Public Module ModuloDisegna


    ''' <summary>
    ''' Highlights stratum istr by redrawing the "Evidenzia" layer from scratch. With canc True the
    ''' layer is only emptied, which is how a previous highlight is removed.
    ''' </summary>
    Public Sub EvidenziaStrato(ByVal dis As ICadDisegno, istr As Integer, canc As Boolean)
        Dim nome As String
        Dim st As CadStileTratto
        Dim sr As CadStileRetino


        ' Column width in drawing units: half the total strata height, but never below 11. For
        ' example, a total height of 30 gives 15, and a total height of 10 gives 5, which is
        ' raised to 11. The same formula in every routine here keeps highlights and leaders
        ' aligned with the column.
        Dim dxb As Double = Max(11, StratiAltezzaTotale() / 2)


        dis.Livelli.Attiva("Evidenzia")
        ' The layer is emptied before anything is added, so at most one highlight exists at a
        ' time, whichever branch runs.
        dis.SvuotaLivelloAttivo()
        If Not canc Then
            st = dis.Stili.AggiungiStileTratto(gs_spebord, True)
            st.DimensioniStile = DimensioniStile.PuntiSuDisegnoStampato
            st.UsaRiempimento = True
            st.Riempimento.Tipo = CadDatiTinta.TipoRetino.Pieno
            'si simula il colore marcatore
            st.Riempimento.Colore = Color.Yellow
            'si crea lo stile del retino
            sr = dis.Stili.AggiungiStileRetino(True)
            sr.DimensioniStile = DimensioniStile.PuntiSuDisegnoStampato
            sr.UsaRiempimento = True
            sr.Riempimento.Tipo = CadDatiTinta.TipoRetino.Pieno
            'si simula il colore retino
            sr.Riempimento.Colore = Color.FromArgb(50, 255, 255, 102)

            ' The rectangle runs from x=0 to dxb and goes down from the stratum's top elevation by
            ' its thickness. For example, a top at -2 and a thickness of 3 give (0,-2), (dxb,-2),
            ' (dxb,-5), (0,-5).
            Dim po As New G2dPoligono(4)

            po.Vertice(0) = New G2dPunto(0, gs_quosup(istr))
            po.Vertice(1) = po.Vertice(0).Traslato(dxb, 0)
            po.Vertice(2) = po.Vertice(1).Traslato(0, -StratoAltezza(istr, gs_quosup(0)))
            po.Vertice(3) = po.Vertice(0).Traslato(0, -StratoAltezza(istr, gs_quosup(0)))
            ' The name embeds the stratum index between pipes, for example "|strato=3|", so the
            ' polygon can later be identified by the layer it covers.
            nome = "|strato=" & istr & "|"
            dis.AggiungiPoligono(po, nome, Color.FromArgb(50, 255, 255, 102))
        End If
    End Sub

    ''' <summary>
    ''' Labels one pressure at the elevation p.y. The flags are tested in order pn, sv, s1v and each
    ''' true one overwrites val and col, so if several are true the effective stress wins over the
    ''' total stress, which wins over the neutral pressure. If none is true, val stays 0 and col
    ''' stays the default Color.
    ''' </summary>
    Public Sub ScriviPressione(ByVal dis As ICadDisegno, p As G2dPunto, pn As Boolean, sv As Boolean, s1v As Boolean)
        Dim val As Double
        Dim pta, ptb As G2dPunto
        Dim st As CadStileTratto
        Dim stt As CadStileTesto
        Dim ali As G2d.Allineamento
        Dim col As Color
        Dim tk As Integer
        Dim tratto() As Single
        ' Leader positions below are fractions of this column width.
        Dim dxb As Double = Max(11, StratiAltezzaTotale() / 2)

        If pn Then
            ' Each value is computed in kPa terms and scaled by umis_tens_moltkPa into the unit
            ' named by umis_tens_scritta, which is appended to the text.
            val = CalcPressNeutra(p.y) * umis_tens_moltkPa
            col = gs_col_u
        End If

        If sv Then
            val = CalcTensTot(p.y) * umis_tens_moltkPa
            col = gs_col_sv
        End If

        If s1v Then
            val = CalcTensEff(p.y) * umis_tens_moltkPa
            col = gs_col_s1v
        End If


        'testo valore
        dis.Livelli.Attiva("ValPressioni")


        stt = dis.Stili.AggiungiStileTesto(gs_hpress, "Arial", True)
        stt.DimensioniStile = DimensioniStile.PuntiSuDisegnoStampato
        stt.UsaSfondo = False
        stt.UsaBordo = False
        dis.Stili.AttivaStileTesto(stt.Indice)
        ali = New G2d.Allineamento(AllinOriz.Sinistra, AllinVert.Centro)
        ' The value is left-aligned a quarter of gs_spediag to the right of the picked point and
        ' shown with three decimals.
        dis.AggiungiTesto(New G2dPunto(p.x + gs_spediag / 4, p.y), String.Format("{0:N3} " & umis_tens_scritta, val), 0, ali, "", col)

        tk = 2
        ' Two-element dash pattern: 0.5 on, 0.2 off.
        ReDim tratto(tk - 1)
        tratto(0) = 0.5
        tratto(1) = 0.2
        ' The leader sits outside the column at 1.2 to 1.5 times its width. For example, with dxb
        ' = 15 it runs from x = 18 to x = 22.5 at the label's elevation.
        pta = New G2dPunto(1.2 * dxb, p.y)
        ptb = New G2dPunto(1.5 * dxb, p.y)
        st = dis.Stili.AggiungiStileTratto(gs_spediag / 3, True)
        st.DimensioniStile = DimensioniStile.PuntiSuDisegnoStampato

        st.Tratto.Tratteggio = tratto
        st.UsaRiempimento = True
        st.Riempimento.Tipo = CadDatiTinta.TipoRetino.Pieno
        st.Riempimento.Colore = Color.Gray
        dis.AggiungiSegmento(pta, ptb, "", Color.Gray)

        'quota
        ali = New G2d.Allineamento(AllinOriz.Destra, AllinVert.Centro)
        ' Right-aligned at pta, the elevation text ends where the leader starts, so it lies
        ' between the column and the leader.
        dis.AggiungiTesto(pta, String.Format("{0:N2} m", p.y), 0, ali, "", Color.Gray)

    End Sub

    ''' <summary>
    ''' Labels the CPT tip resistance at elevation p.y. Nothing is drawn when p.y is outside the
    ''' tested depth range.
    ''' </summary>
    Public Sub ScriviValoreQc(ByVal dis As ICadDisegno, p As G2dPunto)
        Dim qc, mpa As Double
        Dim k As Integer
        Dim pta, ptb As G2dPunto
        Dim st As CadStileTratto
        Dim stt As CadStileTesto
        Dim ali As G2d.Allineamento
        Dim tk As Integer
        Dim tratto() As Single
        Dim dxb As Double = Max(11, StratiAltezzaTotale() / 2)

        ' gs_zcpt is read as going from the top reading (index 0) down to the deepest one. The
        ' check indexes gs_numcpt - 1, so it needs at least one reading.
        If p.y <= gs_zcpt(0) And p.y >= gs_zcpt(gs_numcpt - 1) Then

            ' TrovaQc fills k, qc and mpa for this elevation. Only qc is shown.
            TrovaQc(p.y, k, qc, mpa)

            dis.Livelli.Attiva("ValDatiProva")


            stt = dis.Stili.AggiungiStileTesto(gs_hdati, "Arial", True)
            stt.DimensioniStile = DimensioniStile.PuntiSuDisegnoStampato
            stt.UsaSfondo = False
            stt.UsaBordo = False
            dis.Stili.AttivaStileTesto(stt.Indice)
            ali = New G2d.Allineamento(AllinOriz.Sinistra, AllinVert.Centro)
            ' qc is scaled by umis_tens_moltMPa into the displayed stress unit and shown with two
            ' decimals, offset a third of gs_spedati right of the point.
            dis.AggiungiTesto(New G2dPunto(p.x + gs_spedati / 3, p.y), String.Format("{0:N2} " & umis_tens_scritta, qc * umis_tens_moltMPa), 0, ali, "", gs_col_dat)

            tk = 2
            ReDim tratto(tk - 1)
            tratto(0) = 0.5
            tratto(1) = 0.2
            Dim xa, xb As Double
            ' When the pressure diagram is shown, the leader moves further right, from 1.7 to 2
            ' column widths (25.5 to 30 for dxb = 15), so it does not overlap the diagram's leader
            ' band at 1.2 to 1.5.
            If gs_diagr_vis Then
                xa = 1.7 * dxb
                xb = 2 * dxb
            Else
                xa = 1.2 * dxb
                xb = 1.5 * dxb
            End If

            pta = New G2dPunto(xa, p.y)
            ptb = New G2dPunto(xb, p.y)
            st = dis.Stili.AggiungiStileTratto(gs_spedati / 2, True)
            st.DimensioniStile = DimensioniStile.PuntiSuDisegnoStampato

            st.Tratto.Tratteggio = tratto
            st.UsaRiempimento = True
            st.Riempimento.Tipo = CadDatiTinta.TipoRetino.Pieno
            st.Riempimento.Colore = Color.Gray
            dis.AggiungiSegmento(pta, ptb, "", Color.Gray)

            'quota
            ali = New G2d.Allineamento(AllinOriz.Destra, AllinVert.Centro)
            dis.AggiungiTesto(pta, String.Format("{0:N2} m", p.y), 0, ali, "", Color.Gray)
        End If
    End Sub

    ''' <summary>
    ''' Writes an SPT blow count and its elevation at height zspt. Unlike the other label routines,
    ''' it uses zspt rather than p.y and draws no dashed leader, only the two texts.
    ''' </summary>
    Public Sub ScriviValoreNspt(ByVal dis As ICadDisegno, p As G2dPunto, nspt As Double, zspt As Double)
        Dim pta, ptb As G2dPunto
        Dim ali As G2d.Allineamento
        Dim stt As CadStileTesto
        Dim dxb As Double = Max(11, StratiAltezzaTotale() / 2)


        Dim xa, xb As Double
        ' The same leader band as the CPT label, chosen by whether the diagram is visible.
        If gs_diagr_vis Then
            xa = 1.7 * dxb
            xb = 2 * dxb
        Else
            xa = 1.2 * dxb
            xb = 1.5 * dxb
        End If

        pta = New G2dPunto(xa, zspt)
        ptb = New G2dPunto(xb, zspt)

        dis.Livelli.Attiva("ValDatiProva")


        stt = dis.Stili.AggiungiStileTesto(gs_hdati, "Arial", True)
        stt.DimensioniStile = DimensioniStile.PuntiSuDisegnoStampato
        stt.UsaSfondo = False
        stt.UsaBordo = False
        dis.Stili.AttivaStileTesto(stt.Indice)
        ali = New G2d.Allineamento(AllinOriz.Sinistra, AllinVert.Base)
        ' The count has one decimal and is left-aligned on its baseline at the right end of the
        ' band. The elevation is right-aligned at the left end, so the empty band lies between the
        ' two texts.
        dis.AggiungiTesto(ptb, String.Format("{0:N1}", nspt), 0, ali, "", Color.Black)

        'quota
        stt = dis.Stili.AggiungiStileTesto(gs_hdati, "Arial", True)
        stt.DimensioniStile = DimensioniStile.PuntiSuDisegnoStampato
        stt.UsaSfondo = False
        stt.UsaBordo = False
        dis.Stili.AttivaStileTesto(stt.Indice)
        ali = New G2d.Allineamento(AllinOriz.Destra, AllinVert.Base)
        dis.AggiungiTesto(pta, String.Format("{0:N2} m", zspt), 0, ali, "", Color.Gray)

    End Sub
    ''' <summary>
    ''' Labels a dynamic penetrometer value at elevation p.y, using the same layout as the CPT
    ''' label: the value beside the point, a dashed grey leader, and the elevation text.
    ''' </summary>
    Public Sub ScriviValoreNdp(ByVal dis As ICadDisegno, p As G2dPunto)
        Dim pta, ptb, ptc As G2dPunto
        Dim tratto() As Single
        Dim tk As Integer
        Dim st As CadStileTratto
        Dim stt As CadStileTesto
        Dim ali As G2d.Allineamento
        Dim nspt, qdp As Double
        Dim dxb As Double = Max(11, StratiAltezzaTotale() / 2)
        Dim quota As Double

        quota = p.y

        ' The label shows whatever nspt holds after ModuleDP.CalcNdpQuota for this elevation. qdp
        ' is not drawn.
        ModuleDP.CalcNdpQuota(quota, nspt, qdp)


        dis.Livelli.Attiva("ValDatiProva")

        stt = dis.Stili.AggiungiStileTesto(gs_hdati, "Arial", True)
        stt.DimensioniStile = DimensioniStile.PuntiSuDisegnoStampato
        stt.UsaSfondo = False
        stt.UsaBordo = False
        dis.Stili.AttivaStileTesto(stt.Indice)
        ali = New G2d.Allineamento(AllinOriz.Sinistra, AllinVert.Centro)
        ptc = New G2dPunto(p.x + gs_spedati / 3, p.y)
        ' N0 rounds the value to a whole number, in the data colour gs_col_dat.
        dis.AggiungiTesto(ptc, String.Format("{0:N0}", nspt), 0, ali, "", gs_col_dat)


        Dim xa, xb As Double
        ' The leader moves right when the diagram is visible, as in ScriviValoreQc.
        If gs_diagr_vis Then
            xa = 1.7 * dxb
            xb = 2 * dxb
        Else
            xa = 1.2 * dxb
            xb = 1.5 * dxb
        End If

        pta = New G2dPunto(xa, p.y)
        ptb = New G2dPunto(xb, p.y)
        tk = 2
        ReDim tratto(tk - 1)
        tratto(0) = 0.5
        tratto(1) = 0.2

        st = dis.Stili.AggiungiStileTratto(gs_spedati / 2, True)
        st.DimensioniStile = DimensioniStile.PuntiSuDisegnoStampato

        st.Tratto.Tratteggio = tratto
        st.UsaRiempimento = True
        st.Riempimento.Tipo = CadDatiTinta.TipoRetino.Pieno
        st.Riempimento.Colore = Color.Gray
        dis.AggiungiSegmento(pta, ptb, "", Color.Gray)

        'quota
        ali = New G2d.Allineamento(AllinOriz.Destra, AllinVert.Centro)
        dis.AggiungiTesto(pta, String.Format("{0:N2} m", p.y), 0, ali, "", Color.Gray)

    End Sub
    ''' <summary>
    ''' Creates the seven named layers that the drawing routines activate by name. Each is set not
    ''' modifiable, not selectable and not trappable, so the user cannot edit or pick what is drawn
    ''' on them.
    ''' </summary>
    Public Sub CadCreaLayer(ByVal dis As ICadDisegno)

        '=== STRATI ===
        dis.Livelli.Crea("Strati")
        dis.Livelli.StatoModificabile("Strati") = False
        dis.Livelli.StatoSelezionabile("Strati") = False
        dis.Livelli.StatoIntrappolabile("Strati") = False
        '=== FALDA ===
        dis.Livelli.Crea("Falda")
        dis.Livelli.StatoModificabile("Falda") = False
        dis.Livelli.StatoSelezionabile("Falda") = False
        dis.Livelli.StatoIntrappolabile("Falda") = False

        '=== PRESSIONI ===
        dis.Livelli.Crea("Pressioni")
        dis.Livelli.StatoModificabile("Pressioni") = False
        dis.Livelli.StatoSelezionabile("Pressioni") = False
        dis.Livelli.StatoIntrappolabile("Pressioni") = False

        '=== DATIPROVA ===
        dis.Livelli.Crea("Datiprova")
        dis.Livelli.StatoModificabile("Datiprova") = False
        dis.Livelli.StatoSelezionabile("Datiprova") = False
        dis.Livelli.StatoIntrappolabile("Datiprova") = False

        '=== validazione ===
        dis.Livelli.Crea("ValPressioni")
        dis.Livelli.StatoModificabile("ValPressioni") = False
        dis.Livelli.StatoSelezionabile("ValPressioni") = False
        dis.Livelli.StatoIntrappolabile("ValPressioni") = False

        '=== datiprova ===
        dis.Livelli.Crea("ValDatiProva")
        dis.Livelli.StatoModificabile("ValDatiProva") = False
        dis.Livelli.StatoSelezionabile("ValDatiProva") = False
        dis.Livelli.StatoIntrappolabile("ValDatiProva") = False

        '=== evidenziazioni ===
        dis.Livelli.Crea("Evidenzia")
        dis.Livelli.StatoModificabile("Evidenzia") = False
        dis.Livelli.StatoSelezionabile("Evidenzia") = False
        dis.Livelli.StatoIntrappolabile("Evidenzia") = False

    End Sub

    ''' <summary>
    ''' Configures sre as a tiled-image fill chosen by the hatch code gs_punret(ind). Each code from
    ''' 0 to 63 picks one image and a tile scale. For example, code 7 gives Argilla at scale 0.2.
    ''' </summary>
    Public Sub StileRetinoStrato(ByVal ind As Integer, ByVal sre As CadStileRetino)
        sre.UsaRiempimento = True
        sre.Riempimento.Tipo = CadDatiTinta.TipoRetino.Personalizzato
        'metto comunque bianco per evitare che prenda il colore del retino vicino e 
        'mantenga il crollo sul disegno
        sre.Riempimento.Colore = Color.White

        Select Case gs_punret(ind)
            Case 0  'ghiaia
                sre.Riempimento.Piastrella = NomeImmagine.Ghiaia1
                sre.Riempimento.PiastrellaScala = 0.3
            Case 1  'sabbia
                sre.Riempimento.Piastrella = NomeImmagine.Limogl
                sre.Riempimento.PiastrellaScala = 0.25
            Case 2  'sabbia foglie alloro
                sre.Riempimento.Piastrella = NomeImmagine.SabbiaFoglie
                sre.Riempimento.PiastrellaScala = 0.3


            Case 3  'sabbiaghiaiosa
                sre.Riempimento.Piastrella = NomeImmagine.Ghioreliev
                sre.Riempimento.PiastrellaScala = 0.3
            Case 4  'sabbia
                sre.Riempimento.Piastrella = NomeImmagine.Sabbia
                sre.Riempimento.PiastrellaScala = 0.3
            Case 5  'sabbia volgare
                sre.Riempimento.Piastrella = NomeImmagine.Sabbiavolg
                sre.Riempimento.PiastrellaScala = 0.2
            Case 6  'limo
                sre.Riempimento.Piastrella = NomeImmagine.Limo
                sre.Riempimento.PiastrellaScala = 0.25
            Case 7  'argilla
                sre.Riempimento.Piastrella = NomeImmagine.Argilla
                sre.Riempimento.PiastrellaScala = 0.2
            Case 8  'detrito
                sre.Riempimento.Piastrella = NomeImmagine.detrito
                sre.Riempimento.PiastrellaScala = 0.4
            Case 9  'sabbia pietroso
                sre.Riempimento.Piastrella = NomeImmagine.Roccia
                sre.Riempimento.PiastrellaScala = 0.08
            Case 10  'pietra spacc
                sre.Riempimento.Piastrella = NomeImmagine.Pietra
                sre.Riempimento.PiastrellaScala = 0.3
            Case 11  'breccia
                sre.Riempimento.Piastrella = NomeImmagine.Breccia
                sre.Riempimento.PiastrellaScala = 0.3
            Case 12  'sass intemp
                sre.Riempimento.Piastrella = NomeImmagine.Sintemp
                sre.Riempimento.PiastrellaScala = 0.3
            Case 13  'scista
                sre.Riempimento.Piastrella = NomeImmagine.Scisto
                sre.Riempimento.PiastrellaScala = 0.3
            Case 14  'sassout
                sre.Riempimento.Piastrella = NomeImmagine.Sassout
                sre.Riempimento.PiastrellaScala = 0.15
            Case 15  'riporto
                sre.Riempimento.Piastrella = NomeImmagine.Riporto
                sre.Riempimento.PiastrellaScala = 0.3
            Case 16  'macadam
                sre.Riempimento.Piastrella = NomeImmagine.Macadam
                sre.Riempimento.PiastrellaScala = 0.3
            Case 17  'pietbas
                sre.Riempimento.Piastrella = NomeImmagine.Pietbas
                sre.Riempimento.PiastrellaScala = 0.3
            Case 18  'pietcal
                sre.Riempimento.Piastrella = NomeImmagine.Pietcal
                sre.Riempimento.PiastrellaScala = 0.3
            Case 19  'perm
                sre.Riempimento.Piastrella = NomeImmagine.Micascisti
                sre.Riempimento.PiastrellaScala = 0.3
            Case 20  'marna
                sre.Riempimento.Piastrella = NomeImmagine.Marna
                sre.Riempimento.PiastrellaScala = 0.3
            Case 21  'sbb
                sre.Riempimento.Piastrella = NomeImmagine.Sbb
                sre.Riempimento.PiastrellaScala = 0.25
            Case 22  'sbd
                sre.Riempimento.Piastrella = NomeImmagine.Sbd  'SABBIE DI DUNA 8
                sre.Riempimento.PiastrellaScala = 0.25
            Case 23  'sbf
                sre.Riempimento.Piastrella = NomeImmagine.Sbf  'SABBIE FINI 11
                sre.Riempimento.PiastrellaScala = 0.25
            Case 24  'sbm
                sre.Riempimento.Piastrella = NomeImmagine.Sbm ' SABBIE DI MARE 9
                sre.Riempimento.PiastrellaScala = 0.2
            Case 25  'sbv
                sre.Riempimento.Piastrella = NomeImmagine.Isp30
                sre.Riempimento.PiastrellaScala = 0.2
            Case 26  'acc
                sre.Riempimento.Piastrella = NomeImmagine.Brec
                sre.Riempimento.PiastrellaScala = 0.2
            Case 27  'pff
                sre.Riempimento.Piastrella = NomeImmagine.Pft
                sre.Riempimento.PiastrellaScala = 0.2
            Case 28  'pft
                sre.Riempimento.Piastrella = NomeImmagine.Pft30
                sre.Riempimento.PiastrellaScala = 0.2
            Case 29  'pline
                sre.Riempimento.Piastrella = NomeImmagine.Planostr
                sre.Riempimento.PiastrellaScala = 0.2
            Case 30  'pmass
                sre.Riempimento.Piastrella = NomeImmagine.Muri1
                sre.Riempimento.PiastrellaScala = 0.2
            Case 31  'pmlit
                sre.Riempimento.Piastrella = NomeImmagine.Muri2
                sre.Riempimento.PiastrellaScala = 0.2
            Case 32  'sbg
                sre.Riempimento.Piastrella = NomeImmagine.Sbg100
                sre.Riempimento.PiastrellaScala = 0.3
            Case 33  'sminu
                sre.Riempimento.Piastrella = NomeImmagine.Sminu
                sre.Riempimento.PiastrellaScala = 0.15
            Case 34  'sabbie loessiche
                sre.Riempimento.Piastrella = NomeImmagine.Psabbiecementatenew
                sre.Riempimento.PiastrellaScala = 0.25
            Case 35  'ctoss
                sre.Riempimento.Piastrella = NomeImmagine.Ctoss
                sre.Riempimento.PiastrellaScala = 0.25
            Case 36  't3
                sre.Riempimento.Piastrella = NomeImmagine.T3
                sre.Riempimento.PiastrellaScala = 0.4
            Case 37  't4
                sre.Riempimento.Piastrella = NomeImmagine.T4
                sre.Riempimento.PiastrellaScala = 0.3
            Case 38  't5
                sre.Riempimento.Piastrella = NomeImmagine.T5
                sre.Riempimento.PiastrellaScala = 0.3
            Case 39  'Bitum_Graniglia
                sre.Riempimento.Piastrella = NomeImmagine.Bitum_Graniglia
                sre.Riempimento.PiastrellaScala = 0.3
            Case 40  'muri_mattoni
                sre.Riempimento.Piastrella = NomeImmagine.Muri_Mattoni
                sre.Riempimento.PiastrellaScala = 0.3
            Case 41  'muri_mattoni_orizzontali
                sre.Riempimento.Piastrella = NomeImmagine.muri_mattoni_orizzontali
                sre.Riempimento.PiastrellaScala = 0.3
            Case 42  'muri_pietre_rotonde
                sre.Riempimento.Piastrella = NomeImmagine.muri_pietre_rotonde
                sre.Riempimento.PiastrellaScala = 0.3
            Case 43  'muri_pietra_rotonda
                sre.Riempimento.Piastrella = NomeImmagine.muri_pietrerotonde
                sre.Riempimento.PiastrellaScala = 0.3
            Case 44  'muri_quadratini
                sre.Riempimento.Piastrella = NomeImmagine.muri_quadratini
                sre.Riempimento.PiastrellaScala = 0.3
            Case 45  'muri_pietre_angolari
                sre.Riempimento.Piastrella = NomeImmagine.muri_pietre_angolari
                sre.Riempimento.PiastrellaScala = 0.3
            Case 46  'Bitume_2
                sre.Riempimento.Piastrella = NomeImmagine.Bitume_2
                sre.Riempimento.PiastrellaScala = 0.3
            Case 47  'roccia_ab_5
                sre.Riempimento.Piastrella = NomeImmagine.roccia_ab_5
                sre.Riempimento.PiastrellaScala = 0.25
            Case 48  'forra_zigzag
                sre.Riempimento.Piastrella = NomeImmagine.roccia_forra1
                sre.Riempimento.PiastrellaScala = 0.3
            Case 49  'roccia_fascia
                sre.Riempimento.Piastrella = NomeImmagine.roccia_forra2
                sre.Riempimento.PiastrellaScala = 0.3
            Case 50  'roccia_fascia
                sre.Riempimento.Piastrella = NomeImmagine.roccia_p11
                sre.Riempimento.PiastrellaScala = 0.3
            Case 51  'roccia_fascia
                sre.Riempimento.Piastrella = NomeImmagine.roccia_p2_verde
                sre.Riempimento.PiastrellaScala = 0.25
            Case 52  'roccia_fascia
                sre.Riempimento.Piastrella = NomeImmagine.roccia_p3_verde
                sre.Riempimento.PiastrellaScala = 0.25
            Case 53  'roccia_rettangoli
                sre.Riempimento.Piastrella = NomeImmagine.roccia_p4_verde
                sre.Riempimento.PiastrellaScala = 0.2
            Case 54  'roccia_zigzag
                sre.Riempimento.Piastrella = NomeImmagine.roccia_p5_verde
                sre.Riempimento.PiastrellaScala = 0.25
            Case 55  'roccia_trapezi
                sre.Riempimento.Piastrella = NomeImmagine.roccia_p6_verde
                sre.Riempimento.PiastrellaScala = 0.3
            Case 56  'Terre_rinforzate
                sre.Riempimento.Piastrella = NomeImmagine.Terre_rinforzate
                sre.Riempimento.PiastrellaScala = 0.3
            Case 57  'argilla_scura
                sre.Riempimento.Piastrella = NomeImmagine.argilla_scura
                sre.Riempimento.PiastrellaScala = 0.25
            Case 58  'roccia_lignite
                sre.Riempimento.Piastrella = NomeImmagine.Lignite
                sre.Riempimento.PiastrellaScala = 0.3
            Case 59  'lapide_calc_new
                sre.Riempimento.Piastrella = NomeImmagine.lapide_calc_new1
                sre.Riempimento.PiastrellaScala = 0.3
            Case 60  'lapide_dolo_new
                sre.Riempimento.Piastrella = NomeImmagine.lapide_dolo_new1
                sre.Riempimento.PiastrellaScala = 0.3
            Case 61  'AnIdrite
                sre.Riempimento.Piastrella = NomeImmagine.AnIdrite
                sre.Riempimento.PiastrellaScala = 0.2
            Case 62  'Filoni1
                sre.Riempimento.Piastrella = NomeImmagine.Filoni1
                sre.Riempimento.PiastrellaScala = 0.25
            Case 63  'Ghiaia1A20R
                sre.Riempimento.Piastrella = NomeImmagine.Ghiaia1A20R
                sre.Riempimento.PiastrellaScala = 0.25

            ' Any code outside 0 to 63, including negative ones, gives a solid fill with an empty
            ' motif, coloured by the white set above.
            Case Else
                'colore
                sre.Riempimento.Tipo = CadDatiTinta.TipoRetino.Solidale
                sre.Riempimento.MotivoStile = CadDatiTinta.StileMotivo.Vuoto
        End Select

    End Sub

    ''' <summary>
    ''' Renders the full drawing to a JPEG file at path nf without using the on-screen drawing: a
    ''' new CadDisegno is built here.
    ''' </summary>
    Public Sub SalvaImmaginePrincipale(ByVal nf As String)
        Dim dis As New CadDisegno


        ' Maps the configured stratigraphy scale to the drawing scale, in centimetres. Any value
        ' not listed falls back to 1:100, the same as the unoacento case.
        If gs_scala_strat = Scala.unoacento Then
            dis.ImpostaScala(DimensioniReali.Centimetro, RapportoScala.Un_A_100)
        ElseIf gs_scala_strat = Scala.unoacinquanta Then
            dis.ImpostaScala(DimensioniReali.Centimetro, RapportoScala.Un_A_50)
        ElseIf gs_scala_strat = Scala.unoacinquecento Then
            dis.ImpostaScala(DimensioniReali.Centimetro, RapportoScala.Un_A_500)
        ElseIf gs_scala_strat = Scala.unoadieci Then
            dis.ImpostaScala(DimensioniReali.Centimetro, RapportoScala.Un_A_10)
        ElseIf gs_scala_strat = Scala.unoaduecento Then
            dis.ImpostaScala(DimensioniReali.Centimetro, RapportoScala.Un_A_200)
        ElseIf gs_scala_strat = Scala.unoamille Then
            dis.ImpostaScala(DimensioniReali.Centimetro, RapportoScala.Un_A_1000)
        ElseIf gs_scala_strat = Scala.unoaventi Then
            dis.ImpostaScala(DimensioniReali.Centimetro, RapportoScala.Un_A_20)
        Else
            dis.ImpostaScala(DimensioniReali.Centimetro, RapportoScala.Un_A_100)
        End If

        ' Layers are created before drawing, because DisegnaTutto writes into the same named
        ' layers the routines above activate.
        CadCreaLayer(dis)
        DisegnaTutto(dis, True)
        Dim bmp As Image
        bmp = MideVan.Cad.ImmagineBitmap(dis, 600)
        ' The bitmap is disposed in Finally, so it is released even when Save throws, for example
        ' on an unwritable path.
        Try
            bmp.Save(nf, ImageFormat.Jpeg)
        Finally
            bmp.Dispose()
        End Try
    End Sub

End Module
