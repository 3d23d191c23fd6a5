' Refreshes the main form so that every input control, label and the fuel grid reflect the current
' values of the shared ci_, cn_ and com_ fields, and lets grid clicks open the editing dialogs.
' AggiornaControlli first calls AggiornaTabella to rebuild the grid and then sets each group of
' controls from its field. It combines the fire-protection options into the factor cn_deltan and
' computes the project load only when all three factors have values. It ends by calling
' ScriviRisultati and clearing b_eventoff. The grid click handler ignores clicks while b_eventoff
' is True, opens the dialog that matches the clicked column, and refreshes the grid when the
' dialog returns OK.
Imports MideVan

Partial Public Class Principale
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rebuilds the whole visible state from the fields, so it can be called after any change; it
    ''' does not read back from the controls. The order matters: cn_deltan and the three delta
    ''' labels must be set before the project-load check near the end, which depends on them.
    ''' </summary>
    Sub AggiornaControlli()

        ' The grid is refreshed first so that it matches com_ncombu and the fuel arrays before
        ' anything else is drawn.
        Call AggiornaTabella()

        ' bottoni
        Tab_CarNom.UseVisualStyleBackColor = False
        ' Turning off the visual-style background lets these buttons show their own BackColor.
        Tab_delta1.UseVisualStyleBackColor = False
        Tab_delta2.UseVisualStyleBackColor = False
        Tab_delta3.UseVisualStyleBackColor = False
        Tab_risultati.UseVisualStyleBackColor = False

        ' scheda input
        num_superficie.NumValore = UMis.ConvertiSuperficie(com_supcom, UMis.UnitaSuperficie.MetroQuadro, 0)
        ' Clears any error indicator attached to the surface field, because the value has just
        ' been rewritten from com_supcom.
        Call Err.SetError(num_superficie, "")

        ' A Static local takes its value only on the first call, so this keeps the label's
        ' designer position, and the placeholder branch can move the label back after the value
        ' branch has moved it to 481,458.
        Static posCarnomSegnaposto As Point = lb_carnom.Location
        ' When no value has been computed (cn_calces False), the text box shows 0 and the label
        ' shows the placeholder "q" in Arial 14 with its companion _ped label visible. Otherwise
        ' both show ci_carnom with N0 formatting: rounded, no decimals and culture group
        ' separators, so 1234.6 becomes "1,235" in an en-US culture.
        If cn_calces = False Then
            txt_cariconom.Text = "0"
            lb_carnom.Location = posCarnomSegnaposto
            lb_carnom.Text = "q"
            lb_carnom.Font = New Drawing.Font("Arial", 14, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point)
            lb_carnom_ped.Visible = True
        Else
            txt_cariconom.Text = String.Format("{0:N0}", ci_carnom)
            lb_carnom.Location = New Point(481, 458)
            lb_carnom.Font = New Drawing.Font("Symbol", 18, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point)
            lb_carnom.Text = String.Format("{0:N0}", ci_carnom)
            lb_carnom_ped.Visible = False
        End If

        ' All six surface options are cleared and their highlight removed first, so that only the
        ' option matching ci_supcom ends up checked and coloured.
        rb_a1.Checked = False
        rb_a2.Checked = False
        rb_a3.Checked = False
        rb_a4.Checked = False
        rb_a5.Checked = False
        rb_a6.Checked = False
        rb_a1.BackColor = Drawing.Color.FromName("Trasparent")
        rb_a2.BackColor = Drawing.Color.FromName("Trasparent")
        rb_a3.BackColor = Drawing.Color.FromName("Trasparent")
        rb_a4.BackColor = Drawing.Color.FromName("Trasparent")
        rb_a5.BackColor = Drawing.Color.FromName("Trasparent")
        rb_a6.BackColor = Drawing.Color.FromName("Trasparent")

        ' Each surface type puts a fixed factor into lb_delta1, from 1.0 to 2.0 in steps of 0.2.
        ' Superficie.nessuno shows the placeholder "d" instead, and that placeholder later blocks
        ' the project-load calculation.
        Select Case ci_supcom
            Case Superficie.nessuno
                lb_delta1.Text = "d"
                lb_delta1_ped.Visible = True
            Case Superficie.tipo1
                rb_a1.Checked = True
                lb_delta1.Text = "1.0"
                lb_delta1_ped.Visible = False
                rb_a1.BackColor = Drawing.Color.FromArgb(155, 130, 255, 255)
            Case Superficie.tipo2
                rb_a2.Checked = True
                lb_delta1.Text = "1.2"
                lb_delta1_ped.Visible = False
                rb_a2.BackColor = Drawing.Color.FromArgb(155, 130, 255, 255)
            Case Superficie.tipo3
                rb_a3.Checked = True
                lb_delta1.Text = "1.4"
                lb_delta1_ped.Visible = False
                rb_a3.BackColor = Drawing.Color.FromArgb(155, 130, 255, 255)
            Case Superficie.tipo4
                rb_a4.Checked = True
                lb_delta1.Text = "1.6"
                lb_delta1_ped.Visible = False
                rb_a4.BackColor = Drawing.Color.FromArgb(155, 130, 255, 255)
            Case Superficie.tipo5
                rb_a5.Checked = True
                lb_delta1.Text = "1.8"
                lb_delta1_ped.Visible = False
                rb_a5.BackColor = Drawing.Color.FromArgb(155, 130, 255, 255)
            Case Superficie.tipo6
                rb_a6.Checked = True
                lb_delta1.Text = "2.0"
                lb_delta1_ped.Visible = False
                rb_a6.BackColor = Drawing.Color.FromArgb(155, 130, 255, 255)
        End Select

        ' Same pattern as the surface group: clear all three class options, then check and
        ' highlight only the one selected by ci_classe.
        rb_classe1.Checked = False
        rb_classe2.Checked = False
        rb_classe3.Checked = False
        rb_classe1.BackColor = Drawing.Color.FromName("Trasparent")
        rb_classe2.BackColor = Drawing.Color.FromName("Trasparent")
        rb_classe3.BackColor = Drawing.Color.FromName("Trasparent")
        ' The class factors are 0.8, 1.0 and 1.2. Classi.nessuno leaves the placeholder "d", which
        ' also blocks the calculation.
        Select Case ci_classe
            Case Classi.nessuno
                lb_delta2.Text = "d"
                lb_delta2_ped.Visible = True
            Case Classi.classe1
                rb_classe1.Checked = True
                rb_classe1.BackColor = Drawing.Color.FromArgb(155, 130, 255, 255)
                lb_delta2.Text = "0.8"
                lb_delta2_ped.Visible = False
            Case Classi.classe2
                rb_classe2.Checked = True
                rb_classe2.BackColor = Drawing.Color.FromArgb(155, 130, 255, 255)
                lb_delta2.Text = "1.0"
                lb_delta2_ped.Visible = False
            Case Classi.classe3
                rb_classe3.Checked = True
                rb_classe3.BackColor = Drawing.Color.FromArgb(155, 130, 255, 255)
                lb_delta2.Text = "1.2"
                lb_delta2_ped.Visible = False
        End Select

        ' cn_deltan is rebuilt from 1.0 on every call as a product of one factor per active
        ' protection measure. Resetting it here stops factors from an earlier call from
        ' accumulating.
        cn_deltan = 1.0
        cb_estinz.Checked = False
        rb_n1.Checked = False
        rb_n2.Checked = False
        rb_n1.Enabled = False
        rb_n2.Enabled = False
        cb_n3.Checked = False
        cb_n4.Checked = False
        cb_n5.Checked = False
        cb_idrica.Checked = False
        rb_n6.Checked = False
        rb_n7.Checked = False
        rb_n6.Enabled = False
        rb_n7.Enabled = False
        cb_n8.Checked = False
        cb_n9.Checked = False
        cb_nessuno.Checked = False

        cb_estinz.BackColor = Drawing.Color.FromName("Trasparent")
        pn_n1n2.BackColor = Drawing.Color.FromName("Trasparent")
        cb_n3.BackColor = Drawing.Color.FromName("Trasparent")
        cb_n4.BackColor = Drawing.Color.FromName("Trasparent")
        cb_n5.BackColor = Drawing.Color.FromName("Trasparent")
        cb_idrica.BackColor = Drawing.Color.FromName("Trasparent")
        pn_n6n7.BackColor = Drawing.Color.FromName("Trasparent")
        cb_n8.BackColor = Drawing.Color.FromName("Trasparent")
        cb_n9.BackColor = Drawing.Color.FromName("Trasparent")
        cb_nessuno.BackColor = Drawing.Color.FromName("Trasparent")

        ' Enables the two extinguisher sub-options only when extinguishers are selected. Water
        ' (rb_n1) multiplies by 0.6, otherwise rb_n2 multiplies by 0.8. For example, water plus
        ' detection (0.85) gives 0.6 × 0.85 = 0.51.
        If ci_estinz = True Then
            cb_estinz.Checked = True
            rb_n1.Enabled = True
            rb_n2.Enabled = True
            cb_estinz.BackColor = Drawing.Color.FromArgb(155, 130, 255, 255)
            pn_n1n2.BackColor = Drawing.Color.FromArgb(155, 130, 255, 255)

            If ci_estinz_acqua Then
                rb_n1.Checked = True
                cn_deltan *= 0.6
            Else
                rb_n2.Checked = True
                cn_deltan *= 0.8
            End If
        End If
        If ci_evacua Then
            cb_n3.Checked = True
            cn_deltan *= 0.9
            cb_n3.BackColor = Drawing.Color.FromArgb(155, 130, 255, 255)
        End If
        If ci_rivela = True Then
            cb_n4.Checked = True
            cn_deltan *= 0.85
            cb_n4.BackColor = Drawing.Color.FromArgb(155, 130, 255, 255)
        End If
        If ci_squadr = True Then
            cb_n5.Checked = True
            cn_deltan *= 0.9
            cb_n5.BackColor = Drawing.Color.FromArgb(155, 130, 255, 255)
        End If
        ' The water-supply measure has the same structure: its sub-options are enabled only when
        ' it is selected, and ci_idrica_inter chooses 0.9 (rb_n6) over 0.8 (rb_n7).
        If ci_idrica = True Then
            cb_idrica.Checked = True
            cb_idrica.BackColor = Drawing.Color.FromArgb(155, 130, 255, 255)
            pn_n6n7.BackColor = Drawing.Color.FromArgb(155, 130, 255, 255)
            rb_n6.Enabled = True
            rb_n7.Enabled = True
            If ci_idrica_inter Then
                rb_n6.Checked = True
                cn_deltan *= 0.9
            Else
                rb_n7.Checked = True
                cn_deltan *= 0.8
            End If
        End If
        If ci_percor = True Then
            cb_n8.Checked = True
            cn_deltan *= 0.9
            cb_n8.BackColor = Drawing.Color.FromArgb(155, 130, 255, 255)
        End If
        ' With every measure active and the 0.6 and 0.9 sub-options, the product is 0.6 × 0.9 ×
        ' 0.85 × 0.9 × 0.9 × 0.9 × 0.9 ≈ 0.301, shown as "0.30".
        If ci_socvvf = True Then
            cb_n9.Checked = True
            cn_deltan *= 0.9
            cb_n9.BackColor = Drawing.Color.FromArgb(155, 130, 255, 255)
        End If
        ' "None" overrides everything set above: it puts cn_deltan back to 1.0 and unchecks,
        ' disables and un-highlights every other measure. Because this runs last, it wins even
        ' when other ci_ flags are also True.
        If ci_nessun = True Then
            cb_nessuno.Checked = True
            cb_nessuno.BackColor = Drawing.Color.FromArgb(155, 130, 255, 255)
            cn_deltan = 1.0
            cb_estinz.Checked = False
            rb_n1.Checked = False
            rb_n2.Checked = False
            rb_n1.Enabled = False
            rb_n2.Enabled = False
            cb_n3.Checked = False
            cb_n4.Checked = False
            cb_n5.Checked = False
            cb_idrica.Checked = False
            rb_n6.Checked = False
            rb_n7.Checked = False
            rb_n6.Enabled = False
            rb_n7.Enabled = False
            cb_n8.Checked = False
            cb_n9.Checked = False
            cb_estinz.BackColor = Drawing.Color.FromName("Trasparent")
            pn_n1n2.BackColor = Drawing.Color.FromName("Trasparent")
            cb_n3.BackColor = Drawing.Color.FromName("Trasparent")
            cb_n4.BackColor = Drawing.Color.FromName("Trasparent")
            cb_n5.BackColor = Drawing.Color.FromName("Trasparent")
            cb_idrica.BackColor = Drawing.Color.FromName("Trasparent")
            pn_n6n7.BackColor = Drawing.Color.FromName("Trasparent")
            cb_n8.BackColor = Drawing.Color.FromName("Trasparent")
            cb_n9.BackColor = Drawing.Color.FromName("Trasparent")
        End If
        ' An unchanged factor of 1.0 means no measure was chosen, so the placeholder "d" is shown.
        ' When "none" is explicitly selected, the same 1.0 is shown as the value "1.00", which
        ' counts as a real factor for the check below.
        If cn_deltan = 1.0 And ci_nessun = False Then
            lb_deltan.Text = "d"
            lb_deltan_ped.Visible = True
            lb_deltan.Location = New Point(414, 458)
        Else
            lb_deltan.Text = String.Format("{0:N2}", cn_deltan)
            lb_deltan.Location = New Point(405, 458)
            lb_deltan_ped.Visible = False
        End If

        ' The project load is computed only when cn_calces is True and none of the three factor
        ' labels still shows the "d" placeholder. CalcolaCaricoProgetto must run before ci_carpro
        ' is read on the next lines; otherwise the placeholder "q" is shown.
        If cn_calces = True And lb_delta1.Text <> "d" And lb_delta2.Text <> "d" And lb_deltan.Text <> "d" Then
            Call CalcolaCaricoProgetto()
            lb_carico.Location = New Point(170, 458)
            lb_carico.Text = String.Format("{0:N0}", ci_carpro)
            lb_carico.Font = New Drawing.Font("Symbol", 18, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point)
            lb_carico_ped.Visible = False
        Else
            lb_carico.Location = New Point(200, 461)
            lb_carico.Text = "q"
            lb_carico.Font = New Drawing.Font("Arial", 14, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point)
            lb_carico_ped.Visible = True
        End If

        ' livelli attivita
        rb_liv1.BackColor = Drawing.Color.FromName("Trasparent")
        lb_liv1.BackColor = Drawing.Color.FromName("Trasparent")
        rb_liv2.BackColor = Drawing.Color.FromName("Trasparent")
        lb_liv2.BackColor = Drawing.Color.FromName("Trasparent")
        rb_liv3.BackColor = Drawing.Color.FromName("Trasparent")
        lb_liv3.BackColor = Drawing.Color.FromName("Trasparent")
        rb_liv4.BackColor = Drawing.Color.FromName("Trasparent")
        lb_liv4.BackColor = Drawing.Color.FromName("Trasparent")
        rb_liv5.BackColor = Drawing.Color.FromName("Trasparent")
        lb_liv5.BackColor = Drawing.Color.FromName("Trasparent")
        rb_liv1.Checked = False
        rb_liv2.Checked = False
        rb_liv3.Checked = False
        rb_liv4.Checked = False
        rb_liv5.Checked = False
        Select Case ci_livell
            Case Livello.nessuno
            Case Livello.livello1
                rb_liv1.Checked = True
                rb_liv1.BackColor = Drawing.Color.FromArgb(155, 130, 255, 255)
                lb_liv1.BackColor = Drawing.Color.FromArgb(155, 130, 255, 255)
            Case Livello.livello2
                rb_liv2.Checked = True
                rb_liv2.BackColor = Drawing.Color.FromArgb(155, 130, 255, 255)
                lb_liv2.BackColor = Drawing.Color.FromArgb(155, 130, 255, 255)
            Case Livello.livello3
                rb_liv3.Checked = True
                rb_liv3.BackColor = Drawing.Color.FromArgb(155, 130, 255, 255)
                lb_liv3.BackColor = Drawing.Color.FromArgb(155, 130, 255, 255)
            Case Livello.livello4
                rb_liv4.Checked = True
                rb_liv4.BackColor = Drawing.Color.FromArgb(155, 130, 255, 255)
                lb_liv4.BackColor = Drawing.Color.FromArgb(155, 130, 255, 255)
            Case Livello.livello5
                rb_liv5.Checked = True
                rb_liv5.BackColor = Drawing.Color.FromArgb(155, 130, 255, 255)
                lb_liv5.BackColor = Drawing.Color.FromArgb(155, 130, 255, 255)
        End Select

        ' The results are written last, after the project load and every factor above have been
        ' updated.
        Call ScriviRisultati()

        ' Clearing b_eventoff at the very end re-enables the grid click handler, which returns
        ' early while the flag is True.
        b_eventoff = False

    End Sub

    ''' <summary>
    ''' Fills gri_combustibili from the parallel arrays com_cnome, com_cpoter, com_cmassa,
    ''' com_climit, com_cparte and com_cnumog. Each must hold at least com_ncombu elements, because
    ''' rows 0 to com_ncombu - 1 are read.
    ''' </summary>
    Private Sub AggiornaTabella()

        Dim i As Integer

        ' The columns are rebuilt only when the grid's size no longer matches com_ncombu rows by 6
        ' columns. Otherwise the existing layout is kept and only the cell values are rewritten
        ' below.
        If gri_combustibili.GriNumRig <> com_ncombu Or gri_combustibili.GriNumCol <> 6 Then
            gri_combustibili.GriTitoloRigAlt = 24
            gri_combustibili.GriTitoloColLar = 24
            ' GriImposta resizes the grid, so the title and width settings on the next lines must
            ' come after it.
            gri_combustibili.GriImposta(com_ncombu, 6, False)
            gri_combustibili.GriTitoloColonne(0).Larghezza = 202
            gri_combustibili.GriTitoloColonne(0).ColSfondo = Drawing.Color.FromArgb(255, 150, 255, 255)
            gri_combustibili.GriTitoloColonne(0).Titolo = "Combustibile"
            gri_combustibili.GriTitoloColonne(0).Descrizione = "|Nome combustibile|"
            gri_combustibili.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.TESTO
            gri_combustibili.GriTitoloColonne(0).DoppioClickAttivo = True
            gri_combustibili.GriTitoloColonne(0).SingoloClickAttivo = True
            gri_combustibili.GriTitoloColonne(1).Larghezza = 70
            gri_combustibili.GriTitoloColonne(1).ColSfondo = Drawing.Color.FromArgb(255, 150, 255, 255)
            gri_combustibili.GriTitoloColonne(1).Titolo = "Hi"
            gri_combustibili.GriTitoloColonne(1).Descrizione = "|Potere calorifico inferiore|"
            gri_combustibili.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.NUMERO
            gri_combustibili.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Nessuna
            ' Numeric columns use precisoPerEccesso rounding with 2 decimals here, 1 decimal for
            ' m1 and 0 for the object count.
            gri_combustibili.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.precisoPerEccesso
            gri_combustibili.GriTitoloColonne(1).TipoDatoOpzioniNumero.Decimali = 2
            gri_combustibili.GriTitoloColonne(1).DoppioClickAttivo = True
            gri_combustibili.GriTitoloColonne(1).SingoloClickAttivo = True
            ' The mass column is the only one tied to a physical quantity (Massa). It has no click
            ' flags set, and the click handler's case for column 2 does nothing.
            gri_combustibili.GriTitoloColonne(2).Larghezza = 70
            gri_combustibili.GriTitoloColonne(2).ColSfondo = Drawing.Color.FromArgb(255, 150, 255, 255)
            gri_combustibili.GriTitoloColonne(2).Titolo = "gi"
            gri_combustibili.GriTitoloColonne(2).Descrizione = "|Massa|"
            gri_combustibili.GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.NUMERO
            gri_combustibili.GriTitoloColonne(2).TipoDatoGrandezza = UMisGrandezza.Massa
            gri_combustibili.GriTitoloColonne(2).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.precisoPerEccesso
            gri_combustibili.GriTitoloColonne(2).TipoDatoOpzioniNumero.Decimali = 2
            gri_combustibili.GriTitoloColonne(3).Larghezza = 70
            gri_combustibili.GriTitoloColonne(3).ColSfondo = Drawing.Color.FromArgb(255, 150, 255, 255)
            gri_combustibili.GriTitoloColonne(3).Titolo = "psi1"
            gri_combustibili.GriTitoloColonne(3).Descrizione = "|Fatt. limitaz. partecipazione|"
            gri_combustibili.GriTitoloColonne(3).TipoDato = CtrGriStringhe.TabTipoDato.NUMERO
            gri_combustibili.GriTitoloColonne(3).TipoDatoGrandezza = UMisGrandezza.Nessuna
            gri_combustibili.GriTitoloColonne(3).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.precisoPerEccesso
            gri_combustibili.GriTitoloColonne(3).TipoDatoOpzioniNumero.Decimali = 2
            gri_combustibili.GriTitoloColonne(3).DoppioClickAttivo = True
            gri_combustibili.GriTitoloColonne(3).SingoloClickAttivo = True
            gri_combustibili.GriTitoloColonne(4).Larghezza = 70
            gri_combustibili.GriTitoloColonne(4).ColSfondo = Drawing.Color.FromArgb(255, 150, 255, 255)
            gri_combustibili.GriTitoloColonne(4).Titolo = "m1"
            gri_combustibili.GriTitoloColonne(4).Descrizione = "|Fatt. partecipaz. combustione|"
            gri_combustibili.GriTitoloColonne(4).TipoDato = CtrGriStringhe.TabTipoDato.NUMERO
            gri_combustibili.GriTitoloColonne(4).TipoDatoGrandezza = UMisGrandezza.Nessuna
            gri_combustibili.GriTitoloColonne(4).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.precisoPerEccesso
            gri_combustibili.GriTitoloColonne(4).TipoDatoOpzioniNumero.Decimali = 1
            gri_combustibili.GriTitoloColonne(4).DoppioClickAttivo = True
            gri_combustibili.GriTitoloColonne(4).SingoloClickAttivo = True
            ' The object-count column also has no click flags set, and its case in the click
            ' handler is empty.
            gri_combustibili.GriTitoloColonne(5).Larghezza = 70
            gri_combustibili.GriTitoloColonne(5).ColSfondo = Drawing.Color.FromArgb(255, 150, 255, 255)
            gri_combustibili.GriTitoloColonne(5).Titolo = "Num."
            gri_combustibili.GriTitoloColonne(5).Descrizione = "|Numero oggetti|"
            gri_combustibili.GriTitoloColonne(5).TipoDato = CtrGriStringhe.TabTipoDato.NUMERO
            gri_combustibili.GriTitoloColonne(5).TipoDatoGrandezza = UMisGrandezza.Nessuna
            gri_combustibili.GriTitoloColonne(5).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.precisoPerEccesso
            gri_combustibili.GriTitoloColonne(5).TipoDatoOpzioniNumero.Decimali = 0
        End If
        ' Row titles are numbered from 1, so grid row 0 is shown as "1" / "Combustibile 1". When
        ' com_ncombu is 0 the loop does not run.
        For i = 0 To com_ncombu - 1
            gri_combustibili.GriTitoloRighe(i).ColSfondo = Drawing.Color.FromArgb(255, 150, 255, 255)
            gri_combustibili.GriTitoloRighe(i).Titolo = CStr(i + 1)
            gri_combustibili.GriTitoloRighe(i).Descrizione = "Combustibile " + CStr(i + 1)
            gri_combustibili.GriValoreStringa(i, 0) = com_cnome(i)
            gri_combustibili.GriValoreNumero(i, 1) = com_cpoter(i)
            gri_combustibili.GriValoreNumero(i, 2) = com_cmassa(i)
            gri_combustibili.GriValoreNumero(i, 3) = com_climit(i)
            gri_combustibili.GriValoreNumero(i, 4) = com_cparte(i)
            gri_combustibili.GriValoreNumero(i, 5) = com_cnumog(i)
        Next

    End Sub

    ''' <summary>
    ''' Handles clicks on the fuel grid by opening the dialog that belongs to the clicked column.
    ''' The dialog is modal and owned by this form, and the grid is redrawn from the arrays only
    ''' when the dialog returns OK.
    ''' </summary>
    Private Sub gri_combustibili_ISGriMouseClick(ByVal sender As System.Object, ByVal e As MideVan.CtrGriStringhe.ISGriMouseClickEventArgs) Handles gri_combustibili.ISGriMouseClick

        ' Clicks are ignored while b_eventoff is True, which AggiornaControlli clears when it
        ' finishes.
        If b_eventoff Then Exit Sub
        ' The clicked row index is stored in com_cselez before any dialog opens, including for
        ' columns 2 and 5, which open nothing.
        com_cselez = e.IRig

        Select Case e.ICol

            ' The name column and the calorific-value column (case 1) open the same
            ' PotereCalorifico dialog.
            Case 0
                Dim R As DialogResult
                Dim F As New PotereCalorifico
                F.StartPosition = FormStartPosition.Manual
                ' The dialog is placed at this form's screen position moved up 50 pixels.
                ' StartPosition Manual is needed for the Location to be used.
                Dim posF As Drawing.Point = Location
                posF.Y = posF.Y - 50
                F.Location = posF
                R = F.ShowDialog(Me)
                ' The result is read from ShowDialog before the form is disposed, so later code
                ' uses only R and never touches F.
                F.Dispose()
                If R = DialogResult.OK Then
                    Call AggiornaTabella()
                ElseIf R = DialogResult.No Then

                End If

            Case 1
                Dim R As DialogResult
                Dim F As New PotereCalorifico
                F.StartPosition = FormStartPosition.Manual
                Dim posF As Drawing.Point = Location
                posF.Y = posF.Y - 50
                F.Location = posF
                R = F.ShowDialog(Me)
                F.Dispose()
                If R = DialogResult.OK Then
                    Call AggiornaTabella()
                ElseIf R = DialogResult.No Then

                End If

            Case 2

            ' The limitation-factor column opens FattoreLimitaz and refreshes the grid only on OK.
            Case 3
                Dim R As DialogResult
                Dim F As New FattoreLimitaz
                F.StartPosition = FormStartPosition.Manual
                Dim posF As Drawing.Point = Location
                posF.Y = posF.Y - 50
                F.Location = posF
                R = F.ShowDialog(Me)
                F.Dispose()
                If R = DialogResult.OK Then
                    Call AggiornaTabella()
                End If

            ' The participation-factor column opens FattorePartecipaz and refreshes the grid only
            ' on OK.
            Case 4
                Dim R As DialogResult
                Dim F As New FattorePartecipaz
                F.StartPosition = FormStartPosition.Manual
                Dim posF As Drawing.Point = Location
                posF.Y = posF.Y - 50
                F.Location = posF
                R = F.ShowDialog(Me)
                F.Dispose()
                If R = DialogResult.OK Then
                    Call AggiornaTabella()
                End If

            Case 5

        End Select

    End Sub

End Class
