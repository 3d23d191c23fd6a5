Imports MideVan
Imports System.IO

'-----------------------------------------------------------
' Relazione di calcolo
'-----------------------------------------------------------
Partial Module ModuloRelazione

    ''' <summary>Parti della relazione scelte nel dialogo Relazione.</summary>
    Public rel_immagini As Boolean = True
    ''' <summary>
    ''' When False, CreaRelazione leaves out the whole section with the slice table of the critical
    ''' surface and its image.
    ''' </summary>
    Public rel_strisce As Boolean = True
    ''' <summary>
    ''' When False, the Interventi section is skipped even if works are active and placed.
    ''' </summary>
    Public rel_interventi As Boolean = True

    ' Immagine salvata in un file temporaneo dalla routine salva e inserita larga bcm centimetri.
    Private Sub InserisciImmagine(ByVal rl As RelRelazione, ByVal salva As Action(Of String), ByVal bcm As Single, ByVal didascalia As String)
        ' GetTempFileName creates an empty file with a unique name and returns its path, so salva
        ' writes into a file that already exists.
        Dim nf As String = Path.GetTempFileName()
        salva(nf)
        ' The image is read as JPEG and sized to an exact base of bcm centimetres. It receives rl
        ' at construction and is not added anywhere else in this routine.
        Dim img As New RelEImmagine(nf, RelImmagine.RelImgFormato.Jpeg, RelStileImm.RelDimImmagine.BaseEsatta, bcm, 0, rl)
        ' Callers pass String.Empty for the header and the intervention images, so those get no
        ' caption.
        If Not String.IsNullOrEmpty(didascalia) Then img.DidInserisci(didascalia)
    End Sub

    ''' <summary>
    ''' Each text is inserted in turn into the same paragraph, so the ParamArray pieces form one
    ''' paragraph. Paragrafo(rl, "") gives an empty paragraph.
    ''' </summary>
    Private Sub Paragrafo(ByVal rl As RelRelazione, ByVal ParamArray testi() As String)
        Dim par As New RelEParagrafo(rl)
        For Each t As String In testi
            par.Inserisci(t)
        Next
    End Sub

    ' Riga di tabella con i testi dati; con intestazione in grigio.
    Private Sub Riga(ByVal tab As RelETabella, ByVal intestazione As Boolean, ByVal ParamArray testi() As String)
        ' Each text becomes one cell, in order. A header cell gets its own style from StileCrea
        ' before its background is set.
        Dim rig As New RelTabRiga(tab)
        For Each t As String In testi
            Dim cel As New RelTabCella(rig)
            If intestazione Then
                cel.StileCrea()
                cel.Stile.SfoColore = Color.LightGray
            End If
            cel.Inserisci(t)
        Next
    End Sub

    ''' <summary>
    ''' Relazione di calcolo del pendio: normativa, geometria e terreni, falda, carichi e sisma,
    ''' interventi, superfici di scivolamento, fattori di sicurezza minimi di ogni metodo e strisce
    ''' della superficie critica del metodo mostrato.
    ''' </summary>
    Public Function CreaRelazione() As RelRelazione
        ' The report is built top to bottom in a fixed order: header, project data, standard,
        ' geometry, water table and loads, works, surfaces, safety factors, and the critical
        ' slices.
        Dim rl As New RelRelazione
        Dim i As Integer

        ' Level 1 is used only for the main title; sections use level 2 and each work type level
        ' 3.
        If rel_immagini Then InserisciImmagine(rl, Sub(nf) SalvaDisegnoIntestazione(nf, 800), 16, String.Empty)
        Dim tit As New RelETitolo("Relazione di calcolo della stabilità del pendio", 1, rl)
        Paragrafo(rl, "Progetto: " & Path.GetFileName(g_dp.NomeFile) & ".")
        ' Each pair is a label and its value. A value that is empty or Nothing prints no line; for
        ' example, an empty gp_commit leaves out the Committente line.
        For Each d As String() In New String()() {New String() {"Titolo", gp_titolo}, New String() {"Committente", gp_commit}, _
                                                  New String() {"Località", gp_locali}, New String() {"Progettista", gp_proget}}
            If Not String.IsNullOrEmpty(d(1)) Then Paragrafo(rl, d(0) & ": " & d(1) & ".")
        Next
        Paragrafo(rl, "La stabilità del pendio è verificata con i metodi dell'equilibrio limite globale: la massa di terreno ", _
                  "sopra una superficie di scivolamento è divisa in strisce verticali e il fattore di sicurezza è il rapporto ", _
                  "tra la resistenza al taglio disponibile e quella mobilitata lungo la superficie.")

        ' normativa
        Dim sez As New RelETitolo("Normativa", 2, rl)
        ' Any value other than the three named standards falls to the text for no standard.
        Select Case gp_norma
            Case Norma.dm88
                Paragrafo(rl, "D.M. 11/03/1988 e D.M. 16/01/1996: parametri caratteristici, fattore di sicurezza minimo 1.30.")
            Case Norma.ec7
                Paragrafo(rl, "Eurocodice 7 e Ordinanza 3274: coefficienti parziali M2 sui parametri del terreno (1.25 su tan φ' e c', ", _
                          "1.40 su cu), 1.30 sulle azioni variabili; fattore di sicurezza minimo 1.00.")
            Case Norma.ntc08
                Paragrafo(rl, "Norme Tecniche per le Costruzioni 2008, approccio 1 combinazione 2 (A2+M2+R2): coefficienti parziali ", _
                          "1.25 su tan φ' e c', 1.40 su cu, 1.30 sulle azioni variabili; γR = 1.10.")
            Case Else
                Paragrafo(rl, "Nessuna normativa: parametri caratteristici.")
        End Select

        ' geometria e terreni
        sez = New RelETitolo("Geometria e terreni", 2, rl)
        Dim tab As New RelETabella(rl)
        Riga(tab, True, "Strato", "Terreno", "Vertici", "Area [m2]")
        For i = 0 To gp_numstra - 1
            ' An unnamed layer is labelled by its position, so index 0 prints "Strato 1". Math.Abs
            ' makes the area positive whatever sign Area returns.
            Riga(tab, False, If(String.IsNullOrEmpty(gp_nomstr(i)), "Strato " & (i + 1), gp_nomstr(i)), gp_nomter(gp_terstr(i)), _
                 CStr(gp_punstr(i)), String.Format("{0:N2}", Math.Abs(CreaPoligonoDelloStrato(i).Area())))
        Next
        ' The empty paragraph separates the layer table from the soil table.
        Paragrafo(rl, "")
        tab = New RelETabella(rl)
        Riga(tab, True, "Terreno", "γ [kN/m3]", "γsat [kN/m3]", "c' [kPa]", "φ' [°]", "cu [kPa]", "Condizione")
        For i = 0 To gp_numter - 1
            Riga(tab, False, gp_nomter(i), String.Format("{0:N2}", gp_gamter(i)), String.Format("{0:N2}", gp_gamsat(i)), String.Format("{0:N2}", gp_coeter(i)), _
                 String.Format("{0:N2}", gp_fiater(i)), String.Format("{0:N2}", gp_cunter(i)), If(gp_nondre(i), "non drenata", "drenata"))
        Next
        If rel_immagini Then InserisciImmagine(rl, AddressOf SalvaImmagineCiccia, 16, "Sezione del pendio")

        ' falda, carichi e sisma
        sez = New RelETitolo("Falda, carichi e sisma", 2, rl)
        ' The water table is described only when it is active and has at least 3 points.
        If gp_npfalda >= 3 AndAlso gp_attfal Then
            Paragrafo(rl, String.Format("La falda occupa un'area di {0:N2} m2 della sezione; la pressione neutra è idrostatica sotto la sua superficie.", _
                                        Math.Abs(CreaPoligonoDellaFalda().Area())))
        Else
            Paragrafo(rl, "La falda non è considerata nei calcoli.")
        End If
        ' The load table is written only when loads are active and at least one load is enabled.
        ' Disabled loads are also skipped row by row.
        If gp_attcar AndAlso Enumerable.Range(0, gp_numcar).Any(Function(k) gp_caratt(k)) Then
            tab = New RelETabella(rl)
            Riga(tab, True, "Carico", "Tipo", "Da x [m]", "A x [m]", "Intensità", "Durata")
            For k As Integer = 0 To gp_numcar - 1
                If Not gp_caratt(k) Then Continue For
                ' Type 0 is labelled as concentrated and every other type as distributed. The
                ' intensity column shows the start and end values, for example "10.00 - 12.00".
                Riga(tab, False, gp_nomcar(k), If(gp_tipcar(k) = 0, "concentrato [kN/m]", "distribuito [kPa]"), String.Format("{0:N2}", gp_xinizi(k)), _
                     String.Format("{0:N2}", gp_xfinal(k)), String.Format("{0:N2} - {1:N2}", gp_qinizi(k), gp_qfinal(k)), _
                     If(gp_durcar(k) = DurataCarico.permanente, "permanente", "variabile"))
            Next
        Else
            Paragrafo(rl, "Nessun carico è considerato nei calcoli.")
        End If
        If gp_attsis Then
            Paragrafo(rl, String.Format("Azione sismica pseudostatica: kh = {0:N3}, kv = {1:N3}.", gp_kh, gp_kv))
        Else
            Paragrafo(rl, "L'azione sismica non è considerata nei calcoli.")
        End If

        ' interventi
        If rel_interventi AndAlso gp_attint AndAlso (gp_ntir > 0 OrElse gp_npal > 0 OrElse gp_nter > 0 OrElse gp_nmur > 0) Then
            sez = New RelETitolo("Interventi", 2, rl)
            ' A tie-rod type gets a subsection only if at least one placed tie-rod uses it.
            For t As Integer = 0 To gp_numtti - 1
                If Not Enumerable.Range(0, gp_ntir).Any(Function(k) gp_puntir(k) = t) Then Continue For
                sez = New RelETitolo(gp_tirnom(t), 3, rl)
                Paragrafo(rl, String.Format("Tiro {0:N1} kN, interasse {1:N2} m, lunghezza libera {2:N2} m, bulbo lungo {3:N2} m di diametro {4:N2} m.", _
                                            gp_tirtir(t), gp_tirint(t), gp_tirlib(t), gp_tirbul(t), gp_tirdia(t)))
                ' The lambda gets its own per-iteration copy of the type index.
                Dim tt As Integer = t
                If rel_immagini Then InserisciImmagine(rl, Sub(nf) SalvaImmagineTirante(nf, tt), 8, String.Empty)
                RelazioneTirante(t, rl)
            Next
            For t As Integer = 0 To gp_numtpa - 1
                Dim tt As Integer = t
                ' FindIndex searches the whole gp_punpal array. A hit at or beyond gp_npal is not
                ' a placed pile and is rejected on the next line.
                Dim k0 As Integer = Array.FindIndex(gp_punpal, Function(v) v = tt)
                If k0 < 0 OrElse k0 >= gp_npal Then Continue For
                sez = New RelETitolo(gp_palnom(t), 3, rl)
                Paragrafo(rl, String.Format("Pali lunghi {0:N2} m, diametro {1:N2} m, interasse {2:N2} m.", gp_pallun(t), gp_paldia(t), gp_palint(t)))
                If rel_immagini Then InserisciImmagine(rl, Sub(nf) SalvaImmaginePalificata(nf, tt), 8, String.Empty)
                ' The head height of the first placed pile row of this type is passed on.
                RelazionePalificata(t, gp_ypal(k0), rl)
            Next
            For t As Integer = 0 To gp_numtte - 1
                Dim tt As Integer = t
                If Not Enumerable.Range(0, gp_nter).Any(Function(k) gp_punter(k) = tt) Then Continue For
                sez = New RelETitolo(gp_ternom(t), 3, rl)
                If rel_immagini Then InserisciImmagine(rl, Sub(nf) SalvaImmagineTerraRinf(nf, tt), 8, String.Empty)
                RelazioneTerraRinf(t, rl)
            Next
            ' Walls get only their dimensions and a drawing; no check is reported for them here.
            For t As Integer = 0 To gp_numtmu - 1
                Dim tt As Integer = t
                If Not Enumerable.Range(0, gp_nmur).Any(Function(k) gp_punmur(k) = tt) Then Continue For
                sez = New RelETitolo(gp_murnom(t), 3, rl)
                Paragrafo(rl, String.Format("Muro alto {0:N2} m, base {1:N2} m, testa {2:N2} m, peso di volume {3:N1} kN/m3.", _
                                            gp_muralt(t), gp_murbas(t), gp_murtes(t), gp_murgam(t)))
                If rel_immagini Then InserisciImmagine(rl, Sub(nf) SalvaImmagineMuro(nf, tt), 6, String.Empty)
            Next
        End If

        ' superfici
        sez = New RelETitolo("Superfici di scivolamento", 2, rl)
        If gp_suprot = SuperficiRottura.circolare Then
            Paragrafo(rl, String.Format("Superfici circolari: {0} superfici da {1} centri, {2} strisce per superficie.", gp_nsuptot, gp_ncentri, gp_nstrisce))
        Else
            Paragrafo(rl, String.Format("Superfici di forma generica: {0} superfici, {1} strisce per superficie.", gp_nsuper, gp_nstrisce))
        End If
        If rel_immagini Then InserisciImmagine(rl, AddressOf SalvaImmagineSuperfici, 16, "Superfici generate")

        ' risultati
        sez = New RelETitolo("Fattori di sicurezza", 2, rl)
        Dim txt1, txt2 As String
        txt1 = "" : txt2 = ""
        ' TestoAttiviNeiCalcoli fills both strings, which become one paragraph.
        TestoAttiviNeiCalcoli(txt1, txt2)
        Paragrafo(rl, txt1, txt2)
        tab = New RelETabella(rl)
        Riga(tab, True, "Metodo", "Fs minimo", "Centro (x; y) [m]", "Raggio [m]", "Verifica (Fs minimo " & FsMinimoNorma.ToString("N2") & ")")
        For Each m As MetodiStrisce In MetodiScelti()
            Dim isup, icen As Integer
            ' MinimoMetodo returns the lowest Fs of method m and fills isup and icen with the
            ' surface and centre that give it.
            Dim fs As Double = MinimoMetodo(m, isup, icen)
            Dim cen As String = "-", rag As String = "-"
            ' Centre and radius are filled only for circular surfaces with a computed Fs;
            ' otherwise the cells keep "-".
            If gp_suprot = SuperficiRottura.circolare AndAlso fs < FS_NONCALCOLATO Then
                cen = String.Format("({0:N2}; {1:N2})", gp_xcentro(icen), gp_ycentro(icen))
                rag = String.Format("{0:N2}", gp_ragsup(isup, icen))
            End If
            ' The check passes only when Fs was computed and reaches FsMinimoNorma. With a minimum
            ' of 1.30, an Fs of 1.250 prints "non soddisfatta". An uncomputed Fs prints "non
            ' calcolato" and also fails.
            Riga(tab, False, NomeMetodo(m), If(fs < FS_NONCALCOLATO, String.Format("{0:N3}", fs), "non calcolato"), cen, rag, _
                 If(fs >= FsMinimoNorma() AndAlso fs < FS_NONCALCOLATO, "soddisfatta", "non soddisfatta"))
            If rel_immagini Then
                Dim mm As MetodiStrisce = m
                InserisciImmagine(rl, Sub(nf) SalvaImmagineSuperficiFs(nf, mm), 14, "Superfici secondo il fattore di sicurezza: " & NomeMetodo(m))
            End If
        Next
        ' The comparison image is added only when gp_nfs is between 2 and 9.
        If rel_immagini AndAlso gp_nfs >= 2 AndAlso gp_nfs <= 9 Then InserisciImmagine(rl, AddressOf SalvaConfrontoFs, 14, "Confronto dei metodi")

        ' strisce della superficie critica del metodo mostrato
        If rel_strisce Then
            Dim isup, icen As Integer
            ' Only the method currently shown, gp_metodo, gets its slices listed.
            Dim fs As Double = MinimoMetodo(gp_metodo, isup, icen)
            If fs < FS_NONCALCOLATO Then
                sez = New RelETitolo("Strisce della superficie critica (" & NomeMetodo(gp_metodo) & ")", 2, rl)
                ' This recomputes the critical surface and fills the gp_st* and gp_xpalet arrays
                ' read by the table below, so it must run first. For circular surfaces the centre
                ' is passed before the surface.
                If gp_suprot = SuperficiRottura.circolare Then CalcolaTutti(icen, isup) Else CalcolaTuttiSupGen(isup)
                tab = New RelETabella(rl)
                Riga(tab, True, "Striscia", "x [m]", "b [m]", "α [°]", "W [kN/m]", "u [kPa]", "c [kPa]", "φ [°]", "σ' [kPa]", "τ [kPa]")
                ' gp_numpal boundaries give gp_numpal - 1 slices. The x column is the midpoint of
                ' the two boundaries: 2.0 and 3.0 give 2.50.
                For k As Integer = 0 To gp_numpal - 2
                    ' The σ' column is derived as total stress minus pore pressure, gp_stsig -
                    ' gp_stu.
                    Riga(tab, False, CStr(k + 1), String.Format("{0:N2}", 0.5 * (gp_xpalet(k) + gp_xpalet(k + 1))), String.Format("{0:N2}", gp_stb(k)), _
                         String.Format("{0:N1}", gp_stalfa(k)), String.Format("{0:N1}", gp_stpeso(k)), String.Format("{0:N1}", gp_stu(k)), _
                         String.Format("{0:N1}", gp_stc(k)), String.Format("{0:N1}", gp_stfi(k)), String.Format("{0:N1}", gp_stsig(k) - gp_stu(k)), _
                         String.Format("{0:N1}", gp_sttau(k)))
                Next
                If rel_immagini Then
                    ' The indices are copied into locals for the lambda.
                    Dim c0 As Integer = icen, s0 As Integer = isup
                    InserisciImmagine(rl, Sub(nf) SalvaImmagineStrisce(nf, c0, s0), 16, "Strisce della superficie critica")
                End If
            End If
        End If
        Return rl
    End Function

    ''' <summary>
    ''' Intestazione della relazione larga pag_lar millimetri: il logo e il titolo del programma.
    ''' </summary>
    Public Sub DisegnaIntestazione(ByVal g As Graphics, Optional ByVal pag_lar As Single = 171)
        ' Page units are millimetres at scale 1, so every size below is in millimetres.
        g.PageUnit = GraphicsUnit.Millimeter
        g.PageScale = 1
        Dim rlogo As New RectangleF(0, 0, 30, 30)
        ' The title box starts 2 mm right of the 30 mm logo. With pag_lar 171 it is 171 - 30 - 4 =
        ' 137 mm wide, from 32 to 169, leaving 2 mm at the right.
        Dim rintest As New RectangleF(rlogo.Right + 2, rlogo.Top, pag_lar - rlogo.Width - 4, rlogo.Height)
        Using pn As New Pen(Color.Black, 0.2)
            g.DrawRectangle(pn, rlogo.Left, rlogo.Top, rlogo.Width, rlogo.Height)
            g.DrawRectangle(pn, rintest.Left, rintest.Top, rintest.Width, rintest.Height)
        End Using
        ' If the logo cannot be loaded or drawn, the exception is swallowed and only the framed
        ' title remains.
        Try
            Using logo As Image = LogoOmniaPiccolo()
                g.DrawImage(logo, rlogo)
            End Using
        Catch ex As Exception
            ' senza il logo l'intestazione resta con il solo titolo
        End Try
        ' The font height is one fifth of the box height: 30 / 5 = 6 mm for each of the two title
        ' lines.
        Using ft As New Font("Arial", rintest.Height / 5, FontStyle.Bold, GraphicsUnit.Millimeter)
            ' The text is centred both horizontally and vertically inside the box.
            Dim sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
            g.DrawString(g_dp.TitoloProg & vbCrLf & "Stabilità dei pendii", ft, Brushes.Black, rintest, sf)
        End Using
    End Sub

End Module
