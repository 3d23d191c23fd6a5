' Collects, for a set of nodes of a 3D frame model, the forces of the bars meeting at each node,
' summed per load case and per sestetto into the n33_ table, then finds where each of the six
' components peaks. ni10_riempi_database_temporaneo must run first: it fills ni31_nomnod with the
' base node and the other selected nodes, fills ni31_nomast and ni31_versoasta with one bar per
' base-bar slot through ni10_asta_congruente_, and builds the reference origin and axes.
' ni10_esegui then reads each active case and adds one row per sestetto and node, into which
' ni10_inseriscisollecitazione adds each bar's transformed forces. ni10_ricercamassimi then
' locates the extremes; ni10_fil_aprifile loads the settings these routines read, and
' ni10_gen_imposta_canarini only sets tooltips.
Imports System.IO
Imports NodiInviluppo.VarBan
Imports p_leggi3D
Imports p_gest

Partial Public Class NI00_principale
    Inherits System.Windows.Forms.Form

#Region "ROUTINE ESECUZIONE"


    ''' <summary>
    ''' Builds the table from scratch: the row count is reset, and each active case yields
    ''' sas.nroses × ni31_nronod rows. For example, 2 active cases with 3 sestetti and 4 nodes give
    ''' 24 rows. Each row sums the contributions of all ni31_numeroastebase bars. A failure while
    ''' reading a case or while inserting a bar leaves the rows built so far, and
    ''' ni10_ricercamassimi is not run.
    ''' </summary>
    Sub ni10_esegui()

        Dim ind, pc, ind2, k As Integer
        Dim ritorno As Integer = 1

        Dim sas As New LegAst

        ' The counter is shared with ni10_ricercamassimi and the copy commands, so it must be
        ' zeroed before rows are appended.
        n33_nrosol = 0

        For pc = 0 To ni32_casi3d.nrocas_cas - 1
            If ni31_cas_attivo(pc) = 1 Then
                ' The same LegAst object is reloaded for each active case, so sas only ever holds
                ' the forces of the current case when ni10_inseriscisollecitazione reads it.
                Call sas.LegAst(gest.Gestionale.ge2_dir.dirlav, 1, ni32_casi3d.nomcas_cas(pc), ritorno)
                If ritorno = 0 Then Exit Sub
                For ind = 0 To sas.nroses - 1
                    For ind2 = 0 To ni31_nronod - 1
                        ' The check runs before incrementing, so at most 10000 rows are stored and
                        ' the row that would exceed the limit is never written.
                        If n33_nrosol = 10000 Then
                            MsgBox("E' stato raggiunto il numero massimo di sollecitazioni.", vbExclamation + vbOKOnly, "SOLLECITAZIONI NODO")
                            ritorno = 0
                            Exit Sub
                        End If
                        n33_nrosol += 1
                        n33_caso(n33_nrosol - 1) = ni32_casi3d.nomcas_cas(pc)
                        n33_sestetto(n33_nrosol - 1) = ind
                        n33_nodo(n33_nrosol - 1) = ni31_nomnod(ind2)
                        ' The six components must start at zero because
                        ' ni10_inseriscisollecitazione accumulates with += rather than assigning.
                        For k = 0 To 5
                            n33_sollec(k, n33_nrosol - 1) = 0
                        Next k
                        ' k is reused here as the base-bar slot; the per-bar values are summed
                        ' into the row index n33_nrosol - 1 that was just created.
                        For k = 0 To ni31_numeroastebase - 1
                            Call ni10_inseriscisollecitazione(sas, ind, n33_nrosol - 1, ind2, k, ritorno)
                            If ritorno = 0 Then Exit Sub
                        Next k
                    Next ind2
                Next ind
            End If
        Next pc

        Call ni10_ricercamassimi()

    End Sub

    ''' <summary>
    ''' Stores in n33_punmax(0, c) the row index of the smallest value of component c and in
    ''' n33_punmax(1, c) that of the largest. The comparisons are strict, so on ties the earliest
    ''' row wins. For example, component values 3, -2, 5 give minimum row 1 and maximum row 2. With
    ''' no rows, every pointer stays 0.
    ''' </summary>
    Sub ni10_ricercamassimi()

        Dim ind, k As Integer

        ' Both pointers start at row 0, which acts as the first candidate; the scan below then
        ' only replaces it when a later row is strictly smaller or larger.
        For k = 0 To 5
            For ind = 0 To 1
                n33_punmax(ind, k) = 0
            Next ind
        Next k

        For k = 0 To n33_nrosol - 1
            For ind = 0 To 5
                If n33_sollec(ind, n33_punmax(0, ind)) > n33_sollec(ind, k) Then n33_punmax(0, ind) = k
                If n33_sollec(ind, n33_punmax(1, ind)) < n33_sollec(ind, k) Then n33_punmax(1, ind) = k
            Next ind
        Next k

    End Sub

    ''' <summary>
    ''' Adds to row punsol the forces of one bar at the end that touches node punnod, expressed in
    ''' the reference system prepared by ni10_riempi_database_temporaneo. It relies on ni31_nomast
    ''' and ni31_versoasta for the pair (punnod, punast), so that routine must have filled them. A
    ''' failed position lookup returns ritorno = 0 before anything is added.
    ''' </summary>
    Sub ni10_inseriscisollecitazione(ByVal sas As LegAst, ByVal punses As Integer, _
                                     ByVal punsol As Integer, ByVal punnod As Integer, ByVal punast As Integer, _
                                     ByRef ritorno As Integer)
        '---------------------------------------------------------------------------
        ' "punnod" e "punast" puntano ai numeri 1...n33_nodi e 1...n33_astebase
        '  coefficiente N punta al numero di sestetto
        '---------------------------------------------------------------------------
        Dim tx(2) As Double, tm(2) As Double

        Dim pro As Integer, posiz As Integer
        Dim vort(2) As Double, vorm(2) As Double, vori(2) As Double
        Dim vorx() As Double, tmpx() As Double
        Dim pun3dax As Integer, pun3dNodoBase As Integer
        Dim punori As Integer

        '-------------------------------------------  determina parametro pro_
        If ni31_versoasta(punnod, punast) = 1 Then
            ' ni31_versoasta = 1 means the node is the bar's second end (punco2), so the last
            ' section (nropro - 1) is read; otherwise the node is the first end and section 0 is
            ' used.
            pro = sas.nropro - 1
        Else
            pro = 0
        End If

        '-----------------------------------------------------  determina posiz
        posiz = sas.punPosSol_(ni31_nomast(punnod, punast), punses, pro, ritorno)
        ' On a failed lookup posiz is not used, so the row keeps only the contributions of the
        ' bars already processed.
        If ritorno = 0 Then Exit Sub

        '------------------------------------------ puntatore case 3d dell'asta
        pun3dax = ni32_str3d.punAstaDaNome_(ni31_nomast(punnod, punast))

        '-------------------------------------------------- pun3d del nodo base
        If ni31_assiris_coordsuNodobase = 1 Then
            ' When the base-node geometry is requested, every node uses the local axes of the bar
            ' in the same slot at node 0, so all nodes share one orientation; otherwise each bar's
            ' own axes are used.
            pun3dNodoBase = ni32_str3d.punAstaDaNome_(ni31_nomast(0, punast))
        Else
            pun3dNodoBase = pun3dax
        End If

        '-------------------------------------------------  versori del 3d-ast
        punori = ni32_str3d.m3d_punori(pun3dNodoBase)
        ' vort, vorm and vori receive the three local unit vectors of the chosen bar, taking its
        ' orientation angle from the orientation table entry that the bar points to.
        Call ni32_str3d.VersoriSistemaLocaleAsta(pun3dNodoBase, _
                                                 ni32_oriem.angolo_ori(punori), _
                                                 vort, vorm, vori)

        '--------------------------------------------------------------- imposta
        Call SistRif_forze_cond.SRF41_imposta_riferimenti(ni31_rifRis_origine, vort, vorm, vori, _
                                       ni31_rifRis_vers_i, ni31_rifRis_vers_j, ni31_rifRis_vers_k, _
                                       1, ni31_versoasta(punnod, punast), ni31_assiris_reazioni)

        '-------------------------------------------------------- sollecitazioni
        ReDim tmpx(2)
        tmpx(0) = sas.forx(posiz)
        tmpx(1) = sas.fory(posiz)
        tmpx(2) = sas.forz(posiz)
        ' vorx takes a reference to the same array, and the following ReDim allocates a fresh
        ' tmpx, so the forces in vorx are not overwritten by the moments written next.
        vorx = tmpx
        ReDim tmpx(2)
        tmpx(0) = sas.momx(posiz)
        tmpx(1) = sas.momy(posiz)
        tmpx(2) = sas.momz(posiz)
        Call SistRif_forze_cond.SRF42_forze_risultanti(vorx, tmpx, tx, tm)

        ' Components 0 to 2 hold forces and 3 to 5 moments; accumulating them sums the
        ' contributions of all base bars of the node into one resultant.
        n33_sollec(0, punsol) += tx(0)
        n33_sollec(1, punsol) += tx(1)
        n33_sollec(2, punsol) += tx(2)
        n33_sollec(3, punsol) += tm(0)
        n33_sollec(4, punsol) += tm(1)
        n33_sollec(5, punsol) += tm(2)

    End Sub
#End Region

#Region "AGGIORNA DATABASE TEMPORANEO"

    ''' <summary>
    ''' Prepares the node list, the bar for each node and base-bar slot, and the reference frame
    ''' that ni10_esegui needs. It stops with ritorno = 0 and a message on the first missing item:
    ''' no base bars, base node not in the model, no nodes selected, a slot with no matching bar, or
    ''' a pilot bar not found. The arrays decAsta and decSez hold at most 101 decoded ranges.
    ''' </summary>
    Sub ni10_riempi_database_temporaneo(ByRef ritorno As Integer)


        Dim decAsta(100) As Integer, decSez(100) As Integer
        Dim ind, ind2, ind3, ind4, ind5, punast, punnodbase, punnod As Integer
        Dim assesis(2) As Double, nodorig(2) As Double
        Dim messaggio As String

        ritorno = 1

        '-----------------------------------------------------------------------
        '                     Verifica presenza aste base
        '-----------------------------------------------------------------------

        If ni31_numeroastebase < 1 Then
            ritorno = 0
            MsgBox("Non sono presenti aste base.", MsgBoxStyle.Information, gest.Gestionale.ge2_TITOLOPROG)
            Exit Sub
        End If

        '-----------------------------------------------------------------------
        '                    Caricamento nodo base
        '-----------------------------------------------------------------------
        ni31_nronod = 0
        ' A base-node name of 0 means none is given; the first node found by the selection below
        ' then becomes node 0.
        If ni31_nomenodobase <> 0 Then
            For ind = 0 To ni32_str3d.m3d_nronod - 1
                If ni32_str3d.m3d_nomnod(ind) = ni31_nomenodobase Then
                    ni31_nronod = 1
                    ni31_nomnod(ni31_nronod - 1) = ni31_nomenodobase
                    Exit For
                End If
            Next ind
            If ni31_nronod = 0 Then
                ritorno = 0
                MsgBox("Nodo base non presente.", MsgBoxStyle.Information, "NODO BASE")
                Exit Sub
            End If
        End If


        '-----------------------------------------------------------------------
        '                  Caricamento altri nodi
        '-----------------------------------------------------------------------

        '-----------------------  Selezione per Nome

        If ni31_sel_tiposelezione = 0 Then

            ' ind3 receives the number of ranges decoded from the name string; decAsta and decSez
            ' are read from index 1 to ind3 as range bounds.
            Call VarieBanali.decodi_selezi(ni31_sel_stringanominodi, ind3, decAsta, decSez, ritorno)
            If ritorno = 0 Then Exit Sub
            For ind = 0 To ni32_str3d.m3d_nronod - 1
                ' The base node is skipped so it is not listed twice; Exit For stops at the first
                ' matching range so a node inside overlapping ranges is added only once.
                If ni32_str3d.m3d_nomnod(ind) <> ni31_nomenodobase Then
                    For ind2 = 1 To ind3
                        If VarieBanali.valoreInternoIntervallo_(decAsta(ind2), decSez(ind2), ni32_str3d.m3d_nomnod(ind)) = 1 Then
                            ' incrIndice_ raises ni31_nronod with a limit of 1000; a zero result
                            ' ends the routine without storing the node.
                            ritorno = VarieBanali.incrIndice_(ni31_nronod, 1000, "numero nodi", 1, 0)
                            If ritorno = 0 Then Exit Sub
                            ni31_nomnod(ni31_nronod - 1) = ni32_str3d.m3d_nomnod(ind)
                            Exit For
                        End If
                    Next ind2
                End If
            Next ind

            '-------------------------------  Selezione per scheda-descrizione

        ElseIf ni31_sel_tiposelezione = 1 Then

            ' Here nodes are chosen by their description pointer instead of by name; the base node
            ' is again excluded.
            For ind = 0 To ni32_str3d.m3d_nronod - 1
                If ni32_str3d.m3d_pundeN(ind) = ni31_sel_nodiPunDes And _
                   Not ni32_str3d.m3d_nomnod(ind) = ni31_nomenodobase Then
                    ritorno = VarieBanali.incrIndice_(ni31_nronod, 1000, "numero nodi", 1, 0)
                    If ritorno = 0 Then Exit Sub
                    ni31_nomnod(ni31_nronod - 1) = ni32_str3d.m3d_nomnod(ind)
                End If
            Next ind

        End If

        If ni31_nronod = 0 Then
            ritorno = 0
            MsgBox("Nodi non presenti.", MsgBoxStyle.Information, gest.Gestionale.ge2_TITOLOPROG)
            Exit Sub
        End If

        '-----------------------------------------------------------------------
        '                     Ricerca aste associate ai nodi
        '-----------------------------------------------------------------------
        punnodbase = ni32_str3d.punNodoDaNome_(ni31_nomnod(0))
        punnod = ni32_str3d.m3d_punnod(punnodbase)

        For ind = 0 To ni31_nronod - 1
            For ind2 = 0 To ni31_numeroastebase - 1
                ' -1 marks a slot still without a bar; ni10_asta_congruente_ only writes a name on
                ' success, so a -1 left after the search means no bar was found.
                ni31_nomast(ind, ind2) = -1
                '-------------------------------------- aste convergenti al nodo

                If ind = 0 And ni31_nomenodobase <> 0 Then

                    ' For the given base node the bar is taken by name from ni31_nomiastebase; a
                    ' name not in the model gives -1, which ni10_asta_congruente_ rejects.
                    punast = ni32_str3d.punAstaDaNome_(ni31_nomiastebase(ind2))
                    Call ni10_asta_congruente_(ind, ind2, punast)

                    '-------------------------  Selezione per Nome
                ElseIf ni31_sel_tiposelezione = 0 Then

                    Call VarieBanali.decodi_selezi(ni31_sel_stringanomiaste(ind2), _
                                                    ind3, decAsta, decSez, ritorno)
                    If ritorno = 0 Then Exit Sub

                    For ind4 = 0 To ni32_str3d.m3d_nroast - 1
                        For ind5 = 1 To ind3
                            If VarieBanali.valoreInternoIntervallo_(decAsta(ind5), _
                                                                    decSez(ind5), ni32_str3d.m3d_nomast(ind4)) = 1 Then
                                ' The first bar that is both in range and touches the node is
                                ' taken; the jump skips the rest of the scan, so later matching
                                ' bars are ignored.
                                If ni10_asta_congruente_(ind, ind2, ind4) = 1 Then GoTo AssAstaTrovataNome
                            End If
                        Next ind5
                    Next ind4

                    '-------------------------------  Selezione per scheda-descrizone 
                ElseIf ni31_sel_tiposelezione = 1 Then

                    For ind4 = 0 To ni32_str3d.m3d_nroast - 1
                        If ni32_str3d.m3d_pundes(ind4) = ni31_sel_astePundes(ind2) Then
                            ' As in the name search, only the first bar with the given description
                            ' that touches the node is kept.
                            If ni10_asta_congruente_(ind, ind2, ind4) = 1 Then GoTo AssAstaTrovataNome
                        End If
                    Next ind4

                End If

AssAstaTrovataNome:
                If ni31_nomast(ind, ind2) = -1 Then

                    messaggio = "Nome nodo: " & CStr(ni31_nomnod(ind)) & vbCr
                    ' The slot number is shown counted from 1, while ind2 counts from 0.
                    messaggio = messaggio & "Numero asta-base non trovata: " & Str(ind2 + 1)
                    MsgBox(messaggio, vbOKOnly + vbExclamation, "RICERCA ASTA ASSOCIATA")
                    ritorno = 0
                    Exit Sub
                End If

            Next ind2
        Next ind

        '------------------------------------------------------- sistema di riferimento

        '------------------------------------------------------------------versori

        If ni31_assiris_tipo = 1 Then        '-------------------- sistema globale

            ' The global system keeps the unit axes X, Y, Z with zero offset, so forces stay in
            ' global components at the node.
            ni31_rifRis_origine(0) = 0
            ni31_rifRis_origine(1) = 0
            ni31_rifRis_origine(2) = 0

            ni31_rifRis_vers_i(0) = 1
            ni31_rifRis_vers_i(1) = 0
            ni31_rifRis_vers_i(2) = 0

            ni31_rifRis_vers_j(0) = 0
            ni31_rifRis_vers_j(1) = 1
            ni31_rifRis_vers_j(2) = 0

            ni31_rifRis_vers_k(0) = 0
            ni31_rifRis_vers_k(1) = 0
            ni31_rifRis_vers_k(2) = 1


        ElseIf ni31_assiris_tipo = 0 Then      '----------------------- sistema dato

            ni31_rifRis_origine(0) = ni31_assiris_origine(0)
            ni31_rifRis_origine(1) = ni31_assiris_origine(1)
            ni31_rifRis_origine(2) = ni31_assiris_origine(2)

            For ind = 0 To 2
                ni31_rifRis_vers_i(ind) = ni31_assiris_X(ind)
                ni31_rifRis_vers_j(ind) = ni31_assiris_Y(ind)
            Next ind

            ' k is built from the given i and j, then j is rebuilt from k and i, so j ends up
            ' perpendicular to i even if the given Y was not. For example, X = (1,0,0) and Y =
            ' (1,1,0) give k = (0,0,1) and j = (0,1,0). All three are then scaled to unit length.
            Call v3d.VettoriSpazio_cond.ProdottoVettoriale(ni31_rifRis_vers_i, ni31_rifRis_vers_j, _
                                                       ni31_rifRis_vers_k, 0)
            Call v3d.VettoriSpazio_cond.ProdottoVettoriale(ni31_rifRis_vers_k, ni31_rifRis_vers_i, _
                                                       ni31_rifRis_vers_j, 0)

            Call v3d.VettoriSpazio_cond.VersoreDaVettore(ni31_rifRis_vers_i)
            Call v3d.VettoriSpazio_cond.VersoreDaVettore(ni31_rifRis_vers_j)
            Call v3d.VettoriSpazio_cond.VersoreDaVettore(ni31_rifRis_vers_k)

        Else                             '------------------------- sistema asta

            punast = ni32_str3d.punAstaDaNome_(ni31_assiris_nomeasta)
            If punast = -1 Then
                MsgBox("Asta pilota non trovata.", MsgBoxStyle.Information, gest.Gestionale.ge2_TITOLOPROG)
                ritorno = 0
                Exit Sub
            End If

            ' The pilot bar's local unit vectors become the reference axes directly.
            Call ni32_str3d.VersoriSistemaLocaleAsta(punast, _
                                                     ni32_oriem.angolo_ori(ni32_str3d.m3d_punori(punast)), _
                                                     ni31_rifRis_vers_i, ni31_rifRis_vers_j, ni31_rifRis_vers_k)

            If ni31_assiris_fineasta = 1 Then
                ' punast now holds a node pointer, the bar's second or first end, chosen by
                ' ni31_assiris_fineasta.
                punast = ni32_str3d.m3d_punco2(punast)
            Else
                punast = ni32_str3d.m3d_punco1(punast)
            End If

            ' The origin is the chosen end relative to node 0, not an absolute point. For example,
            ' an end at (5,0,3) and node 0 at (2,0,0) give origin (3,0,3).
            ni31_rifRis_origine(0) = ni32_str3d.m3d_x(punast) - ni32_str3d.m3d_x(punnod)
            ni31_rifRis_origine(1) = ni32_str3d.m3d_y(punast) - ni32_str3d.m3d_y(punnod)
            ni31_rifRis_origine(2) = ni32_str3d.m3d_z(punast) - ni32_str3d.m3d_z(punnod)

        End If

    End Sub

    ''' <summary>
    ''' Accepts the model bar past3d for node slot punnod and base-bar slot punast only if one of
    ''' its ends is that node. It then records the bar name and which end touches the node, and
    ''' returns 1; otherwise it returns 0 and leaves the slot untouched. An index of -1 is rejected
    ''' before any array access.
    ''' </summary>
    Public Function ni10_asta_congruente_(ByVal punnod As Integer, ByVal punast As Integer, _
                                           ByVal past3d As Integer) As Integer
        Dim punco1 As Integer, punco2 As Integer, punnod3d As Integer

        If past3d = -1 Then Return (0)

        punco1 = ni32_str3d.m3d_punco1(past3d)
        punco2 = ni32_str3d.m3d_punco2(past3d)

        ' The node is looked up by name and then mapped to the pointer used in the bar end arrays,
        ' so it can be compared with punco1 and punco2.
        punnod3d = ni32_str3d.punNodoDaNome_(ni31_nomnod(punnod))
        punnod3d = ni32_str3d.m3d_punnod(punnod3d)

        If punco1 = punnod3d Or punco2 = punnod3d Then
            ni31_nomast(punnod, punast) = ni32_str3d.m3d_nomast(past3d)
            ' The first end is tested first, so a bar whose both ends point to this node is
            ' recorded with verso 0.
            If punco1 = punnod3d Then
                ni31_versoasta(punnod, punast) = 0
            ElseIf punco2 = punnod3d Then
                ni31_versoasta(punnod, punast) = 1
            End If
            Return (1)
        End If

        Return (0)

    End Function
#End Region

#Region "GEN_TOOLTIP"
    ''' <summary>
    ''' Assigns help texts to the panel controls, including the five rows of base-bar fields indexed
    ''' 0 to 4.
    ''' </summary>
    Sub ni10_gen_imposta_canarini()

        '----------------------------------------------------------------------------------
        Call ToolTip1.SetToolTip(c_nroastebase, "Numero aste che convergono al nodo")
        Call ToolTip1.SetToolTip(c_aggiorna_3d, "Aggiorna dati CAD3D")
        Call ToolTip1.SetToolTip(c_descrizione, "Descrione del pannello")
        '----------------------------------------------------------------------------------
        Call ToolTip1.SetToolTip(c_nomenodobase, "<Ctrl q> Nome nodo base (se si inserisce 0 viene preso il primo trovato tra gli <Altri nodi>)")
        Call ToolTip1.SetToolTip(c_stringanominodi, "<Ctrl q> Altri nodi - selezione per Nome")
        Call ToolTip1.SetToolTip(c_nodipundes, "Altri nodi - selezione per scheda-descrizone")
        '----------------------------------------------------------------------------------
        For k As Integer = 0 To 4
            Call ToolTip1.SetToolTip(cnomeastabase_(k), "<Ctrl q> Nome asta base convergente al nodo base")
            Call ToolTip1.SetToolTip(cstringanomiaste_(k), "<Ctrl q> Altre aste convergenti ai nodi - selezione per Nome")
            Call ToolTip1.SetToolTip(castepundes_(k), "Altre aste convergenti ai nodi - selezione per scheda-descrizone")
        Next k
        '-----------------------------------------------------------------------------------
        Call ToolTip1.SetToolTip(c_rifris_globale, "Sistema globale traslato sul nodo in esame")
        Call ToolTip1.SetToolTip(c_rifris_astapilota, "Sistema locale dell'asta indicata relativamente al nodo base.")
        Call ToolTip1.SetToolTip(c_rifris_inizio, "Asta pilota: sistema locale nella sua posizione di default (primo nodo).")
        Call ToolTip1.SetToolTip(c_rifris_fine, "Asta pilota: sistema locale spostato sul secondo nodo.")
        Call ToolTip1.SetToolTip(c_rifris_coordsuNodobase, "Usa la geometria del nodo base anche per gli altri nodi.")
        Call ToolTip1.SetToolTip(c_rifris_nomeasta, "<Ctrl q> Nome asta pilota")
        Call ToolTip1.SetToolTip(c_rifris_dato, "Sistema dato per versori relativamente al nodo base")
        Call ToolTip1.SetToolTip(c_rifris_reazioni, "Calcola le reazioni vincolari anziche' le azioni")
        '----------------------------------------------------------------------------------- basso-centro
        Call ToolTip1.SetToolTip(c_dischema, "Visualizza schema tridimensionale")
        Call ToolTip1.SetToolTip(esegui_c, "Esegue il calcolo")
        Call ToolTip1.SetToolTip(chiudi_c, "Salva le impostazioni del pannello e termina il programma.")
        Call ToolTip1.SetToolTip(annulla_c, "Termina il programma sanza salvare le impostazioni del pannello")
        '----------------------------------------------------------------------------------- basso-SX
        Call ToolTip1.SetToolTip(c_copiaExcel, "Copia la tabella dei risultati per Excel")
        Call ToolTip1.SetToolTip(c_copTesto, "Copia la tabella dei risultati in formato testo")
        Call ToolTip1.SetToolTip(c_copIncludiMassimi, "Vengono incluse le colonne <Minimi> e <Massimi> con i comandi <Copia Excel> e <Copia Testo>")
        '----------------------------------------------------------------------------------- basso-DX
        Call ToolTip1.SetToolTip(apri_c, "Apri file di backup del pannello")
        Call ToolTip1.SetToolTip(salva_c, "Salva file di backup del pannello")
        Call ToolTip1.SetToolTip(manuale_c, "Manuale")

    End Sub

#End Region

#Region "Lettura file dati standard"
    ''' <summary>
    ''' Reads the panel settings file line by line and hands each line to recordfiledatAssegna_ with
    ''' a key name; the first call that returns 1 consumes the line, and lines matching no key are
    ''' skipped. Any exception, such as a missing file, sets ritorno = 0, and values already
    ''' assigned before the failure are kept.
    ''' </summary>
    Sub ni10_fil_aprifile(ByVal nomfil As String, ByRef ritorno As Integer)


        Dim recordletto = ""
        Dim prec = ""


        ritorno = 1
        Try
            Using sr As StreamReader = New StreamReader(nomfil)
                ' recordletto starts empty so the loop is entered; at end of file ReadLine returns
                ' Nothing, which is still offered to every key once before the loop condition ends
                ' the loop.
                Do While Not (recordletto Is Nothing)
                    recordletto = sr.ReadLine
                    If VarieBanali.recordfiledatAssegna_(recordletto, ni31_descrizione, "ni31_descrizione") = 1 Then Continue Do
                    If VarieBanali.recordfiledatAssegna_(recordletto, ni31_nomenodobase, "ni31_nomenodobase") = 1 Then Continue Do
                    If VarieBanali.recordfiledatAssegna_(recordletto, ni31_numeroastebase, "ni31_numeroastebase") = 1 Then Continue Do
                    If VarieBanali.recordfiledatAssegna_(recordletto, ni31_sel_tiposelezione, "ni31_sel_tiposelezione") = 1 Then Continue Do
                    If VarieBanali.recordfiledatAssegna_(recordletto, ni31_sel_stringanominodi, "ni31_sel_stringanominodi") = 1 Then Continue Do
                    If VarieBanali.recordfiledatAssegna_(recordletto, ni31_sel_nodiPunDes, "ni31_sel_nodiPunDes") = 1 Then Continue Do
                    '-----------------------------------------------------------
                    If VarieBanali.recordfiledatAssegna_(recordletto, ni31_nomiastebase, "ni31_nomiastebase") = 1 Then Continue Do
                    If VarieBanali.recordfiledatAssegna_(recordletto, ni31_sel_stringanomiaste, "ni31_sel_stringanomiaste") = 1 Then Continue Do
                    If VarieBanali.recordfiledatAssegna_(recordletto, ni31_sel_astePundes, "ni31_sel_astePundes") = 1 Then Continue Do
                    '---------------------------------------------------------
                    If VarieBanali.recordfiledatAssegna_(recordletto, ni31_assiris_coordsuNodobase, "ni31_assiris_coordsuNodobase") = 1 Then Continue Do
                    '--------------------------------------------------------------------
                    If VarieBanali.recordfiledatAssegna_(recordletto, ni31_assiris_reazioni, "ni31_assiris_reazioni") = 1 Then Continue Do
                    '--------------------------------------------------------------- sistema riferimento forze
                    If VarieBanali.recordfiledatAssegna_(recordletto, ni31_assiris_tipo, "ni31_assiris_tipo") = 1 Then Continue Do
                    If VarieBanali.recordfiledatAssegna_(recordletto, ni31_assiris_origine, "ni31_assiris_origine") = 1 Then Continue Do
                    If VarieBanali.recordfiledatAssegna_(recordletto, ni31_assiris_nomeasta, "ni31_assiris_nomeasta") = 1 Then Continue Do
                    If VarieBanali.recordfiledatAssegna_(recordletto, ni31_assiris_fineasta, "ni31_assiris_fineasta") = 1 Then Continue Do
                    If VarieBanali.recordfiledatAssegna_(recordletto, ni31_assiris_X, "ni31_assiris_X") = 1 Then Continue Do
                    If VarieBanali.recordfiledatAssegna_(recordletto, ni31_assiris_Y, "ni31_assiris_Y") = 1 Then Continue Do
                    '-------------------------------------------------------------------- casi da elaborare
                    If VarieBanali.recordfiledatAssegna_(recordletto, ni31_cas_attivo, "ni31_cas_attivo") = 1 Then Continue Do
                    If VarieBanali.recordfiledatAssegna_(recordletto, ni31_cas_sesattivo, "ni31_cas_sesattivo") = 1 Then Continue Do


                Loop
            End Using
        Catch exc As Exception
            ritorno = 0
        End Try

    End Sub

#End Region

End Class
