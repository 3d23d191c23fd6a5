' Links the form's grids, number fields and CAD view to the shared cm_ model arrays. Edit handlers
' validate a value, write it straight into the arrays, then refill the grid and call
' RidisegnaTutto, which rebuilds the cad_cm layers from those arrays. Buttons insert or remove
' slope vertices and terrain types by shifting array elements and adjusting the cm_..._Num
' counters, so each counter must match the filled part of its arrays. Mouse clicks on the CAD
' either feed a pending command in c_cmd_coda or start a node-move command. When a command
' finishes, AggiornaTuttoCM pulls the result back before a redraw, with m_DisattivaEvento guarding
' against re-entry.
Imports MideVan
Imports MideVan.Cad
Partial Public Class CadutaMassi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills CtrGri_bar from the cm_bar_ arrays. The grid layout is rebuilt only when the row or
    ''' column count differs, so a plain value edit does not reset titles and widths. Cell values
    ''' are rewritten from the arrays on every call that has at least one barrier.
    ''' </summary>
    Private Sub AggiornaControlliGrigliaBarriere()
        Dim ir As Integer
        ' With no barriers, the grid is emptied and disabled, and the value loop below is skipped
        ' entirely.
        If (cm_bar_num = 0) Then
            CtrGri_bar.GriNumRig = 0
            CtrGri_bar.Enabled = False
            Exit Sub
        End If
        ' griglia barriere
        CtrGri_bar.Enabled = True
        ' Layout is rebuilt only on a shape mismatch, for example when going from 3 to 4 barriers;
        ' an edit that keeps 3 rows and 5 columns goes straight to the value loop.
        If (CtrGri_bar.GriNumRig <> cm_bar_num) Or (CtrGri_bar.GriNumCol <> 5) Then
            CtrGri_bar.GriImposta(cm_bar_num, 5, False)

            ' Columns 0 to 3 share the same length settings: numeric, length unit index 1,
            ' precision rounding and width 40. Column 4 is a free-text string.
            CtrGri_bar.GriTitoloColonne(0).Titolo = "Xb"
            CtrGri_bar.GriTitoloColonne(0).Descrizione = "coordinata X base barriera"
            CtrGri_bar.GriTitoloColonne(0).TipoDatoGrandezza = UMisGrandezza.Lunghezza
            CtrGri_bar.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.Numero
            CtrGri_bar.GriTitoloColonne(0).TipoDatoOpzioniNumero.Arrotondamento = MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.precisione
            CtrGri_bar.GriTitoloColonne(0).TipoDatoIndiceUnita = 1
            CtrGri_bar.GriTitoloColonne(0).Larghezza = 40
            CtrGri_bar.GriTitoloColonne(0).ColSfondo = Color.LightCyan

            CtrGri_bar.GriTitoloColonne(1).Titolo = "Zb"
            CtrGri_bar.GriTitoloColonne(1).Descrizione = "coordinata Z base barriera (calcolata automaticamente"
            CtrGri_bar.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Lunghezza
            CtrGri_bar.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.Numero
            CtrGri_bar.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.precisione
            CtrGri_bar.GriTitoloColonne(1).TipoDatoIndiceUnita = 1
            CtrGri_bar.GriTitoloColonne(1).Larghezza = 40
            CtrGri_bar.GriTitoloColonne(1).ColSfondo = Color.LightCyan

            CtrGri_bar.GriTitoloColonne(2).Titolo = "Xt"
            CtrGri_bar.GriTitoloColonne(2).Descrizione = "coordinata X testa barriera"
            CtrGri_bar.GriTitoloColonne(2).TipoDatoGrandezza = UMisGrandezza.Lunghezza
            CtrGri_bar.GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.Numero
            CtrGri_bar.GriTitoloColonne(2).TipoDatoOpzioniNumero.Arrotondamento = MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.precisione
            CtrGri_bar.GriTitoloColonne(2).TipoDatoIndiceUnita = 1
            CtrGri_bar.GriTitoloColonne(2).Larghezza = 40
            CtrGri_bar.GriTitoloColonne(2).ColSfondo = Color.LightCyan

            CtrGri_bar.GriTitoloColonne(3).Titolo = "Zt"
            CtrGri_bar.GriTitoloColonne(3).Descrizione = "coordinata Z yesta barriera"
            CtrGri_bar.GriTitoloColonne(3).TipoDatoGrandezza = UMisGrandezza.Lunghezza
            CtrGri_bar.GriTitoloColonne(3).TipoDato = CtrGriStringhe.TabTipoDato.Numero
            CtrGri_bar.GriTitoloColonne(3).TipoDatoOpzioniNumero.Arrotondamento = MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.precisione
            CtrGri_bar.GriTitoloColonne(3).TipoDatoIndiceUnita = 1
            CtrGri_bar.GriTitoloColonne(3).Larghezza = 40
            CtrGri_bar.GriTitoloColonne(3).ColSfondo = Color.LightCyan

            CtrGri_bar.GriTitoloColonne(4).Titolo = "descrizione"
            CtrGri_bar.GriTitoloColonne(4).Descrizione = "descrizione della barriera"
            CtrGri_bar.GriTitoloColonne(4).TipoDato = CtrGriStringhe.TabTipoDato.Stringa
            CtrGri_bar.GriTitoloColonne(4).Larghezza = 100
            CtrGri_bar.GriTitoloColonne(4).ColSfondo = Color.LightCyan

            ' Row headers are 1-based, so array index 0 is shown as row "1".
            For ir = 0 To cm_bar_num - 1
                CtrGri_bar.GriTitoloColLar = 20
                CtrGri_bar.GriTitoloRighe(ir).Titolo = (ir + 1).ToString
                CtrGri_bar.GriTitoloRighe(ir).Descrizione = (ir + 1).ToString
            Next
        End If

        ' The grid is refilled from the arrays, so any value a handler altered (such as a
        ' recomputed Zb) becomes visible here.
        For ir = 0 To cm_bar_num - 1
            CtrGri_bar.GriValoreNumero(ir, 0) = cm_bar_X0(ir)
            CtrGri_bar.GriValoreNumero(ir, 1) = cm_bar_Z0(ir)
            CtrGri_bar.GriValoreNumero(ir, 2) = cm_bar_X1(ir)
            CtrGri_bar.GriValoreNumero(ir, 3) = cm_bar_Z1(ir)
            CtrGri_bar.GriValoreStringa(ir, 4) = cm_bar_desc(ir)
        Next


    End Sub

    ''' <summary>
    ''' Rebuilds the whole drawing from the model. Drawing is suspended while every layer and style
    ''' is cleared and re-prepared, and while each group is drawn on its own layer. It is resumed
    ''' before node activation, so node selection applies to the finished drawing.
    ''' </summary>
    Public Sub RidisegnaTutto()
        Dim vert1 As Integer
        cad_cm.CadSospendiDisegno = True
        cad_cm.CadSvuotaLivelliEStili()
        PreparaLayerMinicad(cad_cm)

        ' vert1 packs the two checkboxes into one code: 0 means numbers and coordinates, 1 means
        ' numbers only, and 2 means neither. Coordinates alone also give 2, since cb_coordVert is
        ' passed separately to DisegnaMasso and DisegnaBarriera.
        If cb_numVert.Checked And cb_coordVert.Checked Then
            vert1 = 0
        ElseIf cb_numVert.Checked Then
            vert1 = 1
        Else
            vert1 = 2
        End If

        DisegnaVersante(cad_cm, vert1, cb_quoFron.Checked, True)

        If cb_carter.Checked Then
            cad_cm.CadLivelli.Attiva("info1")
            DisegnaInfoTer(cad_cm)
        End If

        cad_cm.CadLivelli.Attiva("masso")

        DisegnaMasso(cad_cm, cb_coordVert.Checked, vert1)

        cad_cm.CadLivelli.Attiva("barriere")

        DisegnaBarriera(cad_cm, cb_coordVert.Checked, cb_numVert.Checked)

        If cb_griglia.Checked Then DisegnaGriglia()

        ' Trajectories are drawn only once cm_cin_rm exists. The mode is 3 for rb_dtra_ene, 2 for
        ' rb_dtra_vel, 4 for rb_dtra_dori, and 0 when none of these is checked.
        If cb_traiett.Checked Then
            If cm_cin_rm IsNot Nothing Then
                cad_cm.CadLivelli.Attiva("Traiettoria")
                If rb_dtra_ene.Checked Then
                    DisegnaTraiettorie(cad_cm, 3)
                ElseIf rb_dtra_vel.Checked Then
                    DisegnaTraiettorie(cad_cm, 2)
                ElseIf rb_dtra_dori.Checked Then
                    DisegnaTraiettorie(cad_cm, 4)
                Else
                    DisegnaTraiettorie(cad_cm, 0)
                End If
            End If
        End If


        ' DisegnaGrafici is called only if at least one result chart is requested; each flag is
        ' passed through so it can pick the series.
        If (cb_ris_enCin.Checked OrElse cb_ris_velo.Checked OrElse cb_ris_alPro.Checked OrElse cb_ris_nuMas.Checked) Then
            DisegnaGrafici(cad_cm, cb_ris_enCin.Checked, cb_ris_velo.Checked, cb_ris_alPro.Checked, cb_ris_nuMas.Checked)
        End If

        cad_cm.CadSospendiDisegno = False

        ' When cb_spostVert is checked, nodes on the slope, block and barrier layers become
        ' selectable, which lets the mouse-click handler lock them and start a move. Otherwise no
        ' node can be picked.
        If cb_spostVert.Checked Then
            cad_cm.CadNodiAttivaLivello(cad_cm.CadLivelli.IndiceDi("Versante"), MCSelezione.UNode)
            cad_cm.CadNodiAttivaLivello(cad_cm.CadLivelli.IndiceDi("masso"), MCSelezione.UNode)
            cad_cm.CadNodiAttivaLivello(cad_cm.CadLivelli.IndiceDi("barriere"), MCSelezione.UNode)
        Else
            cad_cm.CadNodiAttivaNessuno()
        End If
    End Sub

    ''' <summary>
    ''' Runs after a queued command completes. AggiornaTuttoCM copies the edited geometry back into
    ''' the model before the redraw; the flag makes any event raised during that refresh return at
    ''' once instead of recursing.
    ''' </summary>
    Private Sub c_cmd_coda_IsCmdEseguito(sender As Object, e As AppCodaComandi.AppComandoEventArgs) Handles c_cmd_coda.IsCmdEseguito
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True
        AggiornaTuttoCM()
        RidisegnaTutto()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_cmd_coda_IsCmdRichiesta(sender As Object, e As AppCodaComandi.AppRichiestaEventArgs) Handles c_cmd_coda.IsCmdRichiesta
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True

        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' A click goes to the command queue while a command is pending. Otherwise the nodes near the
    ''' click are locked, and if any were caught, a CadSpostaNodi command starts from the returned
    ''' point p.
    ''' </summary>
    Private Sub cad_cm_PriraLorMouseClick(sender As Object, e As CtrMiniCad.PriraLorMouseEventArgs) Handles cad_cm.PriraLorMouseClick
        If c_cmd_coda.Numero > 0 Then
            c_cmd_coda.DatiCadMouseClick(sender, e)
            Exit Sub
        End If
        Dim p As G2dPunto
        p = cad_cm.CadNodiBlocca(e.PuntoReale)
        If cad_cm.CadNodiBloccati > 0 Then
            c_cmd_coda.Avvia(New AppComandiStandard.CadSpostaNodi(cad_cm, p.x, p.y))
        End If
    End Sub

    ''' <summary>
    ''' Mouse moves are always forwarded so a running command can track the cursor.
    ''' </summary>
    Private Sub cad_cm_PriraLorMouseMove(sender As Object, e As CtrMiniCad.PriraLorMouseEventArgs) Handles cad_cm.PriraLorMouseMove
        c_cmd_coda.DatiCadMouseMove(sender, e)
    End Sub

    ''' <summary>
    ''' Adds a slope vertex. With no selection or the last row selected, the profile is extended;
    ''' otherwise a midpoint is inserted after the selected vertex. Either way, the arrays need room
    ''' for one more element.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        '        aggiunge punto nella grigliadel profilo del versante
        Dim ivr As Integer
        ivr = CtrGri_vers.GriSelRig
        ' Extension continues the last segment by 50 units. Example: P0 = (0, 0) and P1 = (30, 40)
        ' give a direction of length 50, so P2 = (60, 80), rounded to one decimal.
        If ivr < 0 Or ivr = cm_vrs_VertNum - 1 Then
            cm_vrs_VertNum = cm_vrs_VertNum + 1
            Dim P0, P1, P2 As G2dPunto
            P1 = New G2dPunto(cm_vrs_VertX(cm_vrs_VertNum - 2), cm_vrs_VertZ(cm_vrs_VertNum - 2))
            P0 = New G2dPunto(cm_vrs_VertX(cm_vrs_VertNum - 3), cm_vrs_VertZ(cm_vrs_VertNum - 3))
            P2 = New G2dPunto
            P2 = P1.Traslato(New G2dVettore(P0, P1) With {.Modulo = 50})
            cm_vrs_VertX(cm_vrs_VertNum - 1) = Math.Round(P2.x, 1)
            cm_vrs_VertZ(cm_vrs_VertNum - 1) = Math.Round(P2.y, 1)

            AggiornaControlliGrigliaVersante()
            CtrGri_vers.GriAttivaRiga(cm_vrs_VertNum - 1)
        Else
            ' Insertion example: with 4 vertices and ivr = 1, the count becomes 5 and the loop
            ' moves 3 to 4, then 2 to 3. It runs downwards so no element is overwritten before it
            ' is copied. Slot 2 then receives the point at 0.5 between vertices 1 and 2.
            cm_vrs_VertNum = cm_vrs_VertNum + 1
            Dim P0, P1, P2 As G2dPunto
            P1 = New G2dPunto(cm_vrs_VertX(ivr), cm_vrs_VertZ(ivr))
            P0 = New G2dPunto(cm_vrs_VertX(ivr + 1), cm_vrs_VertZ(ivr + 1))
            P2 = G2d.PuntoMedio(P1, P0, 0.5)
            For i As Integer = cm_vrs_VertNum - 2 To ivr + 1 Step -1
                cm_vrs_VertX(i + 1) = cm_vrs_VertX(i)
                cm_vrs_VertZ(i + 1) = cm_vrs_VertZ(i)
                cm_vrs_PunTer(i + 1) = cm_vrs_PunTer(i)
            Next

            ' Both halves of the split segment keep its terrain type.
            cm_vrs_PunTer(ivr + 1) = cm_vrs_PunTer(ivr)
            cm_vrs_VertX(ivr + 1) = Math.Round(P2.x, 1)
            cm_vrs_VertZ(ivr + 1) = Math.Round(P2.y, 1)
            ' The grid is refilled, then the new row is selected so the user sees the inserted
            ' point.
            AggiornaControlliGrigliaVersante()
            CtrGri_vers.GriAttivaRiga(ivr + 1)
        End If

        RidisegnaTutto()
    End Sub

    ''' <summary>
    ''' Removes the selected slope vertex, or the last one when nothing is selected. At least 2
    ''' vertices are always kept.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' togliere ultimo punto
        If cm_vrs_VertNum <= 2 Then Exit Sub
        Dim ivr As Integer
        ' Starting at cm_vrs_VertNum makes the shift loop empty when there is no selection, so
        ' only the count drops. With a selection, later elements move down one slot. Example: 5
        ' vertices and row 1 selected copies 2 to 1, 3 to 2 and 4 to 3, leaving 4 vertices.
        ivr = cm_vrs_VertNum
        If CtrGri_vers.GriSelRig >= 0 Then ivr = CtrGri_vers.GriSelRig
        For i As Integer = ivr To cm_vrs_VertNum - 2
            cm_vrs_VertX(i) = cm_vrs_VertX(i + 1)
            cm_vrs_VertZ(i) = cm_vrs_VertZ(i + 1)
            cm_vrs_PunTer(i) = cm_vrs_PunTer(i + 1)

        Next
        cm_vrs_VertNum = cm_vrs_VertNum - 1

        AggiornaControlliGrigliaVersante()

        RidisegnaTutto()
    End Sub

    ''' <summary>
    ''' Appends a terrain type with default values at index cm_ter_Num before incrementing the
    ''' count, so every cm_ter_ array needs a free slot there.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        cm_ter_desc(cm_ter_Num) = "nuovo tipo"
        cm_ter_colr(cm_ter_Num) = Color.Black
        cm_ter_Rt(cm_ter_Num) = 0.1

        cm_ter_Rt_Sdev(cm_ter_Num) = 0
        cm_ter_Rn(cm_ter_Num) = 0.1

        cm_ter_Rn_Sdev(cm_ter_Num) = 0

        cm_ter_De(cm_ter_Num) = 20
        cm_ter_De_Sdev(cm_ter_Num) = 0

        cm_ter_Num = cm_ter_Num + 1

        AggiornaControlliGrigliaTipTer()
    End Sub

    ''' <summary>
    ''' Removes the selected terrain type, or the last one when nothing is selected, by shifting
    ''' later entries down. At least one type is always kept.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        If cm_ter_Num <= 1 Then Exit Sub
        Dim ivr As Integer
        ivr = cm_ter_Num
        If CtrGri_TipTer.GriSelRig >= 0 Then ivr = CtrGri_TipTer.GriSelRig
        For i As Integer = ivr To cm_ter_Num - 2
            cm_ter_desc(i) = cm_ter_desc(i + 1)
            cm_ter_colr(i) = cm_ter_colr(i + 1)
            cm_ter_Rt(i) = cm_ter_Rt(i + 1)

            cm_ter_Rt_Sdev(i) = cm_ter_Rt_Sdev(i + 1)
            cm_ter_Rn(i) = cm_ter_Rn(i + 1)

            cm_ter_Rn_Sdev(i) = cm_ter_Rn_Sdev(i + 1)

            cm_ter_De(i) = cm_ter_De(i + 1)
            cm_ter_De_Sdev(i) = cm_ter_De_Sdev(i + 1)

        Next
        cm_ter_Num = cm_ter_Num - 1

        AggiornaControlliGrigliaTipTer()

    End Sub

    ''' <summary>
    ''' Writes a terrain-type edit straight into the model. Columns 1 to 6 map to Rn, Rn_Sdev, Rt,
    ''' Rt_Sdev, De and De_Sdev and reject negative values, column 7 is the colour, and any other
    ''' column is refused. A rejected value returns before the refresh and redraw.
    ''' </summary>
    Private Sub CtrGri_TipTer_ISGriTextChanging(sender As Object, e As CtrGriStringhe.ISGriTextChangingEventArgs) Handles CtrGri_TipTer.ISGriTextChanging
        Select Case e.ICol
            Case 0
                cm_ter_desc(e.IRig) = e.ValoreStringaNuovo
                e.ConsentiModifica = True
            Case 1
                If e.ValoreNumeroNuovo < 0 Then
                    e.ConsentiModifica = False
                    Exit Sub
                End If
                cm_ter_Rn(e.IRig) = e.ValoreNumeroNuovo
                e.ConsentiModifica = True
            Case 2
                If e.ValoreNumeroNuovo < 0 Then
                    e.ConsentiModifica = False
                    Exit Sub
                End If
                cm_ter_Rn_Sdev(e.IRig) = e.ValoreNumeroNuovo
                e.ConsentiModifica = True
            Case 3
                If e.ValoreNumeroNuovo < 0 Then
                    e.ConsentiModifica = False
                    Exit Sub
                End If
                cm_ter_Rt(e.IRig) = e.ValoreNumeroNuovo
                e.ConsentiModifica = True
            Case 4
                If e.ValoreNumeroNuovo < 0 Then
                    e.ConsentiModifica = False
                    Exit Sub
                End If
                cm_ter_Rt_Sdev(e.IRig) = e.ValoreNumeroNuovo
                e.ConsentiModifica = True
            Case 5
                If e.ValoreNumeroNuovo < 0 Then
                    e.ConsentiModifica = False
                    Exit Sub
                End If
                cm_ter_De(e.IRig) = e.ValoreNumeroNuovo
                e.ConsentiModifica = True
            Case 6
                If e.ValoreNumeroNuovo < 0 Then
                    e.ConsentiModifica = False
                    Exit Sub
                End If
                cm_ter_De_Sdev(e.IRig) = e.ValoreNumeroNuovo
                e.ConsentiModifica = True
            Case 7
                cm_ter_colr(e.IRig) = e.ValoreColoreNuovo
                e.ConsentiModifica = True
            Case Else
                e.ConsentiModifica = False
        End Select
        ' After an accepted edit, the slope grid is refilled and the drawing is rebuilt.
        AggiornaControlliGrigliaVersante()
        RidisegnaTutto()
    End Sub

    ''' <summary>
    ''' Slope edits are stored with no range check: columns 0 and 1 hold the X and Z coordinates,
    ''' and column 2 holds the terrain choice from the grid's list. Any other column is refused, yet
    ''' the drawing is rebuilt in every case.
    ''' </summary>
    Private Sub CtrGri_vers_ISGriTextChanging(sender As Object, e As CtrGriStringhe.ISGriTextChangingEventArgs) Handles CtrGri_vers.ISGriTextChanging

        Select Case e.ICol
            Case 0
                cm_vrs_VertX(e.IRig) = e.ValoreNumeroNuovo
                e.ConsentiModifica = True
            Case 1
                cm_vrs_VertZ(e.IRig) = e.ValoreNumeroNuovo
                e.ConsentiModifica = True
            Case 2
                cm_vrs_PunTer(e.IRig) = e.ValoreElencoStringheNuovo
                e.ConsentiModifica = True

            Case Else
                e.ConsentiModifica = False
        End Select

        RidisegnaTutto()
    End Sub

    ''' <summary>
    ''' Highlights the segment of the selected row on the temporary layer, without a full redraw.
    ''' </summary>
    Private Sub CtrGri_vers_ISGriSelectedIndexChanged(sender As Object, e As CtrGriStringhe.ISGriSelectedIndexChangedEventArgs) Handles CtrGri_vers.ISGriSelectedIndexChanged
        cad_cm.CadLivelli.Attiva("Temp1")

        DisegnaSegSel(cad_cm, CtrGri_vers.GriSelRig)
    End Sub

    ''' <summary>
    ''' Passing -1 clears the highlight when focus leaves the slope grid.
    ''' </summary>
    Private Sub CtrGri_vers_Leave(sender As Object, e As EventArgs) Handles CtrGri_vers.Leave
        cad_cm.CadLivelli.Attiva("Temp1")

        DisegnaSegSel(cad_cm, -1)
    End Sub

    ''' <summary>
    ''' Barrier edits. Xb is accepted only within the X range of the slope profile, from the first
    ''' to the last vertex; for example, with vertices from X = 0 to X = 200, a value of 250 is
    ''' refused.
    ''' </summary>
    Private Sub CtrGri_bar_ISGriTextChanging(sender As Object, e As CtrGriStringhe.ISGriTextChangingEventArgs) Handles CtrGri_bar.ISGriTextChanging
        Dim xold As Double
        Select Case e.ICol
            Case 0
                If e.ValoreNumeroNuovo > cm_vrs_VertX(cm_vrs_VertNum - 1) Then
                    e.ConsentiModifica = False
                    Exit Sub
                End If

                If e.ValoreNumeroNuovo < cm_vrs_VertX(0) Then
                    e.ConsentiModifica = False
                    Exit Sub
                End If
                e.ConsentiModifica = True
                xold = cm_bar_X0(e.IRig)
                cm_bar_X0(e.IRig) = e.ValoreNumeroNuovo
                ' Zb is not typed by the user. It is recomputed by ZBarrieraDaX from the new X,
                ' with the previous X also passed, and the refilled grid then shows it.
                cm_bar_Z0(e.IRig) = ZBarrieraDaX(e.IRig, cm_bar_X0(e.IRig), xold)
            ' Column 1 stores nothing here; Zb changes only through the Xb edit above.
            Case 1
            Case 2
                e.ConsentiModifica = True
                cm_bar_X1(e.IRig) = e.ValoreNumeroNuovo
            Case 3
                e.ConsentiModifica = True
                cm_bar_Z1(e.IRig) = e.ValoreNumeroNuovo
            Case 4
                e.ConsentiModifica = True
                cm_bar_desc(e.IRig) = e.ValoreStringaNuovo
        End Select
        ' Refilling the grid after the edit shows the derived Zb value, and the redraw moves the
        ' barrier on the CAD.
        AggiornaControlliGrigliaBarriere()
        RidisegnaTutto()

    End Sub

    ''' <summary>
    ''' The six barrier-parameter fields share one rule: negative values are refused and
    ''' non-negative ones are stored in the matching cm_bar_ value. They do not trigger a redraw.
    ''' </summary>
    Private Sub c_bar_Rn_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_bar_Rn.ISNumTextChanging
        If e.ValoreNuovo >= 0 Then
            cm_bar_Rn = e.ValoreNuovo
            e.ConsentiModifica = True
        Else
            e.ConsentiModifica = False
        End If
    End Sub

    Private Sub c_bar_Rt_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_bar_Rt.ISNumTextChanging
        If e.ValoreNuovo >= 0 Then
            cm_bar_Rt = e.ValoreNuovo
            e.ConsentiModifica = True
        Else
            e.ConsentiModifica = False
        End If
    End Sub

    Private Sub c_bar_De_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_bar_De.ISNumTextChanging
        If e.ValoreNuovo >= 0 Then
            cm_bar_De = e.ValoreNuovo
            e.ConsentiModifica = True
        Else
            e.ConsentiModifica = False
        End If
    End Sub

    Private Sub c_bar_Rn_sdv_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_bar_Rn_sdv.ISNumTextChanging
        If e.ValoreNuovo >= 0 Then
            cm_bar_Rn_Sdv = e.ValoreNuovo
            e.ConsentiModifica = True
        Else
            e.ConsentiModifica = False
        End If
    End Sub

    Private Sub c_bar_Rt_sdv_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_bar_Rt_sdv.ISNumTextChanging
        If e.ValoreNuovo >= 0 Then
            cm_bar_Rt_Sdv = e.ValoreNuovo
            e.ConsentiModifica = True
        Else
            e.ConsentiModifica = False
        End If
    End Sub

    Private Sub c_bar_De_sdv_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_bar_De_sdv.ISNumTextChanging
        If e.ValoreNuovo >= 0 Then
            cm_bar_De_Sdv = e.ValoreNuovo
            e.ConsentiModifica = True
        Else
            e.ConsentiModifica = False
        End If
    End Sub

    ''' <summary>
    ''' The four block-position fields accept any value and redraw immediately, so the block follows
    ''' each change while typing.
    ''' </summary>
    Private Sub c_M_x_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_M_x.ISNumTextChanging
        e.ConsentiModifica = True
        cm_mas_X0 = e.ValoreNuovo
        RidisegnaTutto()
    End Sub

    Private Sub c_M_y_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_M_y.ISNumTextChanging
        e.ConsentiModifica = True
        cm_mas_Z0 = e.ValoreNuovo
        RidisegnaTutto()
    End Sub

    Private Sub c_M_xi_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_M_xi.ISNumTextChanging
        e.ConsentiModifica = True
        cm_mas_X1 = e.ValoreNuovo
        RidisegnaTutto()
    End Sub

    Private Sub c_M_yi_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_M_yi.ISNumTextChanging
        e.ConsentiModifica = True
        cm_mas_Z1 = e.ValoreNuovo
        RidisegnaTutto()
    End Sub


End Class
