' Renders images and one table for the structural report of a retaining structure, each image
' built the same way: create a CadDisegno, set its scale, activate named layers before each group
' of elements, call the Disegni drawing routines, then rasterize with Cad.ImmagineBitmap and save
' a JPEG to the given path. Most routines read module-level ESG1_*, RIS_*, CAS1_* and opz_* state
' rather than parameters, so that state must be filled before they are called. The plan and
' elevation images temporarily force ESG1_intmod_nv and restore it afterwards. The Function
' variants return False when the analysis they depend on yields nothing to draw.
Imports System.Drawing.Imaging
Imports p_calsez.pfd_classePrincipale
Imports p_calsez.materialiCA08_funzioniedati
Imports MideVan.EstPCalSez
Imports MideVan


Namespace TorreVik
Partial Module Relazione

    ''' <summary>
    ''' Appends to rl a table of required reinforcement per level: two gray header rows, then one
    ''' data row per level with its height, required area and the bar count for each diameter from Ø
    ''' 14 to Ø 26. Cells attach themselves to the row passed to their constructor, and rows to the
    ''' table, so the order of construction is the column order.
    ''' </summary>
    Sub Cap_AreaRichiesta(ByVal rl As RelRelazione, ByVal lc As String)
        'nel caso di armatura multipla, questa potrebbe essere data da una comb. diversa!!
        Dim opz_dis As New OpzioniDisegno

        Dim s_testo8 = New RelStileTes() : s_testo8.CarAltezza = 8
        Dim s_testo_m = New RelStileTes()
        Dim s_testo_h = New RelStileTes()
        Dim s_testo_d = New RelStileTes() : s_testo_d.Corsivo = True
        Dim s_testo_g = New RelStileTes() : s_testo_g.Corsivo = True
        Dim s_testo_igp = New RelStileTes() : s_testo_igp.CarColore = Color.Green
        Dim s_testo_irp = New RelStileTes() : s_testo_irp.CarColore = Color.Red
        Dim s_testo_ig = New RelStileTes() : s_testo_ig.CarColore = Color.Green
        Dim s_testo_ir = New RelStileTes() : s_testo_ir.CarColore = Color.Red

        Dim u = UMisConvenzioni.Predefinito
        Dim oz = UMis.OpzTesto.Predefinito


        ' The table, row and cell are linked through their constructors; tbc and tbr are
        ' reassigned for each new cell and row and never added explicitly.
        Dim tabb As RelETabella = New RelETabella(rl)
        Dim tbr As RelTabRiga = New RelTabRiga(tabb)
        Dim tbc As RelTabCella = New RelTabCella(tbr)

        'prima riga
        tbc.Inserisci(lin_txt_("quota", "level", lc), s_testo_h)
        ' Header cells call StileCrea before touching Stile, switch off RigaInf and set a light
        ' gray fill; data cells never call StileCrea and keep the default cell look.
        tbc.StileCrea()
        tbc.Stile.RigaInf = False
        tbc.Stile.SfoColore = Color.LightGray
        tbc = New RelTabCella(tbr)
        tbc.Inserisci(lin_txt_("area", "area", lc), s_testo_h)
        tbc.StileCrea()
        tbc.Stile.RigaInf = False
        tbc.Stile.SfoColore = Color.LightGray
        tbc = New RelTabCella(tbr)
        tbc.Inserisci("-", s_testo_h)
        tbc.StileCrea()
        tbc.Stile.RigaInf = False
        tbc.Stile.SfoColore = Color.LightGray
        tbc = New RelTabCella(tbr)
        tbc.Inserisci(" Ø 14", s_testo_h)
        tbc.StileCrea()
        tbc.Stile.RigaInf = False
        tbc.Stile.SfoColore = Color.LightGray
        tbc = New RelTabCella(tbr)
        tbc.Inserisci(" Ø 16", s_testo_h)
        tbc.StileCrea()
        tbc.Stile.RigaInf = False
        tbc.Stile.SfoColore = Color.LightGray
        tbc = New RelTabCella(tbr)
        tbc.Inserisci(" Ø 18", s_testo_h)
        tbc.StileCrea()
        tbc.Stile.RigaInf = False
        tbc.Stile.SfoColore = Color.LightGray
        tbc = New RelTabCella(tbr)
        tbc.Inserisci(" Ø 20", s_testo_h)
        tbc.StileCrea()
        tbc.Stile.RigaInf = False
        tbc.Stile.SfoColore = Color.LightGray
        tbc = New RelTabCella(tbr)
        tbc.Inserisci(" Ø 22", s_testo_h)
        tbc.StileCrea()
        tbc.Stile.RigaInf = False
        tbc.Stile.SfoColore = Color.LightGray
        tbc = New RelTabCella(tbr)
        tbc.Inserisci(" Ø 24", s_testo_h)
        tbc.StileCrea()
        tbc.Stile.RigaInf = False
        tbc.Stile.SfoColore = Color.LightGray
        tbc = New RelTabCella(tbr)
        tbc.Inserisci(" Ø 26", s_testo_h)
        tbc.StileCrea()
        tbc.Stile.RigaInf = False
        tbc.Stile.SfoColore = Color.LightGray
        'seconda riga
        tbr = New RelTabRiga(tabb)
        tbc = New RelTabCella(tbr)
        tbc.Inserisci("[cm]", s_testo_m)
        tbc.StileCrea()
        tbc.Stile.RigaInf = False
        tbc.Stile.SfoColore = Color.LightGray
        tbc = New RelTabCella(tbr)
        tbc.Inserisci("[cmq]", s_testo_m)
        tbc.StileCrea()
        tbc.Stile.RigaInf = False
        tbc.Stile.SfoColore = Color.LightGray
        tbc = New RelTabCella(tbr)
        tbc.Inserisci("-", s_testo_m)
        tbc.StileCrea()
        tbc.Stile.RigaInf = False
        tbc.Stile.SfoColore = Color.LightGray
        tbc = New RelTabCella(tbr)
        tbc.Inserisci(" n°", s_testo_m)
        tbc.StileCrea()
        tbc.Stile.RigaInf = False
        tbc.Stile.SfoColore = Color.LightGray
        tbc = New RelTabCella(tbr)
        tbc.Inserisci(" n°", s_testo_m)
        tbc.StileCrea()
        tbc.Stile.RigaInf = False
        tbc.Stile.SfoColore = Color.LightGray
        tbc = New RelTabCella(tbr)
        tbc.Inserisci(" n°", s_testo_m)
        tbc.StileCrea()
        tbc.Stile.RigaInf = False
        tbc.Stile.SfoColore = Color.LightGray
        tbc = New RelTabCella(tbr)
        tbc.Inserisci(" n°", s_testo_m)
        tbc.StileCrea()
        tbc.Stile.RigaInf = False
        tbc.Stile.SfoColore = Color.LightGray
        tbc = New RelTabCella(tbr)
        tbc.Inserisci(" n°", s_testo_m)
        tbc.StileCrea()
        tbc.Stile.RigaInf = False
        tbc.Stile.SfoColore = Color.LightGray
        tbc = New RelTabCella(tbr)
        tbc.Inserisci(" n°", s_testo_m)
        tbc.StileCrea()
        tbc.Stile.RigaInf = False
        tbc.Stile.SfoColore = Color.LightGray
        tbc = New RelTabCella(tbr)
        tbc.Inserisci(" n°", s_testo_m)
        tbc.StileCrea()
        tbc.Stile.RigaInf = False
        tbc.Stile.SfoColore = Color.LightGray

        ' Levels 1 to RIS_num_elv - 2 only, so the first and last entries of RIS_quo_elv and
        ' RIS_AreaRic are skipped; with RIS_num_elv of 2 or less no data rows are written.
        For ie As Integer = 1 To RIS_num_elv - 2
            'dati
            tbr = New RelTabRiga(tabb)
            tbc = New RelTabCella(tbr)
            ' Height and required area are shown rounded to one decimal; the bar counts below use
            ' the unrounded area.
            tbc.Inserisci(Math.Round(RIS_quo_elv(ie), 1).ToString, s_testo_m)
            tbc = New RelTabCella(tbr)
            tbc.Inserisci(Math.Round(RIS_AreaRic(ie), 1).ToString, s_testo_m)

            tbc = New RelTabCella(tbr)
            tbc.Inserisci("-", s_testo8)
            tbc = New RelTabCella(tbr)
            ' Bar count is the area divided by one bar's section π·r², with r half the column's
            ' diameter in cm (Ø 14 gives 0.7), rounded up; for 10 cmq: 10 / (π·0.49) ≈ 6.50,
            ' Ceiling gives 7.
            tbc.Inserisci(Math.Round(Math.Ceiling(RIS_AreaRic(ie) / (Math.PI * 0.7 ^ 2))).ToString, s_testo_d)
            tbc = New RelTabCella(tbr)
            tbc.Inserisci(Math.Round(Math.Ceiling(RIS_AreaRic(ie) / (Math.PI * 0.8 ^ 2))).ToString, s_testo_d)
            tbc = New RelTabCella(tbr)
            tbc.Inserisci(Math.Round(Math.Ceiling(RIS_AreaRic(ie) / (Math.PI * 0.9 ^ 2))).ToString, s_testo_d)
            tbc = New RelTabCella(tbr)
            tbc.Inserisci(Math.Round(Math.Ceiling(RIS_AreaRic(ie) / (Math.PI * 1 ^ 2))).ToString, s_testo_d)
            tbc = New RelTabCella(tbr)
            tbc.Inserisci(Math.Round(Math.Ceiling(RIS_AreaRic(ie) / (Math.PI * 1.1 ^ 2))).ToString, s_testo_d)
            tbc = New RelTabCella(tbr)
            tbc.Inserisci(Math.Round(Math.Ceiling(RIS_AreaRic(ie) / (Math.PI * 1.2 ^ 2))).ToString, s_testo_d)
            tbc = New RelTabCella(tbr)
            tbc.Inserisci(Math.Round(Math.Ceiling(RIS_AreaRic(ie) / (Math.PI * 1.3 ^ 2))).ToString, s_testo_d)
        Next
    End Sub

    ''' <summary>
    ''' Draws the elevation geometry, choosing which parts and how much detail from opz_dis, and
    ''' saves it to nf as a 1000-pixel JPEG; lc is forwarded to the drawing routines.
    ''' </summary>
    Sub Img_Geometria(ByVal nf As String, ByVal opz_dis As OpzioniDisegno, ByVal lc As String)
        Dim dcd = New CadDisegno()
        ' The drawing scale comes from the options; the other images use fixed scales.
        dcd.ImpostaScala(opz_dis.scala_dis, 0, 0)
        ' Layers must exist before any Livelli.Attiva call below selects them.
        PreparaTuttiILayerDelMinicad(dcd)

        dcd.Livelli.Attiva("Muro")
        Dim dt As Disegni.Tipo_Disegno
        ' Segment drawing style: white wins over dimensioned, so with both dis_mur_bianco and
        ' info_mur set the result is Bianco; otherwise Standard.
        If opz_dis.dis_mur Then
            dcd.Livelli.Attiva("Conci")
            If opz_dis.dis_mur_bianco Then
                dt = Disegni.Tipo_Disegno.Bianco
            ElseIf opz_dis.info_mur Then
                dt = Disegni.Tipo_Disegno.TecnicoQuotato
            Else
                dt = Disegni.Tipo_Disegno.Standard
            End If

            ' Every elevation segment, index 0 to ESG1_elev_conc_num - 1, is drawn in the same
            ' style.
            For ic As Integer = 0 To ESG1_elev_conc_num - 1
                Disegni.DisegnaConcio(dcd, ic, dt, opz_dis.dis_mur_arm, False, False)
            Next
        End If
        ' Reinforcement depends only on dis_mur_arm, so bars are drawn even when the segments
        ' themselves are not.
        If opz_dis.dis_mur_arm Then
            Disegni.DisegnaFerri(dcd, True, True, False, 0, False, opz_dis.dis_mur_arm_punf, Not opz_dis.dis_dnt_arm)
        End If

        If opz_dis.dis_fnd Then
            dcd.Livelli.Attiva("Fondazione")
            ' The foundation reuses dis_mur_bianco for white mode, but uses its own info_fnd flag
            ' for dimensions.
            If opz_dis.dis_mur_bianco Then
                dt = Disegni.Tipo_Disegno.Bianco
            ElseIf opz_dis.info_fnd Then
                dt = Disegni.Tipo_Disegno.TecnicoQuotato
            Else
                dt = Disegni.Tipo_Disegno.Standard
            End If

            Disegni.DisegnaFondazione(dcd, dt, opz_dis.dis_mur_arm, False, False, "")
        End If

        ' Piles, tooth and tie rods need both the structure flag (it has them) and the option
        ' (draw them).
        If ESG1_pali_si Then
            If opz_dis.dis_pal Then
                dcd.Livelli.Attiva("Pali")
                For i As Integer = 0 To ESG1_pali_num - 1
                    Disegni.DisegnaPalo(dcd, i, opz_dis.info_pal, lc)
                Next
            End If
        End If

        If ESG1_dent_si Then
            If opz_dis.dis_dnt Then
                dcd.Livelli.Attiva("Dente")
                Disegni.DisegnaDente(dcd, opz_dis.info_dnt, opz_dis.dis_dnt_arm, lc)
            End If
        End If

        If ESG1_tirt_si Then
            If opz_dis.dis_tir Then
                dcd.Livelli.Attiva("Tiranti")
                For i As Integer = 0 To ESG1_tirt_num - 1
                    Disegni.DisegnaTirante(dcd, i, opz_dis.info_tir, lc)
                Next
            End If
        End If

        ' VINC1 constraints share the Tiranti layer and the dis_tir/info_tir options with the tie
        ' rods.
        If VINC1_Si Then
            If opz_dis.dis_tir Then
                dcd.Livelli.Attiva("Tiranti")
                For i As Integer = 0 To VINC1_num - 1
                    Disegni.DisegnaVincolo(dcd, i, opz_dis.info_tir, lc)
                Next
            End If
        End If

        If opz_dis.dis_ter Then
            Disegni.DisegnaTerreno(dcd, True, True, False, opz_dis.info_ter, opz_dis.dis_ter_fld, opz_dis.dis_ter_zon, lc, opz_dis.dis_ter_ind)
        End If

        'carichi
        If opz_dis.dis_car Then
            dcd.Livelli.Attiva("Carichi")
            Disegni.DisegnaCarichi(dcd, opz_dis.info_car, lc)
        End If

        ' Any exception from rendering or saving is caught and discarded, so the caller gets no
        ' signal and nf may not be written.
        Try
            Using img = Cad.ImmagineBitmap(dcd, 1000)
                img.Save(nf, ImageFormat.Jpeg)
            End Using
        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Plan view at fixed scale 0.1, all elements cut at the same height: mu3_z_minima_interesse_()
    ''' plus the height of the last segment. Needs ESG1_elev_conc_num of at least 1 for that index.
    ''' </summary>
    Sub Img_Geometria_Pianta(ByVal nf As String)
        ' The previous ESG1_intmod_nv is kept in ns and restored after the save, so the forced
        ' value 5 affects only this drawing.
        Dim ns = ESG1_intmod_nv : ESG1_intmod_nv = 5

        Dim dcd = New CadDisegno()
        dcd.ImpostaScala(0.1, 0, 0)
        PreparaTuttiILayerDelMinicad(dcd)

        dcd.Livelli.Attiva("Muro")
        If ESG1_tirt_si Then
            dcd.Livelli.Attiva("Tiranti")
            For i As Integer = 0 To ESG1_tirt_num - 1
                Disegni.DisegnaTirante_Pianta(dcd, i, 0, mu3_z_minima_interesse_() + ESG1_elev_conc_h(ESG1_elev_conc_num - 1))
            Next
        End If

        If ESG1_pali_si Then
            dcd.Livelli.Attiva("Pali_p")
            For i As Integer = 0 To ESG1_pali_num - 1
                Disegni.DisegnaPalo_Pianta(dcd, i, 0, mu3_z_minima_interesse_() + ESG1_elev_conc_h(ESG1_elev_conc_num - 1))
            Next
        End If

        dcd.Livelli.Attiva("Fondazione")
        Disegni.DisegnaFondazione_Pianta(dcd, Disegni.Tipo_Disegno.Standard, 0, mu3_z_minima_interesse_() + ESG1_elev_conc_h(ESG1_elev_conc_num - 1))

        If ESG1_dent_si Then
            dcd.Livelli.Attiva("Dente_p")
            Disegni.DisegnaDente_Pianta(dcd, 0, mu3_z_minima_interesse_() + ESG1_elev_conc_h(ESG1_elev_conc_num - 1))
        End If

        dcd.Livelli.Attiva("Conci_pianta")
        ' Segments are drawn from the last index down to 0, so segment 0 is drawn last.
        For ic As Integer = ESG1_elev_conc_num - 1 To 0 Step -1
            Disegni.DisegnaConcio_Pianta(dcd, ic, Disegni.Tipo_Disegno.Standard, 0, mu3_z_minima_interesse_() + ESG1_elev_conc_h(ESG1_elev_conc_num - 1), False)
        Next

        Try
            Using img = Cad.ImmagineBitmap(dcd, 1000)
                img.Save(nf, ImageFormat.Jpeg)
            End Using
        Catch ex As System.Exception
        End Try

        ESG1_intmod_nv = ns
    End Sub

    ''' <summary>
    ''' Front view at fixed scale 0.1; every element is positioned using the x of the last vertex of
    ''' the poldb_prfM polyline, so that profile must already hold at least one vertex.
    ''' </summary>
    Sub Img_Geometria_Prospetto(ByVal nf As String)
        Dim ns = ESG1_intmod_nv : ESG1_intmod_nv = 5

        Dim dcd = New CadDisegno()
        dcd.ImpostaScala(0.1, 0, 0)
        PreparaTuttiILayerDelMinicad(dcd)

        dcd.Livelli.Attiva("Muro")
        If ESG1_tirt_si Then
            dcd.Livelli.Attiva("Tiranti")
            For i As Integer = 0 To ESG1_tirt_num - 1
                Disegni.DisegnaTirante_Prospetto(dcd, i, poldb_prfM.Vertice(poldb_prfM.NumVertici - 1).x)
            Next
        End If

        If ESG1_pali_si Then
            dcd.Livelli.Attiva("Pali")
            ' Pairs (pile index, ESG1_pali_dst_F) are sorted by distance descending so piles are
            ' drawn from the farthest value down; distances 1.0, 3.0, 2.0 give the order 1, 2, 0.
            Dim ss As New SDaTVector(Of GenCoppiaStr(Of Integer, Double))(ESG1_pali_num)
            For i As Integer = 0 To ESG1_pali_num - 1
                ss(i) = New GenCoppiaStr(Of Integer, Double)(i, ESG1_pali_dst_F(i))
            Next
            ss.Ordina(New GenCoppiaStr(Of Integer, Double).ConfrontaPerEle2Decr())
            For i As Integer = 0 To ESG1_pali_num - 1
                ' Ele1 carries the original pile index, so each pile is drawn with its own data
                ' after sorting.
                Disegni.DisegnaPalo_Prospetto(dcd, ss(i).Ele1, poldb_prfM.Vertice(poldb_prfM.NumVertici - 1).x)
            Next
        End If

        If ESG1_dent_si Then
            dcd.Livelli.Attiva("Dente_p")
            Disegni.DisegnaDente_Prospetto(dcd, poldb_prfM.Vertice(poldb_prfM.NumVertici - 1).x)
        End If

        dcd.Livelli.Attiva("Fondazione")
        Disegni.DisegnaFondazione_Prospetto(dcd, Disegni.Tipo_Disegno.Standard, poldb_prfM.Vertice(poldb_prfM.NumVertici - 1).x, 0)

        dcd.Livelli.Attiva("Conci")
        For ic As Integer = ESG1_elev_conc_num - 1 To 0 Step -1
            Disegni.DisegnaConcio_Prospetto(dcd, ic, Disegni.Tipo_Disegno.Standard, poldb_prfM.Vertice(poldb_prfM.NumVertici - 1).x, 0)
        Next
        Try
            Using img = Cad.ImmagineBitmap(dcd, 1000)
                img.Save(nf, ImageFormat.Jpeg)
            End Using
        Catch ex As System.Exception
        End Try

        ' Restores the value saved in ns so other code sees the previous ESG1_intmod_nv.
        ESG1_intmod_nv = ns
    End Sub

    ''' <summary>
    ''' Draws the section properties for section psez at scale 0.5 into an 800-pixel JPEG; no layers
    ''' are prepared here.
    ''' </summary>
    Sub Img_Sezioni(ByVal nf As String, ByVal psez As Integer)
        Dim dcd = New CadDisegno()
        dcd.ImpostaScala(0.5, 0, 0)
        Disegni.dis_prop_sezione(psez, dcd, True, True) 'verificato 30.08.2018

        Try
            Using img = Cad.ImmagineBitmap(dcd, 800)
                img.Save(nf, ImageFormat.Jpeg)
            End Using
        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Pressure diagrams for combination ic: elevation when elv is True, otherwise foundation, with
    ''' the axes in the foundation case only if assi is set.
    ''' </summary>
    Sub Img_Pressioni(ByVal nf As String, ByVal ic As Integer, ByVal elv As Boolean, ByVal assi As Boolean, ByVal lc As String)
        Dim dcd = New CadDisegno()
        dcd.ImpostaScala(0.1, 0, 0)

        ' Seismic coefficients and then forces and pressures for ic are computed before drawing,
        ' in this order, so the diagrams use current values.
        FemLocale.CalcolaKhKv()
        SpinTer.CalcolaForzePressioni(ic)
        If elv Then
            Disegni.DisegnaSollecitazioni_elv_Pre(dcd, ic, 0, lc, True)
            ' Each further diagram is shifted left by opz_dist_grafici + opz_larg_grafici; with 2
            ' and 3 the offsets are 0, -5, -10.
            Disegni.DisegnaSollecitazioni_elv_For(dcd, ic, -opz_dist_grafici - opz_larg_grafici, lc, True)
            Disegni.DisegnaSollecitazioni_elv_assi(dcd, (-opz_dist_grafici - opz_larg_grafici) * 2, True)
        Else
            Disegni.DisegnaSollecitazioni_fnd_Pre(dcd, ic, 0, lc, True)
            If assi Then
                Disegni.DisegnaSollecitazioni_fnd_assi(dcd, -opz_dist_grafici - opz_larg_grafici, True)
            End If
        End If

        Try
            Using img = Cad.ImmagineBitmap(dcd, 1000)
                img.Save(nf, ImageFormat.Jpeg)
            End Using
        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Foundation uplift diagram for combination ic with its axes one slot to the left; nothing is
    ''' recomputed here before drawing.
    ''' </summary>
    Sub Img_SottoPressioni(ByVal nf As String, ByVal ic As Integer, ByVal lc As String)
        Dim dcd = New CadDisegno()
        dcd.ImpostaScala(0.1, 0, 0)

        Disegni.DisegnaSollecitazioni_fnd_SottoPre(dcd, ic, 0, lc, True)
        Disegni.DisegnaSollecitazioni_fnd_assi(dcd, -opz_dist_grafici - opz_larg_grafici, True)

        Try
            Using img = Cad.ImmagineBitmap(dcd, 1000)
                img.Save(nf, ImageFormat.Jpeg)
            End Using
        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Internal force diagrams for combination ic: elevation gives moment, shear and normal plus
    ''' axes (offsets 0, 1, 2, 3 slots left); foundation gives shear and moment plus axes (0, 1, 2
    ''' slots).
    ''' </summary>
    Sub Img_Sollecitazioni(ByVal nf As String, ByVal ic As Integer, ByVal elv As Boolean, ByVal lc As String)
        Dim dcd = New CadDisegno()
        dcd.ImpostaScala(0.1, 0, 0)

        If elv Then
            Disegni.DisegnaSollecitazioni_elv_Mom(dcd, ic, 0, lc, True)
            Disegni.DisegnaSollecitazioni_elv_Tag(dcd, ic, -opz_dist_grafici - opz_larg_grafici, lc, True)
            Disegni.DisegnaSollecitazioni_elv_Nor(dcd, ic, (-opz_dist_grafici - opz_larg_grafici) * 2, lc, True)
            Disegni.DisegnaSollecitazioni_elv_assi(dcd, (-opz_dist_grafici - opz_larg_grafici) * 3, True)
        Else
            Disegni.DisegnaSollecitazioni_fnd_Tag(dcd, ic, 0, True, lc, True)
            Disegni.DisegnaSollecitazioni_fnd_Mom(dcd, ic, -opz_dist_grafici - opz_larg_grafici, lc, True)
            Disegni.DisegnaSollecitazioni_fnd_assi(dcd, (-opz_dist_grafici - opz_larg_grafici) * 2, True)
        End If
        Try
            Using img = Cad.ImmagineBitmap(dcd, 1000)
                img.Save(nf, ImageFormat.Jpeg)
            End Using
        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Slope stability image for combination ic. Returns False without writing a file when there
    ''' are no STB1 control entries or when no safety-factor result comes back; otherwise True, even
    ''' if the save itself failed.
    ''' </summary>
    Function Img_StabilitaPendio(ByVal nf As String, ByVal ic As Integer, ByVal mcp As Geo.MCalPendioEquLimite, ByVal lc As String) As Boolean
        If STB1_Ctr_num <= 0 Then Return False

        ' The slope data use the CAS1_Ssm_SI entry for the same combination ic.
        Dim ep As GeoStabilitaPendioStrisce = StabPen.ImpostaDatiPendio(ic, CAS1_Ssm_SI(ic))
        Dim sp As GeoStabilitaPendioStrisce.DatiAnalisi = ep.CalcolaFattoriSicurezza(mcp)
        If sp Is Nothing Then Return False

        Dim dcd = New CadDisegno()
        dcd.ImpostaScala(0.1, 0, 0)

        PreparaTuttiILayerDelMinicad(dcd)
        ' Structure and loads are drawn plainly, without dimensions or info, as a background for
        ' the stability overlay.
        Disegni.DisegnaTerreno(dcd, False, False, False, False, True, True, lc, -1)
        dcd.Livelli.Attiva("Muro")
        For i As Integer = 0 To ESG1_elev_conc_num - 1
            Disegni.DisegnaConcio(dcd, i, Disegni.Tipo_Disegno.Standard, False, False, False)
        Next
        dcd.Livelli.Attiva("Fondazione")
        Disegni.DisegnaFondazione(dcd, Disegni.Tipo_Disegno.Standard, False, False, False, "")
        If ESG1_dent_si Then
            dcd.Livelli.Attiva("Dente")
            Disegni.DisegnaDente(dcd, False, False, lc)
        End If
        If ESG1_pali_si Then
            dcd.Livelli.Attiva("Pali")
            For i As Integer = 0 To ESG1_pali_num - 1
                Disegni.DisegnaPalo(dcd, i, False, lc)
            Next
        End If
        If ESG1_tirt_si Then
            dcd.Livelli.Attiva("Tiranti")
            For i As Integer = 0 To ESG1_tirt_num - 1
                Disegni.DisegnaTirante(dcd, i, False, lc)
            Next
        End If
        dcd.Livelli.Attiva("Carichi")
        Disegni.DisegnaCarichi(dcd, False, lc)
        ' StabPendio is activated last so the sliding surfaces and results land on their own layer
        ' above the geometry.
        dcd.Livelli.Attiva("StabPendio")


        Disegni.DisegnaStabilitaPendio(dcd, ic, ep, sp, False, False, True, False, mcp, lc)
        Try
            Using img = Cad.ImmagineBitmap(dcd, 800)
                img.Save(nf, ImageFormat.Jpeg)
            End Using
        Catch ex As System.Exception
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Earth pressure wedge image at height zc. It reads RIS_CasSel as the combination, returns
    ''' False when spinta data or the active thrust cannot be built, and otherwise True regardless
    ''' of the save outcome.
    ''' </summary>
    Function Img_SpintaTerreno(ByVal nf As String, ByVal ic As Integer, ByVal ka As Boolean, ByVal zc As Double, ByVal lc As String) As Boolean
        ' No ImpostaScala call, so this drawing keeps CadDisegno's default scale.
        Dim dcd = New CadDisegno()

        ' Seismic coefficients are refreshed before the thrust data are built from them.
        FemLocale.CalcolaKhKv()
        'spinte
        Dim ep As GeoMuroSpintaCuneo = SpinTer.ImpostaDatiSpinte(RIS_CasSel, CAS1_Ssm_SI(RIS_CasSel))
        If ep Is Nothing Then Return False
        Dim sp As GeoMuroSpintaCuneo.DatiSpinta = SpinTer.CalcolaSpintaAttiva(ep, zc)
        If sp Is Nothing Then Return False

        PreparaTuttiILayerDelMinicad(dcd)
        Disegni.DisegnaTerreno(dcd, False, False, False, False, True, True, lc, -1)
        For i As Integer = 0 To ESG1_elev_conc_num - 1
            Disegni.DisegnaConcio(dcd, i, Disegni.Tipo_Disegno.Standard, False, False, False)
        Next
        Disegni.DisegnaFondazione(dcd, Disegni.Tipo_Disegno.Standard, False, False, False, "")
        ' The thrust is overlaid after terrain, segments and foundation so it draws on top; ka is
        ' passed through to the drawing.
        Disegni.DisegnaSpintaMonte(dcd, sp, ka, False, True)
        Try
            Using img = Cad.ImmagineBitmap(dcd, 800)
                img.Save(nf, ImageFormat.Jpeg)
            End Using
        Catch ex As System.Exception
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Stem section image at height zc for combination ic. Returns False without writing a file
    ''' when the section calculation reports an error code.
    ''' </summary>
    Function Img_SezioneFusto(ByVal nf As String, ByVal ic As Integer, ByVal zc As Double) As Boolean
        Dim CD = New CadDisegno()

        Dim pfd_con As PfdEc2 = New PfdEc2(50, 100, 2, 4, 10)
        Dim mto As materiali08_dati = New materiali08_dati()
        ' prepara_pfd_fusto fills pfd_con and mto for the section at zc; deformations are computed
        ' only after that fill.
        ModuloCalcolo.prepara_pfd_fusto(zc, ic, pfd_con, mto)
        pfd_con.Ec2_calcolodeformazioni(1)
        ' Any non-zero errore_ec2 aborts before drawing, so no image is produced for a failed
        ' calculation.
        If pfd_con.errore_ec2 <> 0 Then Return False

        Dim pfd_dd = New DatiDisegnoPfdEC2()
        Dim pt = New G2dPunto(0, 0)
        ' The same pfd_dd is first prepared against CD with origin (0,0) and then draws the
        ' section into CD.
        pfd_dd.PreparaPfdEC2(pfd_con, CD, pt)
        pfd_dd.DisegnaPfdEC2(pfd_con, CD)

        Try
            Using img = Cad.ImmagineBitmap(CD, 800)
                img.Save(nf, ImageFormat.Jpeg)
            End Using
        Catch ex As System.Exception
        End Try
        Return True
    End Function

End Module
End Namespace
