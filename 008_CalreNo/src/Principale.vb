Imports MideVan

''' <summary>
''' Finestra principale di IS Plinti: i dati del lavoro nelle schede (punti maglia, tipi di
''' plinto, pilastri, pali, travi di collegamento, terreno, norma e sisma), il riepilogo a destra
''' e i comandi nei menu (casi di carico, analisi, riassunto delle verifiche, relazioni, computo,
''' esportazione ai programmi dei pali). Lunghezze e quote in cm, forze in daN, tensioni in daN/cm².
''' </summary>
Public Class Principale

    ''' <summary>Finestra delle convenzioni dei segni, creata una volta (CasiCaricoAuto).</summary>
    Public of_convenzioni As Convenzioni

    ''' <summary>
    ''' The position of each string in these lists is the index that Scelta returns. LeggiDati
    ''' either casts that index straight to an enum or tests it in a Select Case, so reordering the
    ''' strings changes what the saved choices mean.
    ''' </summary>
    Private ReadOnly m_formePlinto() As String = {"quadrato", "rettangolare"}
    Private ReadOnly m_formePilastro() As String = {"quadrato", "rettangolare", "circolare"}
    Private ReadOnly m_tipiPalo() As String = {"trivellato", "infisso", "elica continua", "micropalo"}
    Private ReadOnly m_tipiTerreno() As String = {"coesivo", "non coesivo", "roccia"}
    Private ReadOnly m_prove() As String = {"nessuna", "SPT", "CPT"}
    Private ReadOnly m_sezioniTrave() As String = {"rettangolare", "a T"}
    ''' <summary>
    ''' Maps the index of cb_grado to the DM grade. AggiornaControlli maps it back with
    ''' Array.IndexOf, which gives -1, and so no selection, when the grade is not in the list.
    ''' </summary>
    Private ReadOnly m_gradiDM() As Sisma_DM_grado = {Sisma_DM_grado.grado_6, Sisma_DM_grado.grado_9, Sisma_DM_grado.grado_12}

    ''' <summary>
    ''' The grid columns are built before AggiornaControlli clears the rows and copies the job's
    ''' general settings into the other controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        WGui.ScalaFontDpi(Me, 96)

        ' The order of the headers fixes the column indices that LeggiDati reads with Num and
        ' Testo. In this grid those are 0–2 for coordinates, 3 and 4 for the footing shape and its
        ' 1-based number, 5 and 6 for the column shape and its number, and 7 for the stratigraphy.
        ' Inserting or moving a header shifts every index after it.
        Colonne(dgv_punti, "X [cm]", "Y [cm]", "Z base plinto [cm]", "Plinto|nessuno|quadrato|rettangolare", "Tipo plinto n°", _
                "Pilastro|nessuno|quadrato|rettangolare|circolare", "Tipo pilastro n°", "Stratigrafia n°")
        ' LeggiTipoPlinto reads these columns by position, from 1 to 17. Column 0 only picks
        ' square or rectangular, and the B column is ignored for square types.
        Colonne(dgv_plinti, "Forma|quadrato|rettangolare", "A (lato y) [cm]", "B (lato x) [cm]", "H [cm]", _
                "c (pil.-bordo -x)", "d (pil.-bordo +x)", "e (pil.-bordo +y)", "f (pil.-bordo -y)", _
                "Magrone sp. [cm]", "Magrone sporg. [cm]", "Copriferro inf. [cm]", "Copriferro lat. [cm]", _
                "Barre X n°", "ø X [mm]", "Barre Y n°", "ø Y [mm]", "Tipo palo n°", "Pali x y; x y ... [cm]")
        Colonne(dgv_pilastri, "Forma|quadrato|rettangolare|circolare", "A (lato x o diametro) [cm]", "B (lato y) [cm]")
        Colonne(dgv_pali, "Esecuzione|trivellato|infisso|elica continua|micropalo", "Diametro [cm]", "Lunghezza [cm]")
        Colonne(dgv_terreni, "Nome", "Tipo|coesivo|non coesivo|roccia", "γ [daN/cm³]", "γ sat. [daN/cm³]", "φ [°]", _
                "c' [daN/cm²]", "cu [daN/cm²]", "RQD [%]")
        Colonne(dgv_strati, "Stratigrafia n°", "Quota tetto [cm]", "Terreno n°", "Nome strato")
        ' "Prova n°" is 1-based within the chosen test type and is read only when the test is not
        ' "nessuna".
        Colonne(dgv_stratigrafie, "Falda|no|sì", "Quota falda [cm]", "Prova|nessuna|SPT|CPT", "Prova n°")
        Colonne(dgv_prove, "Prova|SPT|CPT", "Prova n°", "Quota [cm]", "N o qc", "fs")
        Colonne(dgv_tipitrave, "Sezione|rettangolare|a T", "A (base o ala) [cm]", "B o d (altezza) [cm]")
        Colonne(dgv_travi, "Punto maglia iniziale n°", "Punto maglia finale n°", "Trave|nessuna|rettangolare|a T", "Tipo trave n°")

        AggiornaControlli()
    End Sub

    ' Colonne della griglia: testo o, con "titolo|scelta|scelta...", elenco di scelte.
    Private Shared Sub Colonne(ByVal dgv As DataGridView, ByVal ParamArray titoli() As String)
        dgv.Columns.Clear()
        For Each t As String In titoli
            Dim p() As String = t.Split("|"c)
            If p.Length > 1 Then
                Dim c As New DataGridViewComboBoxColumn
                c.HeaderText = p(0)
                For k As Integer = 1 To p.Length - 1
                    c.Items.Add(p(k))
                Next
                dgv.Columns.Add(c)
            Else
                Dim c As New DataGridViewTextBoxColumn
                c.HeaderText = p(0)
                dgv.Columns.Add(c)
            End If
        Next
        ' Leaving the new-row placeholder enabled is why Righe has to filter out IsNewRow.
        dgv.AllowUserToAddRows = True
        dgv.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
    End Sub

#Region "Dati"
    ' Righe compilate della griglia (senza la riga nuova).
    Private Shared Function Righe(ByVal dgv As DataGridView) As List(Of DataGridViewRow)
        ' Builds a new list on every call, in display order. The list's count is the number of
        ' filled rows, and its positions give the 0-based numbering used for types and points.
        Dim l As New List(Of DataGridViewRow)
        For Each r As DataGridViewRow In dgv.Rows
            If Not r.IsNewRow Then l.Add(r)
        Next
        Return l
    End Function

    Private Shared Function Num(ByVal r As DataGridViewRow, ByVal c As Integer) As Double
        ' An empty cell gives an empty string through Convert.ToString, and an empty or
        ' non-numeric cell yields 0. Parsing follows the current culture's number format.
        Dim v As Double
        Dim s As String = Convert.ToString(r.Cells(c).Value)
        If Double.TryParse(s, v) Then Return v
        Return 0
    End Function

    Private Shared Function Num(ByVal t As TextBox) As Double
        Dim v As Double
        If Double.TryParse(t.Text, v) Then Return v
        Return 0
    End Function

    Private Shared Function Testo(ByVal r As DataGridViewRow, ByVal c As Integer) As String
        Return Convert.ToString(r.Cells(c).Value)
    End Function

    ' Indice della scelta della cella nell'elenco (-1 se vuota o sconosciuta).
    Private Shared Function Scelta(ByVal r As DataGridViewRow, ByVal c As Integer, ByVal elenco() As String) As Integer
        ' The match is on the exact text. An empty cell gives -1, which callers either clamp to 0
        ' with Math.Max or send to a Case Else branch.
        Return Array.IndexOf(elenco, Testo(r, c))
    End Function

    ' Indice della barra di diametro phi [cm] nell'elenco dei diametri, aggiunta se manca.
    Private Shared Function IndiceFerro(ByVal phi As Double) As Integer
        ' Linear search with a tolerance of 0.0001 cm. Bars of 16 mm in two footing rows both
        ' arrive as 1.6 and share one index. A new diameter is appended at PL8_fer_num. The
        ' counter is not reset here or in LeggiDati, so diameters from earlier reads keep their
        ' indices.
        For i As Integer = 0 To PL8_fer_num - 1
            If Math.Abs(PL8_fer_phi(i) - phi) < 0.0001 Then Return i
        Next
        PL8_fer_phi(PL8_fer_num) = phi
        PL8_fer_num += 1
        Return PL8_fer_num - 1
    End Function

    ''' <summary>
    ''' Legge i dati delle schede nei dati del lavoro; i risultati delle analisi precedenti non
    ''' valgono più.
    ''' </summary>
    Public Sub LeggiDati()
        ' Order matters: pile types are read before footing types, because LeggiTipoPlinto looks
        ' up pile length by type index. Every count is reset to 0 before its grid is read, so the
        ' arrays are refilled from index 0. At the end CancellaRisultati drops the old analysis
        ' and the summary and indicators are refreshed.
        Dim i, k As Integer
        ' pilastri
        PL1_pil_quad_numero = 0 : PL1_pil_rett_numero = 0 : PL1_pil_circ_numero = 0
        ' Each pillar shape has its own counter, so a point's "Tipo pilastro n°" counts only among
        ' columns of the same shape. An empty or unknown shape falls to Case Else and is treated
        ' as square.
        For Each r As DataGridViewRow In Righe(dgv_pilastri)
            Select Case Scelta(r, 0, m_formePilastro)
                Case 1
                    PL1_pil_rett_A(PL1_pil_rett_numero) = Num(r, 1) : PL1_pil_rett_B(PL1_pil_rett_numero) = Num(r, 2)
                    PL1_pil_rett_numero += 1
                Case 2
                    PL1_pil_circ_A(PL1_pil_circ_numero) = Num(r, 1)
                    PL1_pil_circ_numero += 1
                Case Else
                    PL1_pil_quad_A(PL1_pil_quad_numero) = Num(r, 1)
                    PL1_pil_quad_numero += 1
            End Select
        Next

        ' tipi di palo
        PL10_pal_num = 0
        For Each r As DataGridViewRow In Righe(dgv_pali)
            ' Math.Max turns an empty execution choice (-1) into the first pile type.
            PL10_pal_cls_tipo(PL10_pal_num) = CType(Math.Max(Scelta(r, 0, m_tipiPalo), 0), Tipo_Palo)
            PL10_pal_cls_diam(PL10_pal_num) = Num(r, 1)
            PL10_pal_cls_lung(PL10_pal_num) = Num(r, 2)
            PL10_pal_num += 1
        Next

        ' tipi di plinto: i quadrati e i rettangolari sono numerati ciascuno per conto suo
        PL1_pl_quad_numero = 0 : PL1_pl_rett_numero = 0
        ' Index 1 means rectangular; 0 and an empty cell both mean square. For rows square,
        ' rectangular, square, the types become square 0, rectangular 0 and square 1, so a point
        ' that says "quadrato" with n° 2 uses the third grid row.
        For Each r As DataGridViewRow In Righe(dgv_plinti)
            If Scelta(r, 0, m_formePlinto) = 1 Then
                LeggiTipoPlinto(r, tipo_plinto.rettangolare, PL1_pl_rett_numero)
                PL1_pl_rett_numero += 1
            Else
                LeggiTipoPlinto(r, tipo_plinto.quadrato, PL1_pl_quad_numero)
                PL1_pl_quad_numero += 1
            End If
        Next

        ' punti maglia
        PL1_n_plinti = 0
        For Each r As DataGridViewRow In Righe(dgv_punti)
            i = PL1_n_plinti
            PL1_x_plinto(i) = Num(r, 0) : PL1_y_plinto(i) = Num(r, 1) : PL1_z_plinto(i) = Num(r, 2)
            ' Rotations are not in the grid and are always reset to 0.
            PL1_rotaz_plinto(i) = 0 : PL1_rotaz_bicch(i) = 0
            Select Case Testo(r, 3)
                Case "quadrato" : PL1_tipo_plinto(i) = tipo_plinto.quadrato
                Case "rettangolare" : PL1_tipo_plinto(i) = tipo_plinto.rettangolare
                Case Else : PL1_tipo_plinto(i) = tipo_plinto.nessuno
            End Select
            ' The 1-based number becomes a 0-based index. "3" gives 2, while an empty cell or 0
            ' gives -1, clamped to 0, so it falls back to the first type of that shape.
            PL1_puntat_plinto(i) = Math.Max(CInt(Num(r, 4)) - 1, 0)
            ' i pilastri sono numerati ciascuno tra quelli della sua forma
            Select Case Testo(r, 5)
                Case "quadrato" : PL1_tipo_bicch(i) = tipo_bicch.pil_quadrato
                Case "rettangolare" : PL1_tipo_bicch(i) = tipo_bicch.pil_rettangolare
                Case "circolare" : PL1_tipo_bicch(i) = tipo_bicch.pil_circolare
                Case Else : PL1_tipo_bicch(i) = tipo_bicch.nessuno
            End Select
            PL1_puntat_bicch(i) = Math.Max(CInt(Num(r, 6)) - 1, 0)
            PL1_puntat_stra(i) = Math.Max(CInt(Num(r, 7)) - 1, 0)
            PL1_n_plinti += 1
        Next

        ' tipi di trave: i rettangolari e quelli a T sono numerati ciascuno per conto suo
        PL1_tr_rett_numero = 0 : PL1_tr_aT_numero = 0
        For Each r As DataGridViewRow In Righe(dgv_tipitrave)
            ' Index 1 means T-section; anything else, including empty, goes to the rectangular
            ' list with its own counter.
            If Scelta(r, 0, m_sezioniTrave) = 1 Then
                PL1_tr_aT_A(PL1_tr_aT_numero) = Num(r, 1) : PL1_tr_aT_d(PL1_tr_aT_numero) = Num(r, 2)
                PL1_tr_aT_numero += 1
            Else
                PL1_tr_rett_A(PL1_tr_rett_numero) = Num(r, 1) : PL1_tr_rett_B(PL1_tr_rett_numero) = Num(r, 2)
                PL1_tr_rett_numero += 1
            End If
        Next

        ' travi di collegamento tra due punti maglia, con le barre comuni a tutte [mm -> cm]
        PL1_n_travi = 0
        For Each r As DataGridViewRow In Righe(dgv_travi)
            i = PL1_n_travi
            ' Beam ends are 0-based indices of rows in the point grid, and an empty or 0 cell
            ' falls back to the first point.
            PL1_p0_trave(i) = Math.Max(CInt(Num(r, 0)) - 1, 0)
            PL1_p1_trave(i) = Math.Max(CInt(Num(r, 1)) - 1, 0)
            Select Case Testo(r, 2)
                Case "rettangolare" : PL1_tipo_trave(i) = tipo_trave.rettangolare
                Case "a T" : PL1_tipo_trave(i) = tipo_trave.aT
                Case Else : PL1_tipo_trave(i) = tipo_trave.nessuno
            End Select
            PL1_puntat_trave(i) = Math.Max(CInt(Num(r, 3)) - 1, 0)
            PL1_n_travi += 1
        Next
        ' The textboxes hold mm and the stored value is in cm, so 16 becomes 1.6.
        ' AggiornaControlli multiplies by 10 on the way back.
        PL6_tra_phi = Num(txt_tra_phi) / 10
        PL6_tra_staf_phi = Num(txt_tra_staf_phi) / 10

        ' terreni
        PL3_tr_num = 0
        For Each r As DataGridViewRow In Righe(dgv_terreni)
            k = PL3_tr_num
            PL3_tr_nome(k) = Testo(r, 0)
            ' An unknown or empty soil type becomes the first value of tipo_terreno.
            PL3_tr_tipo(k) = CType(Math.Max(Scelta(r, 1, m_tipiTerreno), 0), tipo_terreno)
            PL3_tr_pesoVol(k) = Num(r, 2) : PL3_tr_pesoVolSat(k) = Num(r, 3)
            PL3_tr_angAttr(k) = Num(r, 4) : PL3_tr_coes(k) = Num(r, 5) : PL3_tr_resTaglio(k) = Num(r, 6)
            PL3_tr_rqd(k) = Num(r, 7)
            PL3_tr_num += 1
        Next

        ' stratigrafie e loro strati, nell'ordine delle righe
        PL3_str_numStg = Righe(dgv_stratigrafie).Count
        For k = 0 To PL3_str_numStg - 1
            Dim r As DataGridViewRow = Righe(dgv_stratigrafie)(k)
            ' Only the exact text "sì" sets the water table; "no" and empty both clear it.
            PL3_str_Falda(k) = (Testo(r, 0) = "sì")
            PL3_str_quotaFalda(k) = Num(r, 1)
            PL3_str_tipopr(k) = CType(Math.Max(Scelta(r, 2, m_prove), 0), tipo_prova)
            ' With no test the pointer is -1. Otherwise it is the 1-based number minus one, and it
            ' is not clamped here.
            PL3_str_puntpr(k) = If(PL3_str_tipopr(k) = tipo_prova.Nessuno, -1, CInt(Num(r, 3)) - 1)
            PL3_str_num(k) = 0
        Next
        ' Layers are appended to their stratigraphy in grid order, with no sorting by elevation. A
        ' row whose number is empty, 0 or above the count of stratigraphies is skipped.
        For Each r As DataGridViewRow In Righe(dgv_strati)
            k = CInt(Num(r, 0)) - 1
            If k < 0 OrElse k >= PL3_str_numStg Then Continue For
            PL3_str_quota(PL3_str_num(k), k) = Num(r, 1)
            PL3_str_punter(PL3_str_num(k), k) = Math.Max(CInt(Num(r, 2)) - 1, 0)
            PL3_str_nome(PL3_str_num(k), k) = Testo(r, 3)
            PL3_str_num(k) += 1
        Next

        ' prove penetrometriche, numerate per tipo
        PL3_spt_numProve = 0 : PL3_cpt_numProve = 0
        ' Tests are numbered separately for SPT and CPT. Any text other than "CPT", including
        ' empty, is treated as SPT. Rows with an empty or 0 test number are skipped.
        For Each r As DataGridViewRow In Righe(dgv_prove)
            Dim ip As Integer = CInt(Num(r, 1)) - 1
            If ip < 0 Then Continue For
            If Testo(r, 0) = "CPT" Then
                ' If a higher number appears first, all the slots up to it are created empty with
                ' default names. A first CPT row numbered 3 creates "CPT 1" to "CPT 3", sets the
                ' count to 3 and stores its reading in slot 2.
                If ip >= PL3_cpt_numProve Then
                    For q As Integer = PL3_cpt_numProve To ip
                        PL3_cpt_numCpt(q) = 0 : PL3_cpt_nome(q) = "CPT " & (q + 1).ToString
                    Next
                    PL3_cpt_numProve = ip + 1
                End If
                PL3_cpt_quota(ip, PL3_cpt_numCpt(ip)) = Num(r, 2)
                PL3_cpt_qc(ip, PL3_cpt_numCpt(ip)) = Num(r, 3)
                PL3_cpt_fs(ip, PL3_cpt_numCpt(ip)) = Num(r, 4)
                PL3_cpt_numCpt(ip) += 1
            Else
                If ip >= PL3_spt_numProve Then
                    For q As Integer = PL3_spt_numProve To ip
                        PL3_spt_numSpt(q) = 0 : PL3_spt_nome(q) = "SPT " & (q + 1).ToString
                    Next
                    PL3_spt_numProve = ip + 1
                End If
                PL3_spt_quota(ip, PL3_spt_numSpt(ip)) = Num(r, 2)
                PL3_spt_Nspt(ip, PL3_spt_numSpt(ip)) = Num(r, 3)
                PL3_spt_numSpt(ip) += 1
            End If
        Next

        ' norma
        PL5_NTC_ok = (cb_norma.SelectedIndex <= 0)
        PL5_EC_ok = (cb_norma.SelectedIndex = 1)
        PL5_DM_ok = (cb_norma.SelectedIndex >= 2)
        PL4_DM_SLU_ok = (cb_norma.SelectedIndex = 2)
        PL4_DM_TA_ok = (cb_norma.SelectedIndex = 3)
        ' Any index other than 0, including no selection, gives approach 2.
        PL5_NTC_appro = If(cb_approccio.SelectedIndex = 0, ApprocciNTC.approccio1, ApprocciNTC.approccio2)

        ' sisma: la verifica delle travi di collegamento secondo la norma scelta
        PL11_Sisma_NTC_OK = ck_sisma.Checked : PL11_Sisma_EC_OK = ck_sisma.Checked : PL11_Sisma_DM_OK = ck_sisma.Checked
        ' The zone enums are read as combo index + 1, so no selection (-1) casts to 0.
        ' AggiornaControlli subtracts 1.
        PL11_Sisma_NTC_Zona = CType(cb_zona.SelectedIndex + 1, Sisma_NTC_zona)
        PL11_Sisma_EC_Zona = CType(cb_zona.SelectedIndex + 1, Sisma_EC_zona)
        PL11_Sisma_DM_Grado = m_gradiDM(Math.Max(cb_grado.SelectedIndex, 0))
        PL11_Sisma_NTC_Ttipo = CType(Math.Max(cb_sottosuolo.SelectedIndex, 0), Sisma_NTC_tipo)
        PL11_Sisma_NTC_Ctop = CType(Math.Max(cb_ctop.SelectedIndex, 0), Sisma_NTC_Ctop)
        PL11_Sisma_NTC_Ag = Num(txt_ag)
        PL11_Sisma_NTC_Fo = Num(txt_fo)

        ' Every change of input invalidates the previous geotechnical and structural results, so
        ' later reports need a new analysis.
        CancellaRisultati()
        TestoInfoGenerali(False)
        AggiornaSemaforini()
    End Sub

    ' Tipo di plinto della riga: geometria, magrone, copriferri, armatura inferiore (un campo per
    ' direzione) e pali.
    Private Sub LeggiTipoPlinto(ByVal r As DataGridViewRow, ByVal tp As tipo_plinto, ByVal t As Integer)
        Dim a As Double = Num(r, 1)
        Dim b As Double = If(tp = tipo_plinto.quadrato, a, Num(r, 2))
        Dim c As Double = Num(r, 4), d As Double = Num(r, 5), e As Double = Num(r, 6), f As Double = Num(r, 7)
        ' senza le distanze il pilastro sta al centro
        If c + d <= 0 Then c = 0.5 * b : d = 0.5 * b
        If e + f <= 0 Then e = 0.5 * a : f = 0.5 * a
        Dim nx As Integer = CInt(Num(r, 12)), ny As Integer = CInt(Num(r, 14))
        Dim fx As Integer = IndiceFerro(Num(r, 13) / 10), fy As Integer = IndiceFerro(Num(r, 15) / 10)
        Dim tpal As Integer = CInt(Num(r, 16)) - 1
        Dim pali As New List(Of Double())
        ' Piles are read only when a pile type is given. "-50 0; 50 0" gives two piles, and any
        ' piece that is not exactly two numbers is skipped without notice.
        If tpal >= 0 Then
            For Each s As String In Testo(r, 17).Split(";"c)
                Dim xy() As String = s.Trim.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                Dim x, y As Double
                If xy.Length = 2 AndAlso Double.TryParse(xy(0), x) AndAlso Double.TryParse(xy(1), y) Then pali.Add(New Double() {x, y})
            Next
        End If
        If tp = tipo_plinto.quadrato Then
            PL1_pl_quad_A(t) = a : PL1_pl_quad_B(t) = b : PL1_pl_quad_H(t) = Num(r, 3)
            PL1_pl_quad_c(t) = c : PL1_pl_quad_d(t) = d : PL1_pl_quad_e(t) = e : PL1_pl_quad_f(t) = f
            ' Lean concrete is always present, and the flag tested by Capitolo_8 for Cap8_1_2 is
            ' set to False for every type read here.
            PL1_pl_quad_magr(t) = True : PL1_pl_quad_magrS(t) = False
            PL1_pl_quad_magr_spess(t) = Num(r, 8) : PL1_pl_quad_magr_largh(t) = Num(r, 9)
            PL1_pl_quad_QTpSoll(t) = QuotaTipoSoll.a_sopra
            ' The same two cover values serve both the bottom and the top faces. Bottom bars are
            ' straight, and there are no top bars.
            PL6_quad_inf_r2(t) = Num(r, 10) : PL6_quad_inf_r1(t) = Num(r, 11)
            PL6_quad_sup_r2(t) = Num(r, 10) : PL6_quad_sup_r1(t) = Num(r, 11)
            PL6_quad_tipoInf(t) = tipo_ferro_inf.dritto : PL6_quad_tipoSup(t) = tipo_ferro_sup.nessuno : PL6_quad_distr(t) = 1
            ' The x bars go in slot (t,0,1,0) and the y bars in (t,0,0,0), each with one field.
            ' The slots whose second index is 1 get no fields.
            PL7_quad_camp_numCam(t, 0, 1) = 1 : PL7_quad_camp_numFer(t, 0, 1, 0) = nx : PL7_quad_camp_puntatF(t, 0, 1, 0) = fx
            PL7_quad_camp_numCam(t, 0, 0) = 1 : PL7_quad_camp_numFer(t, 0, 0, 0) = ny : PL7_quad_camp_puntatF(t, 0, 0, 0) = fy
            PL7_quad_camp_numCam(t, 1, 0) = 0 : PL7_quad_camp_numCam(t, 1, 1) = 0
            PL10_quad_num_paliplinto(t) = pali.Count
            For k As Integer = 0 To pali.Count - 1
                PL10_quad_x_palo(t, k) = pali(k)(0) : PL10_quad_y_palo(t, k) = pali(k)(1)
                ' Each pile takes its length from its pile type, with both angles set to 0.
                PL10_quad_puntat_palo(t, k) = tpal : PL10_quad_lung_palo(t, k) = PL10_pal_cls_lung(tpal)
                PL10_quad_beta_palo(t, k) = 0 : PL10_quad_teta_palo(t, k) = 0 : PL10_quad_cern_palo(t, k) = False
            Next
        Else
            ' Same layout as the square branch, written to the rectangular arrays.
            PL1_pl_rett_A(t) = a : PL1_pl_rett_B(t) = b : PL1_pl_rett_H(t) = Num(r, 3)
            PL1_pl_rett_c(t) = c : PL1_pl_rett_d(t) = d : PL1_pl_rett_e(t) = e : PL1_pl_rett_f(t) = f
            PL1_pl_rett_magr(t) = True : PL1_pl_rett_magrS(t) = False
            PL1_pl_rett_magr_spess(t) = Num(r, 8) : PL1_pl_rett_magr_largh(t) = Num(r, 9)
            PL1_pl_rett_QTpSoll(t) = QuotaTipoSoll.a_sopra
            PL6_rett_inf_r2(t) = Num(r, 10) : PL6_rett_inf_r1(t) = Num(r, 11)
            PL6_rett_sup_r2(t) = Num(r, 10) : PL6_rett_sup_r1(t) = Num(r, 11)
            PL6_rett_tipoInf(t) = tipo_ferro_inf.dritto : PL6_rett_tipoSup(t) = tipo_ferro_sup.nessuno : PL6_rett_distr(t) = 1
            PL7_rett_camp_numCam(t, 0, 1) = 1 : PL7_rett_camp_numFer(t, 0, 1, 0) = nx : PL7_rett_camp_puntatF(t, 0, 1, 0) = fx
            PL7_rett_camp_numCam(t, 0, 0) = 1 : PL7_rett_camp_numFer(t, 0, 0, 0) = ny : PL7_rett_camp_puntatF(t, 0, 0, 0) = fy
            PL7_rett_camp_numCam(t, 1, 0) = 0 : PL7_rett_camp_numCam(t, 1, 1) = 0
            PL10_rett_num_paliplinto(t) = pali.Count
            For k As Integer = 0 To pali.Count - 1
                PL10_rett_x_palo(t, k) = pali(k)(0) : PL10_rett_y_palo(t, k) = pali(k)(1)
                PL10_rett_puntat_palo(t, k) = tpal : PL10_rett_lung_palo(t, k) = PL10_pal_cls_lung(tpal)
                PL10_rett_beta_palo(t, k) = 0 : PL10_rett_teta_palo(t, k) = 0 : PL10_rett_cern_palo(t, k) = False
            Next
        End If
    End Sub

    ''' <summary>
    ''' Riporta nelle schede i dati generali del lavoro (la norma, il sisma, le barre delle travi) e
    ''' svuota le griglie.
    ''' </summary>
    Public Sub AggiornaControlli()
        ' The grids are only emptied, not refilled from the job data. The combos and textboxes get
        ' the general settings through the reverse of LeggiDati's mappings.
        For Each g As DataGridView In New DataGridView() {dgv_punti, dgv_plinti, dgv_pilastri, dgv_pali, dgv_tipitrave, dgv_travi, dgv_terreni, dgv_strati, dgv_stratigrafie, dgv_prove}
            g.Rows.Clear()
        Next
        If PL5_DM_ok Then
            ' DM with allowable stresses is index 3, and DM with limit states is index 2.
            cb_norma.SelectedIndex = If(PL4_DM_TA_ok, 3, 2)
        ElseIf PL5_EC_ok Then
            cb_norma.SelectedIndex = 1
        Else
            cb_norma.SelectedIndex = 0
        End If
        cb_approccio.SelectedIndex = If(PL5_NTC_appro = ApprocciNTC.approccio1, 0, 1)
        txt_tra_phi.Text = (PL6_tra_phi * 10).ToString
        txt_tra_staf_phi.Text = (PL6_tra_staf_phi * 10).ToString
        ck_sisma.Checked = If(PL5_DM_ok, PL11_Sisma_DM_OK, If(PL5_EC_ok, PL11_Sisma_EC_OK, PL11_Sisma_NTC_OK))
        ' Uses the Eurocode zone when that code is active, and the NTC zone otherwise, including
        ' under DM.
        cb_zona.SelectedIndex = If(PL5_EC_ok, CInt(PL11_Sisma_EC_Zona), CInt(PL11_Sisma_NTC_Zona)) - 1
        cb_grado.SelectedIndex = Array.IndexOf(m_gradiDM, PL11_Sisma_DM_Grado)
        cb_sottosuolo.SelectedIndex = CInt(PL11_Sisma_NTC_Ttipo)
        cb_ctop.SelectedIndex = CInt(PL11_Sisma_NTC_Ctop)
        txt_ag.Text = PL11_Sisma_NTC_Ag.ToString
        txt_fo.Text = PL11_Sisma_NTC_Fo.ToString
        Me.Text = g_dp.IntestazioneProgramma(False)
        TestoInfoGenerali(False)
        AggiornaSemaforini()
    End Sub
#End Region

#Region "Riepilogo"
    ''' <summary>
    ''' Riepilogo del lavoro nel riquadro a destra: dati, norma e stato delle analisi; con
    ''' dettagli anche i risultati principali di ogni punto maglia.
    ''' </summary>
    Public Sub TestoInfoGenerali(ByVal dettagli As Boolean)
        ' Per-point details are added only when requested and the geotechnical analysis is done.
        ' Points without a footing are skipped.
        Dim s As New System.Text.StringBuilder
        s.AppendLine(g_dp.IntestazioneProgramma(False))
        s.AppendLine()
        s.AppendLine("Punti maglia: " & PL1_n_plinti.ToString)
        s.AppendLine("Tipi di plinto: " & (PL1_pl_quad_numero + PL1_pl_rett_numero).ToString)
        s.AppendLine("Tipi di pilastro: " & (PL1_pil_quad_numero + PL1_pil_rett_numero + PL1_pil_circ_numero).ToString)
        s.AppendLine("Tipi di palo: " & PL10_pal_num.ToString)
        s.AppendLine("Travi di collegamento: " & TraviUtilizzate().ToString)
        s.AppendLine("Terreni: " & PL3_tr_num.ToString & ", stratigrafie: " & PL3_str_numStg.ToString)
        s.AppendLine("Casi di carico: " & PL2_cascar_num.ToString & If(PL2_cascar_tamp_usa, " (con tamponature)", ""))
        If PL5_NTC_ok Then
            s.AppendLine("Norma: NTC 08, " & If(PL5_NTC_appro = ApprocciNTC.approccio1, "approccio 1", "approccio 2"))
        ElseIf PL5_EC_ok Then
            s.AppendLine("Norma: Eurocodici")
        ElseIf PL5_DM_ok Then
            s.AppendLine("Norma: D.M., " & If(PL4_DM_TA_ok, "tensioni ammissibili", "stati limite"))
        End If
        s.AppendLine()
        s.AppendLine("Analisi geotecnica: " & If(AnalisiGeoOK, "eseguita", "da eseguire"))
        s.AppendLine("Analisi strutturale: " & If(AnalisiStrOK, "eseguita", "da eseguire"))
        If dettagli AndAlso AnalisiGeoOK Then
            For i As Integer = 0 To PL1_n_plinti - 1
                If PL1_tipo_plinto(i) = tipo_plinto.nessuno Then Continue For
                s.AppendLine()
                s.AppendLine(NomePuntoMaglia(i, True, True))
                ' A safety factor that is infinite is left out rather than printed.
                If PL9_ver(i).cp_calcolata AndAlso Not Double.IsInfinity(PL9_ver(i).cp_fs) Then
                    s.AppendLine(String.Format("  capacità portante: Fs = {0:0.00}", PL9_ver(i).cp_fs))
                End If
                If PL9_ver(i).ced_calcolati Then
                    s.AppendLine(String.Format("  cedimento: {0:0.00} cm", PL9_ver(i).ced_cedim))
                End If
                If PL9_ver(i).sc_calcolati AndAlso Not Double.IsInfinity(PL9_ver(i).sc_fs) Then
                    s.AppendLine(String.Format("  scorrimento: Fs = {0:0.00}", PL9_ver(i).sc_fs))
                End If
                If PL9_ver(i).flex_calcolata Then
                    ' The worst of the four bending factors is shown. With x sides 2.1 and 1.8 and
                    ' y sides 3.0 and 2.5, "Fs = 1.80" is printed.
                    s.AppendLine(String.Format("  flessione: Fs = {0:0.00}", Math.Min(Math.Min(PL9_ver(i).flex_mom_fs_x_sx, PL9_ver(i).flex_mom_fs_x_dx), _
                                                                                      Math.Min(PL9_ver(i).flex_mom_fs_y_sx, PL9_ver(i).flex_mom_fs_y_dx))))
                    ' Under DM punching has a numeric factor; the other codes only report pass or
                    ' fail.
                    If PL5_DM_ok Then
                        s.AppendLine(String.Format("  punzonamento: {0:0.00}", PL9_ver(i).punz_dm_fs))
                    Else
                        s.AppendLine("  punzonamento: " & If(PL9_ver(i).punz_ec_ok, "verificato", "non verificato"))
                    End If
                End If
            Next
        End If
        txt_info.Text = s.ToString
    End Sub

    ''' <summary>Indicatori dello stato dei dati, delle analisi e della relazione.</summary>
    Public Sub AggiornaSemaforini()
        ' Data count as complete with at least one grid point and one load case.
        Dim dati As Boolean = PL1_n_plinti > 0 AndAlso PL2_cascar_num > 0
        Semaforo(lb_sem_dati, dati, "Dati completi", "Dati incompleti")
        Semaforo(lb_sem_analisi, AnalisiGeoOK AndAlso AnalisiStrOK, "Analisi eseguita", "Analisi da eseguire")
        Semaforo(lb_sem_relazione, RelazioneOk, "Relazione disponibile", "Relazione non disponibile")
    End Sub

    Private Shared Sub Semaforo(ByVal l As Label, ByVal ok As Boolean, ByVal si As String, ByVal no As String)
        ' Green with the "si" text when ok, red with the "no" text otherwise.
        l.BackColor = If(ok, Color.LightGreen, Color.LightCoral)
        l.Text = If(ok, si, no)
    End Sub
#End Region

#Region "Comandi"
    Private Sub m_nuovo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_nuovo.Click
        ' NuovoLavoro resets the job, then AggiornaControlli empties the grids and shows the new
        ' settings.
        NuovoLavoro()
        AggiornaControlli()
    End Sub

    Private Sub m_esci_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_esci.Click
        Me.Close()
    End Sub

    Private Sub m_carichi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_carichi.Click
        ' Reading the grids first gives the load-case dialog the current points, and also clears
        ' earlier results.
        LeggiDati()
        Using f As New CasiCaricoAuto
            f.FormPrincipale = Me
            f.ShowDialog(Me)
        End Using
        TestoInfoGenerali(False)
        AggiornaSemaforini()
    End Sub

    Private Sub m_esegui_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_esegui.Click
        ' The grids are read again so the analysis runs on what is on screen. Afterwards the
        ' summary includes per-point results.
        LeggiDati()
        Using f As New FrmMsgEsecuzioneBgt
            f.MsgOpzioniChiusura = FrmMsgEsecuzioneBgt.OpzioniChiusura.Manuale
            f.MsgFunzioneAvvio = AddressOf VerificheStrGeo.EseguiAnalisi
            f.MsgMostraMessaggi = True
            f.ShowDialog(Me)
        End Using
        TestoInfoGenerali(True)
        AggiornaSemaforini()
    End Sub

    Private Sub m_infover_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_infover.Click
        Using f As New InfoVer
            f.ShowDialog(Me)
        End Using
    End Sub

    Private Sub m_rel_crea_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_rel_crea.Click
        g_dp.ProgSalvaRelazione(dlg_relazione, AddressOf ModuloRelazione.CreaRelazione, True, True, "")
    End Sub

    Private Sub m_rel_sigma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_rel_sigma.Click
        g_dp.ProgSalvaRelazione(dlg_relazione, AddressOf ModuloRelazione.Relazione_SigmaTutti, True, True, "")
    End Sub

    Private Sub m_rel_computo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_rel_computo.Click
        g_dp.ProgSalvaRelazione(dlg_relazione, AddressOf RelazioneComputo, True, True, "")
    End Sub

    ''' <summary>Relazione del computo metrico di calcestruzzo e acciaio di tutti i plinti.</summary>
    Public Function RelazioneComputo() As RelRelazione
        ' The quantities are computed before the chapter that prints them is written.
        ModuloRelazione.CalcolaComputo(0, True)
        Dim rl As New RelRelazione
        ModuloRelazione.Cap_Computo(rl)
        Return rl
    End Function

    Private Sub m_rel_opz_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_rel_opz.Click
        Using f As New OpzRelazione
            f.ShowDialog(Me)
        End Using
    End Sub

    Private Sub m_rel_opzsigma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_rel_opzsigma.Click
        Using f As New OpzRelSigma
            f.ShowDialog(Me)
        End Using
    End Sub

    ' Indici di tutti i punti maglia, da passare ai programmi dei pali.
    Private Function TuttiIPunti() As Integer()
        ' All point indices from 0 to PL1_n_plinti − 1, or an empty array when there are no
        ' points.
        Return Enumerable.Range(0, PL1_n_plinti).ToArray()
    End Function

    Private Sub m_ispali_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_ispali.Click
        ' The grid data are read first so the export uses current values.
        LeggiDati()
        VerificheStrGeo.LanciaIsPali(TuttiIPunti())
    End Sub

    Private Sub m_ispalificate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_ispalificate.Click
        LeggiDati()
        VerificheStrGeo.LanciaIsPalificate(TuttiIPunti())
    End Sub
#End Region

End Class
