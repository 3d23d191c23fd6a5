' Builds calculation report documents from the global point, load-case and result data.
' CreaRelazione runs the computation, adds a header drawing and two blank paragraphs, then appends
' chapters in a fixed order, each one switched on by its own rel_cb_* flag. Relazione_SigmaTutti
' builds a separate report holding one table of soil pressures at the lean-concrete vertices,
' covering every accepted load case and sub-case. Capitolo_1 is one of those chapters: it adds a
' summary image, and when there is more than one point it also adds a coordinates table and a
' schema image. Both functions apply the standard paragraph, table and image styles as their last
' step.
Option Strict Off
Option Explicit On
Imports System.IO
Imports Ancillary
Imports ISRisorse.Lingua
Imports MideVan


Partial Module ModuloRelazione

    ''' <summary>
    ''' Module-level report element fields. Of the code shown, only Relazione_SigmaTutti writes to
    ''' rtit, rtab, rtri and rtce here. Every method declares its own local rpar, and Capitolo_1
    ''' also declares local rtab, rtri, rtce, rtes and rtit, which hide these fields.
    ''' </summary>
    Dim rpar As RelEParagrafo
    Dim rtit As RelETitolo
    Dim rtab As RelETabella
    Dim rtri As RelTabRiga
    Dim rtce As RelTabCella
    Dim rtes As RelTesto

    '******************************************************************************
    'Crea una rlazione e la replica nella finestra dei risultati
    
    Public Function CreaRelazione() As RelRelazione

        ' Called before any report element is created. Relazione_SigmaTutti makes no such call, so
        ' it prints whatever values are already in the globals.
        CalcolaComputo(0, True)

       '------- routine per la relazione
        Dim i As Integer = 0
        Dim unmis As UMisConvenzioni = UMisConvenzioni.Predefinito
        Dim opztesto As UMis.OpzTesto = UMis.OpzTesto.Predefinito
        Dim v_dis_int As String, rimg As RelEImmagine

        Dim RelPrg As New RelRelazione
        'immagine riferimenti

        v_dis_int = IO.Path.GetTempFileName()
        ' GetTempFileName creates an empty temporary file and returns its path. The header drawing
        ' is then written to that path, with 650 passed as the second argument.
        SalvaDisegnoIntestazione(v_dis_int, 650)


        ' The image is built from the temporary file. Its two size values come from the global
        ' parameter set ParGlo(1), the same set that later supplies the standard styles.
        rimg = New RelEImmagine(v_dis_int, 2, 4, g_dp.ParGlo(1).ParDouble(0), g_dp.ParGlo(1).ParDouble(1), RelPrg)

        ' Two empty paragraphs act as spacing after the header image. Elements receive the report
        ' as a constructor argument, and no separate add call follows.
        Dim rpar As RelEParagrafo = New RelEParagrafo(RelPrg)
        rpar.Inserisci("")

        rpar = New RelEParagrafo(RelPrg)
        rpar.Inserisci("")


        ' Chapters are appended in this fixed order, each gated by its own flag. The flag numbers
        ' are not contiguous with the chapter numbers. For example, with only rel_cb_2 and
        ' rel_cb_8 set, the report holds the header, then Capitolo_1, then Capitolo_5.
        If rel_cb_2 Then Capitolo_1(RelPrg)

        If rel_cb_3 Then Capitolo_2(RelPrg)

        If rel_cb_4 Then Capitolo_3(RelPrg)

        If rel_cb_7 Then Capitolo_4(RelPrg)

        If rel_cb_8 Then Capitolo_5(RelPrg)

        If rel_cb_9 Then Capitolo_6(RelPrg)

        If rel_cb_10 Then Capitolo_7(RelPrg)

        If rel_cb_16 Then Capitolo_8(RelPrg)

        ''v.17-4
        If rel_cb_24 Then Capitolo_9(RelPrg)


        ' Styles are assigned only after all content is in place. Each element kind uses its own
        ' integer parameter (0, 1, 2), and all three share the same string parameter.
        Rel.AssegnaStileParagrafoStandard(RelPrg, g_dp.ParGlo(1).ParInteger(0), g_dp.ParGlo(1).ParString(0))
        Rel.AssegnaStileTabellaStandard(RelPrg, g_dp.ParGlo(1).ParInteger(1), g_dp.ParGlo(1).ParString(0))
        Rel.AssegnaStileImmagineStandard(RelPrg, g_dp.ParGlo(1).ParInteger(2), g_dp.ParGlo(1).ParString(0))

        Return RelPrg

    End Function

    Public Function Relazione_SigmaTutti() As RelRelazione

        'DICHIARAZIONI
        Dim i As Integer = 0
        Dim unmis As UMisConvenzioni = UMisConvenzioni.Predefinito
        Dim opztesto As UMis.OpzTesto = UMis.OpzTesto.Predefinito
        Dim v_dis_int As String, rimg As RelEImmagine


        Dim RelPrg As New RelRelazione
        ' The loop indices are ic for load case, iv for sub-case, ip for point and [is] for
        ' vertex. The last one needs brackets because Is is a Visual Basic keyword.
        Dim ic As Integer, [is] As Integer, ip As Integer, iv As Integer

        'immagine riferimenti

        v_dis_int = IO.Path.GetTempFileName()
        SalvaDisegnoIntestazione(v_dis_int, 650)


        rimg = New RelEImmagine(v_dis_int, 2, 4, g_dp.ParGlo(1).ParDouble(0), g_dp.ParGlo(1).ParDouble(1), RelPrg)

        Dim rpar As RelEParagrafo = New RelEParagrafo(RelPrg)
        rpar.Inserisci("")

        rpar = New RelEParagrafo(RelPrg)
        rpar.Inserisci("")

        ' rel_sty1 is a small 8-height style used for the unit label. rel_sty2 is bold italic and
        ' marks the governing case with "!!".
        Dim rel_sty1 As RelStileTes = New RelStileTes
        rel_sty1.CarAltezza = 8
        Dim rel_sty2 As RelStileTes = New RelStileTes
        rel_sty2.CarAltezza = 10
        rel_sty2.Corsivo = True
        rel_sty2.Grassetto = True

        ' This assigns the module-level rtit field, not a local, and creates a level 2 title.
        rtit = New RelETitolo(" - Tensioni sul terreno per tutti i casi di carico.", 2, RelPrg)

        rpar = New RelEParagrafo(RelPrg)
        rpar.Inserisci("")

        rpar = New RelEParagrafo(RelPrg)
        rpar.Inserisci("I valori ora riportati sono riferiti ai vertici del magrone : " & "- vertici del perimetro punzonato (se impostato magrone normale), " & "- area reale (se selezionato ""super magrone"" relegandone all'apposito paragrafo la verifica flessionale) calcolati secondo tutti i casi di carico presenti in IS Plinti.")


        rpar = New RelEParagrafo(RelPrg)
        rpar.Inserisci("")


        rpar = New RelEParagrafo(RelPrg)
        rpar.Inserisci("(calcolate nell'ipotesi di suolo elastico)")

        rpar = New RelEParagrafo(RelPrg)
        ' The configured limit is concatenated as text. The same PL11_ozpC_maxSig_ter value
        ' decides later which Sigma cells are coloured.
        rpar.Inserisci("(Massima Sigma agente impostata = " & PL11_ozpC_maxSig_ter & " daN/cm2)")

        rpar = New RelEParagrafo(RelPrg)
        rpar.Inserisci("")


        rpar = New RelEParagrafo(RelPrg)
        ' Each accepted case type appends its label to this same paragraph. For example, if only
        ' SLU and Rara pass CaricoOk, the text ends with "di tipo : SLU; Rara;".
        rpar.Inserisci("Tensioni sul terreno calcolate con i casi di carico di tipo :")

        If CaricoOk(tipo_cas.Tens_Amm) Then rpar.Inserisci(" Tens_Amm.;")
        
        If CaricoOk(tipo_cas.SLU) Then rpar.Inserisci(" SLU;")
        
        If CaricoOk(tipo_cas.Rara) Then rpar.Inserisci(" Rara;")
        
        If CaricoOk(tipo_cas.Frequente) Then rpar.Inserisci(" Frequente;")
        
        If CaricoOk(tipo_cas.Quasi_Perm) Then rpar.Inserisci(" Quasi Perm.;")
        
        If CaricoOk(tipo_cas.SLD) Then rpar.Inserisci(" SLD;")
        
        If CaricoOk(tipo_cas.Non_Utiliz) Then rpar.Inserisci(" Non_Utilizzato;")
        

        If CaricoOk(tipo_cas.Spo_Sis) Then rpar.Inserisci(" Spost. Sism.;")
        
        If CaricoOk(tipo_cas.SLU_TU_GeoA1) Then rpar.Inserisci(" SLU_TU_GeoA1;")
        
        If CaricoOk(tipo_cas.SLU_TU_GeoA2) Then rpar.Inserisci(" SLU_TU_GeoA2;")
        
        If CaricoOk(tipo_cas.SLU_GEO) Then rpar.Inserisci(" SLU_Geo;")
        
        If CaricoOk(tipo_cas.SLU_EQU) Then rpar.Inserisci(" SLU_EQU;")
        

        rpar = New RelEParagrafo(RelPrg)
        rpar.Inserisci("")


        ' The header spans two rows. First-row cells drop their bottom border and second-row cells
        ' drop their top border, so each column reads as one two-line header cell.
        rtab = New RelETabella(RelPrg)

         'riga Titolo
        rtri = New RelTabRiga(rtab)

        rtce = New RelTabCella(rtri)
        rtce.Inserisci("punto")
        rtce.StileCrea()
        rtce.Stile.RigaInf = False
        rtce.Stile.Allineamento = 0
        rtce.Stile.SfoColore = System.Drawing.Color.LightGray

        rtce = New RelTabCella(rtri)
        rtce.Inserisci("vertice")
        rtce.StileCrea()
        rtce.Stile.RigaInf = False
        rtce.Stile.Allineamento = 0
        rtce.Stile.SfoColore = System.Drawing.Color.LightGray

        rtce = New RelTabCella(rtri)
        rtce.Inserisci("Caso")
        rtce.StileCrea()
        rtce.Stile.RigaInf = False
        rtce.Stile.Allineamento = 0
        rtce.Stile.SfoColore = System.Drawing.Color.LightGray

        rtce = New RelTabCella(rtri)
        rtce.Inserisci("Tipo")
        rtce.StileCrea()
        rtce.Stile.RigaInf = False
        rtce.Stile.Allineamento = 0
        rtce.Stile.SfoColore = System.Drawing.Color.LightGray

        rtce = New RelTabCella(rtri)
        rtce.Inserisci("Sest.")
        rtce.StileCrea()
        rtce.Stile.RigaInf = False
        rtce.Stile.Allineamento = 0
        rtce.Stile.SfoColore = System.Drawing.Color.LightGray

        rtce = New RelTabCella(rtri)
        rtce.Inserisci("Sigma")
        rtce.StileCrea()
        rtce.Stile.RigaInf = False
        rtce.Stile.Allineamento = 0
        rtce.Stile.SfoColore = System.Drawing.Color.LightGray

        'riga nome punto

        rtri = New RelTabRiga(rtab)

        rtce = New RelTabCella(rtri)
        rtce.Inserisci("maglia")
        rtce.StileCrea()
        rtce.Stile.RigaSup = False
        rtce.Stile.Allineamento = 0


        rtce = New RelTabCella(rtri)
        rtce.Inserisci("(x,y)")
        rtce.StileCrea()
        rtce.Stile.RigaSup = False
        rtce.Stile.Allineamento = 0


        rtce = New RelTabCella(rtri)
        rtce.Inserisci(" ")
        rtce.StileCrea()
        rtce.Stile.RigaSup = False
        rtce.Stile.Allineamento = 0


        rtce = New RelTabCella(rtri)
        rtce.Inserisci("Caso")
        rtce.StileCrea()
        rtce.Stile.RigaSup = False
        rtce.Stile.Allineamento = 0

        rtce = New RelTabCella(rtri)
        rtce.Inserisci(" ")
        rtce.StileCrea()
        rtce.Stile.RigaSup = False
        rtce.Stile.Allineamento = 0

        rtce = New RelTabCella(rtri)
        rtce.Inserisci("[daN/cm2]", rel_sty1)
        rtce.StileCrea()
        rtce.Stile.RigaSup = False
        rtce.Stile.Allineamento = 0

        ' Rows are grouped by load case, then sub-case, then point, then vertex. A case whose type
        ' fails CaricoOk jumps to salta_ic1, just before Next ic, which skips all of its rows.
        For ic = 0 To PL2_cascar_num - 1

            If CaricoOk(PL2_cascar_tipo(ic)) = False Then
                GoTo salta_ic1
            End If

            ' PL2_cascar_numQuint(ic) gives the sub-case count for this case. When it is zero, the
            ' loop body never runs and the case adds no rows.
            For iv = 0 To PL2_cascar_numQuint(ic) - 1


                'segue su ogni punto
                For ip = 0 To PL1_n_plinti - 1

                    ' Points of type nessuno are skipped entirely, whatever their vertex data
                    ' holds.
                    If PL1_tipo_plinto(ip) <> tipo_plinto.nessuno Then

                        'segue su tutti i vertici
                        For [is] = 0 To PL9_ver(ip).pm_vp_magr.Length - 1

                            ' Rows are written only for square or rectangular points with no
                            ' piles. For example, a square point whose PL10_quad_num_paliplinto
                            ' entry (looked up through PL1_puntat_plinto) is 3 jumps to salta_is1.
                            ' Any other point type is skipped the same way.
                            Select Case PL1_tipo_plinto(ip)

                                Case tipo_plinto.quadrato
                                    If PL10_quad_num_paliplinto(PL1_puntat_plinto(ip)) > 0 Then
                                        GoTo salta_is1
                                    End If

                                Case tipo_plinto.rettangolare
                                    If PL10_rett_num_paliplinto(PL1_puntat_plinto(ip)) > 0 Then
                                        GoTo salta_is1
                                    End If

                                Case Else
                                    GoTo salta_is1

                            End Select


                            ' Each row has six cells, in the same order as the header columns.
                            ' Point, case and sub-case numbers are printed one-based.
                            rtri = New RelTabRiga(rtab)

                            rtce = New RelTabCella(rtri)
                            rtce.Inserisci("" & (ip + 1).ToString)

                            rtce = New RelTabCella(rtri)
                            ' N0 prints no decimals and uses the current culture's group
                            ' separator. For example, 1234.6 appears as "1,235" under an English
                            ' culture.
                            rtce.Inserisci(String.Format("{0:N0} ; {1:N0}", PL9_ver(ip).pm_vp_magr([is]).x, PL9_ver(ip).pm_vp_magr([is]).y))

                            rtce = New RelTabCella(rtri)
                            rtce.Inserisci("" & (ic + 1).ToString)

                            rtce = New RelTabCella(rtri)
                            rtce.Inserisci(PL2_cascar_tipo(ic).ToString)

                            rtce = New RelTabCella(rtri)
                            rtce.Inserisci((iv + 1).ToString)

                            rtce = New RelTabCella(rtri)
                            ' Only values strictly above the configured limit are shown in
                            ' DarkViolet. A value equal to the limit keeps the default style.
                            If PL9_ver(ip).con_pl_sig_magr_TC([is])(ic, iv) > PL11_ozpC_maxSig_ter Then
                                rtce.Inserisci(String.Format("{0:N2}", PL9_ver(ip).con_pl_sig_magr_TC([is])(ic, iv)), New RelStileTes(System.Drawing.Color.DarkViolet))

                            Else
                                rtce.Inserisci(String.Format("{0:N2}", PL9_ver(ip).con_pl_sig_magr_TC([is])(ic, iv)))
                            End If

                            ' con_pl_ic_magr and con_pl_is_magr are compared with the case and
                            ' sub-case indices, not with the vertex. So every vertex row of that
                            ' case and sub-case pair gets the "!!" marker.
                            If ic = PL9_ver(ip).con_pl_ic_magr And iv = PL9_ver(ip).con_pl_is_magr Then
                                rtce.Inserisci(" !!", rel_sty2)
                            End If

' The label sits just before Next, so a skipped vertex moves on to the next one without adding a
' row.
salta_is1:
                        Next

                    End If

                Next


            Next iv
' The target of the case-level skip, placed just before Next ic.
salta_ic1:

        Next ic

        ' Two footer rows follow, each a single cell spanning all 6 columns with no bottom, right
        ' or left border. The first is empty, and the second carries the table caption.
        rtri = New RelTabRiga(rtab)

        rtce = New RelTabCella(rtri)

        rtce.IntervalloColonne = 6
        rtce.StileCrea()
        rtce.Stile.RigaInf = False
        rtce.Stile.RigaDes = False
        rtce.Stile.RigaSin = False
        rtri = New RelTabRiga(rtab)
        rtce = New RelTabCella(rtri)
        rtce.IntervalloColonne = 6
        rtce.StileCrea()
        rtce.Stile.RigaInf = False
        rtce.Stile.RigaDes = False
        rtce.Stile.RigaSin = False
        rtce.Inserisci(" Tensioni agenti nei vertici del magrone per tutti i casi di carico")


        rpar = New RelEParagrafo(RelPrg)
        rpar.Inserisci("")

        ' As in CreaRelazione, the standard styles are assigned last, after all elements exist.
        Rel.AssegnaStileParagrafoStandard(RelPrg, g_dp.ParGlo(1).ParInteger(0), g_dp.ParGlo(1).ParString(0))
        Rel.AssegnaStileTabellaStandard(RelPrg, g_dp.ParGlo(1).ParInteger(1), g_dp.ParGlo(1).ParString(0))
        Rel.AssegnaStileImmagineStandard(RelPrg, g_dp.ParGlo(1).ParInteger(2), g_dp.ParGlo(1).ParString(0))

        Return RelPrg

    End Function
    'Inputs collegate al calcolo attivato dalla tabella risultati 
    Public Sub Capitolo_1(ByVal rl As RelRelazione)

        ' Appends chapter one to the given report: an optional demo banner, then the verification
        ' summary image, then, for more than one point, the point table, a schema image and the
        ' absolute reference name.
        Dim rimg As RelEImmagine, v_dis_ver As String
        Dim i As Integer = 0
        Dim rpar As RelEParagrafo
        Dim rtab As RelETabella
        Dim rtce As RelTabCella, rtes As RelTesto, rtit As RelETitolo, rtri As RelTabRiga
        Dim ip As Integer
        '


        Dim rel_sty1 As RelStileTes = New RelStileTes
        rel_sty1.CarAltezza = 8
        Dim rel_sty1g As RelStileTes = New RelStileTes
        Dim rel_sty1p As RelStileTes = New RelStileTes
        rel_sty1p.CarColore = System.Drawing.Color.Red
        Dim rel_sty1n As RelStileTes = New RelStileTes
        rel_sty1n.CarColore = System.Drawing.Color.Green
        
        Dim unmis As UMisConvenzioni = UMisConvenzioni.Predefinito
        Dim opztesto As UMis.OpzTesto = UMis.OpzTesto.Predefinito

        ' When demo mode is active, a large red bold banner is placed between blank paragraphs
        ' ahead of the chapter content.
        If g_dp.DemoAttiva Then

            rpar = New RelEParagrafo(rl)
            rpar.Inserisci("")
            rpar = New RelEParagrafo(rl)

            rtes = New RelTesto("            - Versione DEMO - ")
            rtes.StileCrea()

            rtes.Stile.CarColore = System.Drawing.Color.Red
            rtes.Stile.Grassetto = True
            rtes.Stile.CarAltezza = 15
            
            rpar.Inserisci(rtes)

            rpar = New RelEParagrafo(rl)
            rpar.Inserisci("")

            rpar = New RelEParagrafo(rl)
            rpar.Inserisci("")

        End If

        v_dis_ver = IO.Path.GetTempFileName()
        ' The verification summary table is saved as an image to a new temporary file, using the
        ' names in tabvertot_nomi, and then placed with the caption "Riassunto verifiche".
        SalvaImmagineTabVerTot(v_dis_ver, tabvertot_nomi)

        rimg = New RelEImmagine(v_dis_ver, 2, 4, g_dp.ParGlo(1).ParDouble(0), g_dp.ParGlo(1).ParDouble(1), rl)
        rimg.DidInserisci("Riassunto verifiche")

        ' With exactly one point the chapter stops here, so the report gets only the banner and
        ' summary image, with no coordinates table or schema.
        If PL1_n_plinti = 1 Then Exit Sub

        '-----------------------------------------------
        rtit = New RelETitolo(" - Distribuzione punti maglia.", 1, rl)
        i = i + 1


        rpar = New RelEParagrafo(rl)
        rpar.Inserisci("")


        rpar = New RelEParagrafo(rl)
        rpar.Inserisci("Punti maglia creati :")

        rpar = New RelEParagrafo(rl)
        rpar.Inserisci("")
        ' This five-column table uses the same two-row header pattern as in Relazione_SigmaTutti,
        ' with the units on the second row.
        rtab = New RelETabella(rl)


        rtri = New RelTabRiga(rtab)

        rtce = New RelTabCella(rtri)
        rtce.Inserisci("punto", rel_sty1g)
        rtce.StileCrea()
        rtce.Stile.RigaInf = False
        rtce.Stile.Allineamento = 0
        rtce.Stile.SfoColore = System.Drawing.Color.LightGray

        rtce = New RelTabCella(rtri)
        rtce.Inserisci("X", rel_sty1g)
        rtce.StileCrea()
        rtce.Stile.RigaInf = False
        rtce.Stile.Allineamento = 0
        rtce.Stile.SfoColore = System.Drawing.Color.LightGray

        rtce = New RelTabCella(rtri)
        rtce.Inserisci("Y", rel_sty1g)
        rtce.StileCrea()
        rtce.Stile.RigaInf = False
        rtce.Stile.Allineamento = 0
        rtce.Stile.SfoColore = System.Drawing.Color.LightGray

        rtce = New RelTabCella(rtri)
        rtce.Inserisci("Z", rel_sty1g)
        rtce.StileCrea()
        rtce.Stile.RigaInf = False
        rtce.Stile.Allineamento = 0
        rtce.Stile.SfoColore = System.Drawing.Color.LightGray

        rtce = New RelTabCella(rtri)
        rtce.Inserisci("nome", rel_sty1g)
        rtce.StileCrea()
        rtce.Stile.RigaInf = False
        rtce.Stile.Allineamento = 0
        rtce.Stile.SfoColore = System.Drawing.Color.LightGray

        'riga unita di misura

        rtri = New RelTabRiga(rtab)

        rtce = New RelTabCella(rtri)
        rtce.Inserisci("maglia", rel_sty1g)
        rtce.StileCrea()
        rtce.Stile.RigaSup = False
        rtce.Stile.Allineamento = 0
        rtce.Stile.SfoColore = System.Drawing.Color.LightGray

        rtce = New RelTabCella(rtri)
        rtce.Inserisci("[cm]", rel_sty1)
        rtce.StileCrea()
        rtce.Stile.RigaSup = False
        rtce.Stile.Allineamento = 0
        rtce.Stile.SfoColore = System.Drawing.Color.LightGray


        rtce = New RelTabCella(rtri)
        rtce.Inserisci("[cm]", rel_sty1)
        rtce.StileCrea()
        rtce.Stile.RigaSup = False
        rtce.Stile.Allineamento = 0
        rtce.Stile.SfoColore = System.Drawing.Color.LightGray


        rtce = New RelTabCella(rtri)
        rtce.Inserisci("[cm]", rel_sty1)
        rtce.StileCrea()
        rtce.Stile.RigaSup = False
        rtce.Stile.Allineamento = 0
        rtce.Stile.SfoColore = System.Drawing.Color.LightGray

        rtce = New RelTabCella(rtri)
        rtce.Inserisci("punto", rel_sty1g)
        rtce.StileCrea()
        rtce.Stile.RigaSup = False
        rtce.Stile.Allineamento = 0
        rtce.Stile.SfoColore = System.Drawing.Color.LightGray

        ' One row is written for every point, whatever its type. Coordinates go through Math.Round
        ' to one decimal, which by default rounds halves to even: for example, 12.25 becomes 12.2.
        For ip = 0 To PL1_n_plinti - 1

            rtri = New RelTabRiga(rtab)

            rtce = New RelTabCella(rtri)
            rtce.Inserisci("" & (ip + 1).ToString, rel_sty1g)

            rtce = New RelTabCella(rtri)
            rtce.Inserisci((Math.Round(PL1_x_plinto(ip), 1)).ToString, rel_sty1g)

            rtce = New RelTabCella(rtri)
            rtce.Inserisci((Math.Round(PL1_y_plinto(ip), 1)).ToString, rel_sty1g)

            rtce = New RelTabCella(rtri)
            rtce.Inserisci((Math.Round(PL1_z_plinto(ip), 1)).ToString, rel_sty1g)


            rtce = New RelTabCella(rtri)
            rtce.Inserisci(NomePuntoMaglia(ip), rel_sty1g)

        Next ip

        ' Each footer row is one cell spanning the 5 columns. The first is an empty borderless
        ' spacer, and the second holds the caption.
        rtri = New RelTabRiga(rtab)

        rtce = New RelTabCella(rtri)

        rtce.IntervalloColonne = 5
        rtce.StileCrea()
        rtce.Stile.RigaInf = False
        rtce.Stile.RigaDes = False
        rtce.Stile.RigaSin = False


        rtri = New RelTabRiga(rtab)


        rtce = New RelTabCella(rtri)
        rtce.IntervalloColonne = 5
        rtce.StileCrea()
        rtce.Stile.RigaInf = False
        rtce.Stile.RigaDes = False
        rtce.Stile.RigaSin = False

        rtce.Inserisci("Coordinate punti maglia.", rel_sty1)

        ' A paragraph containing a single space separates the table from the following image.
        rpar = New RelEParagrafo(rl)
        rtes = New RelTesto(" ")

        rpar.Inserisci(rtes)

        v_dis_ver = IO.Path.GetTempFileName()
        ' The point schema is drawn to another temporary file and inserted with its own caption.
        SalvaImmaginePunti(v_dis_ver)

        rimg = New RelEImmagine(v_dis_ver, 2, 4, g_dp.ParGlo(1).ParDouble(0), g_dp.ParGlo(1).ParDouble(1), rl)
        rimg.DidInserisci("Schema punti maglia.")

        rpar = New RelEParagrafo(rl)
        rpar.Inserisci(" ")

        rpar = New RelEParagrafo(rl)

        ' The chapter ends by printing the name set for the absolute reference.
        rpar.Inserisci("Nome Riferimento Assoluto impostato : " & PL1_NomeRifAssoluto)

    End Sub


End Module
