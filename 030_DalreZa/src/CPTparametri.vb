' Modal dialog for choosing which CPT correlations are used for relative density, friction angle,
' elastic modulus, undrained strength, shear modulus, constrained modulus, OCR and K0. The choices
' are kept in shared gs_ variables that live outside the form. Load copies them into check boxes,
' Sc_ radio buttons and four combo boxes, and Conferma copies them back and returns OK only after
' two checks pass. Each MouseHover handler fills its group's description box and highlights its
' own control, and Load calls these handlers directly so every box starts filled. Two buttons open
' further modal dialogs, one for layer plasticity indices and one for an applicability table.
Imports DalreZa.MideVan
Public Class CPTparametri

    Public Sub New()
        InitializeComponent()
        ' InitializeComponent has to run first so every designer control exists before the form is
        ' handed to WGui.ScalaFontDpi along with 96.
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

    ''' <summary>
    ''' Each section follows the same order: tick the check boxes from the gs_ flags, mark the radio
    ''' button for the stored preferred correlation, then call that correlation's hover handler so
    ''' the description box and highlight are already set when the form appears. Load passes its own
    ''' sender and e along, and the hover handlers never read them.
    ''' </summary>
    Private Sub CPTparametri_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'DENSITA' RELATIVA

        Dr_Baldi.Checked = gs_cpt_dr_baldi
        ' The check boxes record every relative density correlation to compute. The Sc_ radio
        ' buttons record a single preferred one, and the two are saved to separate globals.
        Dr_Jamiol.Checked = gs_cpt_dr_jamiol
        dr_harman.Checked = gs_cpt_dr_harman
        dr_schmer.Checked = gs_cpt_dr_schmer
        dr_lancellotta.Checked = gs_cpt_dr_lancel

        ' If gs_cpt_dr_scelta matches none of the five cases, no Sc_dr_ radio button is checked
        ' here and txt_dr is not filled until the mouse hovers over one of the group's controls.
        Select Case gs_cpt_dr_scelta
            Case DrCorrelCPT.baldi
                Sc_dr_Baldi.Checked = True
                Dr_Baldi_MouseHover(sender, e)
            Case DrCorrelCPT.jamiol
                Sc_dr_Jamiol.Checked = True
                Dr_Jamiol_MouseHover(sender, e)
            Case DrCorrelCPT.harman
                Sc_dr_harman.Checked = True
                dr_harman_MouseHover(sender, e)
            Case DrCorrelCPT.schmertmann
                Sc_dr_schmer.Checked = True
                dr_schmer_MouseHover(sender, e)
            Case DrCorrelCPT.lancellotta
                sc_dr_lancellotta.Checked = True
                dr_lancellotta_MouseHover(sender, e)
        End Select

        'ANGOLO DI ATTRITO

        Fi_Schmert.Checked = gs_cpt_fi_schmert

        ' BeginUpdate and EndUpdate suspend repainting while the items are added. All four combo
        ' boxes get the same five names in the same order, so index 0 is Baldi and index 4 is
        ' Lancellotta. Conferma saves the raw SelectedIndex, so reordering these items would
        ' change which correlation a stored index refers to.
        dr_correlaz.BeginUpdate()

        dr_correlaz.Items.Add("Baldi")
        dr_correlaz.Items.Add("Jamiolkowski")
        dr_correlaz.Items.Add("Harman")
        dr_correlaz.Items.Add("Schmertmann")
        dr_correlaz.Items.Add("Lancellotta")

        ' The index is assigned only after the five items exist. A stored value above 4 makes the
        ' setter throw ArgumentOutOfRangeException, and -1 leaves the box with no selection.
        dr_correlaz.SelectedIndex = gs_cptdr

        dr_correlaz.EndUpdate()

        ' The descriptions for Schmertmann, Kleven and Robertson & Campanella say they work from
        ' relative density. Each of these has its own combo box listing the five relative density
        ' correlations, saved as gs_cptdr, gs_cptdr2 and gs_cptdr3 respectively.
        Fi_Kleven.Checked = gs_cpt_fi_kleven

        dr_correlaz2.BeginUpdate()

        dr_correlaz2.Items.Add("Baldi")
        dr_correlaz2.Items.Add("Jamiolkowski")
        dr_correlaz2.Items.Add("Harman")
        dr_correlaz2.Items.Add("Schmertmann")
        dr_correlaz2.Items.Add("Lancellotta")

        dr_correlaz2.SelectedIndex = gs_cptdr2

        dr_correlaz2.EndUpdate()

        Fi_RobCam.Checked = gs_cpt_fi_robcam

        dr_correlaz3.BeginUpdate()

        dr_correlaz3.Items.Add("Baldi")
        dr_correlaz3.Items.Add("Jamiolkowski")
        dr_correlaz3.Items.Add("Harman")
        dr_correlaz3.Items.Add("Schmertmann")
        dr_correlaz3.Items.Add("Lancellotta")

        dr_correlaz3.SelectedIndex = gs_cptdr3

        dr_correlaz3.EndUpdate()

        Fi_durmitc.Checked = gs_cpt_fi_durmit
        Fi_caquot.Checked = gs_cpt_fi_caquot
        Fi_koppejan.Checked = gs_cpt_fi_koppej
        Fi_debeer.Checked = gs_cpt_fi_debeer

        ' The friction angle group has seven options. An unmatched gs_cpt_fi_scelta leaves all
        ' Sc_fi_ radio buttons unchecked and txt_fi unfilled.
        Select Case gs_cpt_fi_scelta
            Case FiCorrelCPT.kleven
                Sc_fi_Kleven.Checked = True
                Fi_Kleven_MouseHover(sender, e)
            Case FiCorrelCPT.schmer
                Sc_fi_Shmert.Checked = True
                Fi_Schmert_MouseHover(sender, e)
            Case FiCorrelCPT.robcam
                Sc_fi_RobCam.Checked = True
                Fi_RobCam_MouseHover(sender, e)
            Case FiCorrelCPT.durmitc
                Sc_fi_durmitc.Checked = True
                Fi_durmitc_MouseHover(sender, e)
            Case FiCorrelCPT.caquot
                Sc_fi_caquot.Checked = True
                Fi_caquot_MouseHover(sender, e)
            Case FiCorrelCPT.koppeyan
                Sc_fi_koppejan.Checked = True
                Fi_koppejan_MouseHover(sender, e)
            Case FiCorrelCPT.debeer
                Sc_fi_debeer.Checked = True
                Fi_debeer_MouseHover(sender, e)
        End Select

        'MODULO ELASTICO

        E_Schmert.Checked = gs_cpt_E_schmert
        E_Jamiol.Checked = gs_cpt_E_jamiol
        E_Debeer.Checked = gs_cpt_E_debeer
        E_Bowles.Checked = gs_cpt_E_bowles


        ' The elastic modulus group has its own copy of the relative density list, saved back as
        ' gs_cptdrE.
        dr_correlazE.BeginUpdate()

        dr_correlazE.Items.Add("Baldi")
        dr_correlazE.Items.Add("Jamiolkowski")
        dr_correlazE.Items.Add("Harman")
        dr_correlazE.Items.Add("Schmertmann")
        dr_correlazE.Items.Add("Lancellotta")

        dr_correlazE.SelectedIndex = gs_cptdrE

        dr_correlazE.EndUpdate()

        ' This form holds no preferred choice for the elastic modulus group, so Load always shows
        ' Schmertmann's description first, whatever is checked. The undrained strength, shear
        ' modulus, constrained modulus and K0 groups below work the same way, each showing its
        ' first control's text.
        E_Schmert_MouseHover(sender, e)
        'RESISTENZA NON DRENATA

        Su_LevBal.Checked = gs_cpt_Su_levbal
        Su_agi77.Checked = gs_cpt_su_agi77
        Su_LumEid.Checked = gs_cpt_su_lumeid

        Su_LevBal_MouseHover(sender, e)

        'MODULO DI TAGLIO

        G_MayRix.Checked = gs_cpt_G_mayrix
        G_ImaTom.Checked = gs_cpt_G_imatom

        G_MayRix_MouseHover(sender, e)

        'MODULO CONFINATO

        M_MitcGard.Checked = gs_cpt_M_mitgard
        M_LumnChri.Checked = gs_cpt_M_lumnchri

        M_MitcGard_MouseHover(sender, e)

        'OCR

        If gs_punstru = TipoPenetrometroCPT.piezoc Then
            ' The OCR options apply only when gs_punstru is the piezocone type, as both
            ' descriptions state. Only in this branch are their Checked states loaded from the
            ' globals and the Sully description shown.
            ocr_sully.Enabled = True
            ocr_mayhol.Enabled = True

            ocr_sully.Checked = gs_cpt_ocr_sully
            ocr_mayhol.Checked = gs_cpt_ocr_mayhol

            ocr_sully_MouseHover(sender, e)
            lb_ocr.Visible = False
        Else
            ' For any other instrument, both OCR check boxes are disabled and lb_ocr is made
            ' visible. Their Checked state is not loaded from gs_cpt_ocr_sully or
            ' gs_cpt_ocr_mayhol in this branch.
            ocr_sully.Enabled = False
            ocr_mayhol.Enabled = False
            lb_ocr.Visible = True
        End If

        'Ko

        k0_KulMay.Checked = gs_cpt_k0_kulmay

        ' K0 has a single option. Its handler paints the highlight and nothing ever clears it.
        k0_KulMay_MouseHover(sender, e)

    End Sub

    ''' <summary>
    ''' Hover handler pattern used across the form. It replaces the group's text box content with a
    ''' title, a blank line and a description. It paints its own control with FromArgb(155, 150,
    ''' 255, 150), meaning alpha 155 over a light green, and resets the group's other controls to
    ''' Transparent, so only the last hovered control stays highlighted. Hovering never changes
    ''' Checked.
    ''' </summary>
    Private Sub Dr_Baldi_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dr_Baldi.MouseHover

        txt_dr.Text = "BALDI (1986)" & vbNewLine & vbNewLine & _
        "Questa correlazione è valida solo per le sabbie e prevede di valutare la densità relativa in funzione della resistenza alla punta, espressa in MPa, e della" & _
        "tensione verticale efficace, espressa in kPa."

        ' Every handler lists its siblings by name. Adding a correlation to a group means adding a
        ' reset line to every handler in that group, or the old highlight will stay.
        Dr_Baldi.BackColor = System.Drawing.Color.FromArgb(155, 150, 255, 150)
        Dr_Jamiol.BackColor = System.Drawing.Color.FromName("Transparent")
        dr_harman.BackColor = System.Drawing.Color.FromName("Transparent")
        dr_schmer.BackColor = System.Drawing.Color.FromName("Transparent")
        dr_lancellotta.BackColor = System.Drawing.Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' This follows the Dr_Baldi_MouseHover pattern. The only difference is the text, which gives
    ''' inputs in t/m2 rather than MPa and kPa.
    ''' </summary>
    Private Sub Dr_Jamiol_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dr_Jamiol.MouseHover

        txt_dr.Text = "JAMIOLKOSKI (1985)" & vbNewLine & vbNewLine & _
        "Questa correlazione è valida per tutti i tipi di suolo e prevede di valutare la densità relativa in funzione della resistenza alla punta e della tensione " & _
        "verticale efficace espresse in t/m2."

        Dr_Jamiol.BackColor = System.Drawing.Color.FromArgb(155, 150, 255, 150)
        Dr_Baldi.BackColor = System.Drawing.Color.FromName("Transparent")
        dr_harman.BackColor = System.Drawing.Color.FromName("Transparent")
        dr_schmer.BackColor = System.Drawing.Color.FromName("Transparent")
        dr_lancellotta.BackColor = System.Drawing.Color.FromName("Transparent")

    End Sub

    Private Sub dr_harman_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles dr_harman.MouseHover

        txt_dr.Text = "HARMAN ()" & vbNewLine & vbNewLine & _
        "Questa correlazione è valida solo per le sabbie in depositi normalmente consolidati. La densità relativa è valutata in funzione della resistenza " & _
        "alla punta, espressa in kg/cmq, e della tensione verticale efficace, espressa in kg/cmq."

        dr_harman.BackColor = System.Drawing.Color.FromArgb(155, 150, 255, 150)
        Dr_Jamiol.BackColor = System.Drawing.Color.FromName("Transparent")
        Dr_Baldi.BackColor = System.Drawing.Color.FromName("Transparent")
        dr_schmer.BackColor = System.Drawing.Color.FromName("Transparent")
        dr_lancellotta.BackColor = System.Drawing.Color.FromName("Transparent")

    End Sub

    Private Sub dr_schmer_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles dr_schmer.MouseHover

        txt_dr.Text = "SCHMERTMANN ()" & vbNewLine & vbNewLine & _
        "Questa correlazione è valida per ogni tipo di suolo. La densità relativa è valutata in funzione della resistenza alla punta, espressa in kg/cmq, " &
        "e della tensione verticale efficace, espressa in kg/cmq."

        dr_schmer.BackColor = System.Drawing.Color.FromArgb(155, 150, 255, 150)
        Dr_Jamiol.BackColor = System.Drawing.Color.FromName("Transparent")
        Dr_Baldi.BackColor = System.Drawing.Color.FromName("Transparent")
        dr_harman.BackColor = System.Drawing.Color.FromName("Transparent")
        dr_lancellotta.BackColor = System.Drawing.Color.FromName("Transparent")

    End Sub

    Private Sub dr_lancellotta_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles dr_lancellotta.MouseHover

        txt_dr.Text = "LANCELLOTTA (1983)" & vbNewLine & vbNewLine & _
"Questa correlazione è valida per ogni tipo di suolo. La densità relativa è valutata in funzione della resistenza alla punta, della pressione atmosferica e " & _
"della tensione verticale efficace."

        dr_lancellotta.BackColor = System.Drawing.Color.FromArgb(155, 150, 255, 150)
        Dr_Jamiol.BackColor = System.Drawing.Color.FromName("Transparent")
        Dr_Baldi.BackColor = System.Drawing.Color.FromName("Transparent")
        dr_harman.BackColor = System.Drawing.Color.FromName("Transparent")
        dr_schmer.BackColor = System.Drawing.Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' Sets the seven friction angle flags and the matching check boxes together, so the globals
    ''' change as soon as the button is clicked. The Sc_fi_ radio buttons and the combo boxes are
    ''' not touched.
    ''' </summary>
    Private Sub bt_seleziona_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bt_seleziona.Click
        gs_cpt_fi_schmert = True
        gs_cpt_fi_kleven = True
        gs_cpt_fi_robcam = True
        gs_cpt_fi_durmit = True
        gs_cpt_fi_caquot = True
        gs_cpt_fi_koppej = True
        gs_cpt_fi_debeer = True
        ' Conferma later reads these check boxes again. What gets saved on confirm is the check
        ' box state at that moment, not the value written to the globals just above.
        Fi_Schmert.Checked = True
        Fi_Kleven.Checked = True
        Fi_RobCam.Checked = True
        Fi_durmitc.Checked = True
        Fi_caquot.Checked = True
        Fi_koppejan.Checked = True
        Fi_debeer.Checked = True
    End Sub

    ''' <summary>
    ''' After this button, Conferma refuses to close until at least one friction angle check box is
    ''' ticked again.
    ''' </summary>
    Private Sub bt_deseleziona_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bt_deseleziona.Click
        gs_cpt_fi_schmert = False
        gs_cpt_fi_kleven = False
        gs_cpt_fi_robcam = False
        gs_cpt_fi_durmit = False
        gs_cpt_fi_caquot = False
        gs_cpt_fi_koppej = False
        gs_cpt_fi_debeer = False
        Fi_Schmert.Checked = False
        Fi_Kleven.Checked = False
        Fi_RobCam.Checked = False
        Fi_durmitc.Checked = False
        Fi_caquot.Checked = False
        Fi_koppejan.Checked = False
        Fi_debeer.Checked = False
    End Sub

    ''' <summary>
    ''' Friction angle hover handler. It fills txt_fi and resets the other six controls in the
    ''' group.
    ''' </summary>
    Private Sub Fi_Schmert_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fi_Schmert.MouseHover

        txt_fi.Text = "SCHMERTMANN (1978)" & vbNewLine & vbNewLine & _
        "L’angolo di resistenza al taglio di picco viene calcolato sulla base della conoscenza della densità relativa e della granulometria del terreno. " & _
        "Questa correlazione è valida solo per le sabbie e le ghiaie."

        Fi_Schmert.BackColor = System.Drawing.Color.FromArgb(155, 150, 255, 150)
        Fi_Kleven.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_RobCam.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_durmitc.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_caquot.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_koppejan.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_debeer.BackColor = System.Drawing.Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' Same pattern for Kleven. Its description is the first of the three that names relative
    ''' density together with effective vertical stress.
    ''' </summary>
    Private Sub Fi_Kleven_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fi_Kleven.MouseHover

        txt_fi.Text = "KLEVEN (1986)" & vbNewLine & vbNewLine & _
        "Il grafico elaborato consente di ricavare l’angolo di resistenza al taglio in funzione della densità relativa e della tensione verticale efficace. " & _
        "Questa correlazione è valida per ogni tipo di suolo."

        Fi_Kleven.BackColor = System.Drawing.Color.FromArgb(155, 150, 255, 150)
        Fi_Schmert.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_RobCam.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_durmitc.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_caquot.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_koppejan.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_debeer.BackColor = System.Drawing.Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' The Robertson &amp; Campanella description is the last of the three tied to a relative
    ''' density combo box.
    ''' </summary>
    Private Sub Fi_RobCam_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fi_RobCam.MouseHover

        txt_fi.Text = "ROBERTSON & CAMPANELLA (1983)" & vbNewLine & vbNewLine & _
        "Correlazione basata sul valore della densità relativa e dello sforzo verticale efficace. Questa correlazione è valida per ogni tipo di suolo."

        Fi_RobCam.BackColor = System.Drawing.Color.FromArgb(155, 150, 255, 150)
        Fi_Schmert.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_Kleven.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_durmitc.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_caquot.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_koppejan.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_debeer.BackColor = System.Drawing.Color.FromName("Transparent")
    End Sub

    ''' <summary>
    ''' The Durgunoglu &amp; Mitchell, Caquot, Koppejan and De Beer descriptions share identical
    ''' text apart from the title.
    ''' </summary>
    Private Sub Fi_durmitc_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fi_durmitc.MouseHover

        txt_fi.Text = "DURGUNOUGLU & MITCHELL ()" & vbNewLine & vbNewLine & _
        "Correlazione basata sul valore della resistenza alla punta e dello sforzo verticale efficace. Questo metodo è valido solo per le sabbie."

        Fi_durmitc.BackColor = System.Drawing.Color.FromArgb(155, 150, 255, 150)
        Fi_Schmert.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_Kleven.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_RobCam.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_caquot.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_koppejan.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_debeer.BackColor = System.Drawing.Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' Caquot hover handler; it resets the same six siblings as the other friction angle handlers.
    ''' </summary>
    Private Sub Fi_caquot_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fi_caquot.MouseHover

        txt_fi.Text = "CAQUOT ()" & vbNewLine & vbNewLine & _
        "Correlazione basata sul valore della resistenza alla punta e dello sforzo verticale efficace. Questo metodo è valido solo per le sabbie."

        Fi_caquot.BackColor = System.Drawing.Color.FromArgb(155, 150, 255, 150)
        Fi_Schmert.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_Kleven.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_RobCam.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_durmitc.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_koppejan.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_debeer.BackColor = System.Drawing.Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' Koppejan hover handler. Its reset lines list the siblings in a different order, but the
    ''' result is the same.
    ''' </summary>
    Private Sub Fi_koppejan_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fi_koppejan.MouseHover

        txt_fi.Text = "KOPPEJAN ()" & vbNewLine & vbNewLine & _
        "Correlazione basata sul valore della resistenza alla punta e dello sforzo verticale efficace. Questo metodo è valido solo per le sabbie."

        Fi_koppejan.BackColor = System.Drawing.Color.FromArgb(155, 150, 255, 150)
        Fi_Schmert.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_Kleven.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_RobCam.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_caquot.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_durmitc.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_debeer.BackColor = System.Drawing.Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' De Beer is the last friction angle handler and is also the last case in Load's friction
    ''' angle Select Case.
    ''' </summary>
    Private Sub Fi_debeer_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fi_debeer.MouseHover

        txt_fi.Text = "DE BEER ()" & vbNewLine & vbNewLine & _
            "Correlazione basata sul valore della resistenza alla punta e dello sforzo verticale efficace. Questo metodo è valido solo per le sabbie."

        Fi_debeer.BackColor = System.Drawing.Color.FromArgb(155, 150, 255, 150)
        Fi_Schmert.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_Kleven.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_RobCam.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_caquot.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_koppejan.BackColor = System.Drawing.Color.FromName("Transparent")
        Fi_durmitc.BackColor = System.Drawing.Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' The elastic modulus group has four controls. These handlers write the Transparent resets and
    ''' the highlight in a fixed control order instead of highlighting first, but the visible result
    ''' is the same single highlight.
    ''' </summary>
    Private Sub E_Schmert_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles E_Schmert.MouseHover
        txt_e.Text = "SCHMERTMANN (1970, 1978)" & vbNewLine & vbNewLine & _
        "Il valore del modulo di Young è correlato direttamente con la resistenza alla punta qc. Questa correlazione è valida per ogni tipo di suolo."

        E_Schmert.BackColor = System.Drawing.Color.FromArgb(155, 150, 255, 150)
        E_Jamiol.BackColor = System.Drawing.Color.FromName("Transparent")
        E_Debeer.BackColor = System.Drawing.Color.FromName("Transparent")
        E_Bowles.BackColor = System.Drawing.Color.FromName("Transparent")
    End Sub

    ''' <summary>
    ''' Jamiolkowski modulus handler. Its text says the factor depends on whether the sand is
    ''' normally consolidated or overconsolidated.
    ''' </summary>
    Private Sub E_Jamiol_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles E_Jamiol.MouseHover
        txt_e.Text = "JAMIOLKOSKI (1987)" & vbNewLine & vbNewLine & _
        "Il valore di E è correlato alla resistenza alla punta tramite un fattore che varia a seconda che la sabbia sia normalconsolidata o sovraconsolidata."

        E_Schmert.BackColor = System.Drawing.Color.FromName("Transparent")
        E_Jamiol.BackColor = System.Drawing.Color.FromArgb(155, 150, 255, 150)
        E_Debeer.BackColor = System.Drawing.Color.FromName("Transparent")
        E_Bowles.BackColor = System.Drawing.Color.FromName("Transparent")
    End Sub

    ''' <summary>
    ''' De Beer modulus handler, following the same four-control pattern.
    ''' </summary>
    Private Sub E_Debeer_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles E_Debeer.MouseHover
        txt_e.Text = "DE BEER (1965)" & vbNewLine & vbNewLine & _
        "Il valore di E è correlato alla resistenza alla punta tramite un fattore che varia a seconda che la sabbia sia più o meno addensata."

        E_Schmert.BackColor = System.Drawing.Color.FromName("Transparent")
        E_Jamiol.BackColor = System.Drawing.Color.FromName("Transparent")
        E_Debeer.BackColor = System.Drawing.Color.FromArgb(155, 150, 255, 150)
        E_Bowles.BackColor = System.Drawing.Color.FromName("Transparent")
    End Sub

    ''' <summary>
    ''' Bowles modulus handler. It is the only one in the group whose description lists several soil
    ''' types.
    ''' </summary>
    Private Sub E_Bowles_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles E_Bowles.MouseHover
        txt_e.Text = "BOWLES ()" & vbNewLine & vbNewLine & _
        "Il valore di E è correlato alla resistenza alla punta tramite un fattore che varia a seconda del tipo di litologia (sabbia normalconsolida o " & _
        "sovraconsolidata, sabbia argillosa, sabbia limosa ed argilla soffice)."

        E_Schmert.BackColor = System.Drawing.Color.FromName("Transparent")
        E_Jamiol.BackColor = System.Drawing.Color.FromName("Transparent")
        E_Debeer.BackColor = System.Drawing.Color.FromName("Transparent")
        E_Bowles.BackColor = System.Drawing.Color.FromArgb(155, 150, 255, 150)
    End Sub

    ''' <summary>
    ''' The undrained strength group has three controls, so each handler resets the other two.
    ''' </summary>
    Private Sub Su_LevBal_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Su_LevBal.MouseHover

        txt_su.Text = "LEVADOUX & BALIGH (1980)" & vbNewLine & vbNewLine & _
        "Correlazione valida solo per le argille, basata sui valori della resistenza alla punta, della tensione totale verticale e di un coefficiente " & _
        "Nc che varia a seconda del tipo di suolo."

        Su_LevBal.BackColor = System.Drawing.Color.FromArgb(155, 150, 255, 150)
        Su_agi77.BackColor = System.Drawing.Color.FromName("Transparent")
        Su_LumEid.BackColor = System.Drawing.Color.FromName("Transparent")
    End Sub

    ''' <summary>
    ''' AGI handler. Its description lists the soils where the method does not apply.
    ''' </summary>
    Private Sub Su_agi77_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Su_agi77.MouseHover

        txt_su.Text = "RACCOMANDAZIONI AGI(1977)" & vbNewLine & vbNewLine & _
        "Correlazione valida solo per i terreni coesivi saturi, basata sui valori della resistenza alla punta e di un coefficiente adimensionale. Non è " & _
        "valida per argille sensitive, per argille fessurate e limi di bassa plasticità."

        Su_agi77.BackColor = System.Drawing.Color.FromArgb(155, 150, 255, 150)
        Su_LevBal.BackColor = System.Drawing.Color.FromName("Transparent")
        Su_LumEid.BackColor = System.Drawing.Color.FromName("Transparent")
    End Sub

    ''' <summary>
    ''' Lunne &amp; Eide uses the average plasticity index of each layer. Conferma blocks
    ''' confirmation while this is checked and gs_cpt_ip is still False.
    ''' </summary>
    Private Sub Su_LumEid_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Su_LumEid.MouseHover

        txt_su.Text = "LUMNE & EIDE()" & vbNewLine & vbNewLine & _
        "Correlazione valida solo per le argille in gnere, basata sui valori della resistenza alla punta, della tensione verticale efficacie e " & _
        "dell'indice di plasticità medio dello strato."

        Su_LumEid.BackColor = System.Drawing.Color.FromArgb(155, 150, 255, 150)
        Su_LevBal.BackColor = System.Drawing.Color.FromName("Transparent")
        Su_agi77.BackColor = System.Drawing.Color.FromName("Transparent")
    End Sub

    ''' <summary>
    ''' Opens the Cpt_IP_strati table modally with this form as owner, and Using disposes it once it
    ''' closes. Only an OK result sets gs_cpt_ip. Nothing in this form sets it back to False, so one
    ''' successful edit satisfies the Lunne &amp; Eide check in Conferma from then on.
    ''' </summary>
    Private Sub bt_indiceplast_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bt_indiceplast.Click
        Using tabella As New Cpt_IP_strati

            Dim res As DialogResult = tabella.ShowDialog(Me)
            If res = Windows.Forms.DialogResult.OK Then
                gs_cpt_ip = True
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The shear modulus group has two controls, so each handler highlights itself and clears the
    ''' other.
    ''' </summary>
    Private Sub G_MayRix_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles G_MayRix.MouseHover
        txt_g.Text = "MAYNE & RIX (1993)" & vbNewLine & vbNewLine & _
        "La correlazione è valida per ogni tipo di suolo e si basa sul valore della resistenza alla punta espressa in kg/cm2."

        G_MayRix.BackColor = System.Drawing.Color.FromArgb(155, 150, 255, 150)
        G_ImaTom.BackColor = System.Drawing.Color.FromName("Transparent")
    End Sub

    ''' <summary>
    ''' The Imai &amp; Tomauchi text matches Mayne &amp; Rix apart from the title.
    ''' </summary>
    Private Sub G_ImaTom_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles G_ImaTom.MouseHover
        txt_g.Text = "IMAI & TOMAICHI (1990)" & vbNewLine & vbNewLine & _
        "La correlazione è valida per ogni tipo di suolo e si basa sul valore della resistenza alla punta espressa in kg/cm2."

        G_MayRix.BackColor = System.Drawing.Color.FromName("Transparent")
        G_ImaTom.BackColor = System.Drawing.Color.FromArgb(155, 150, 255, 150)
    End Sub

    ''' <summary>
    ''' The constrained modulus group also has two controls handled the same way.
    ''' </summary>
    Private Sub M_MitcGard_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles M_MitcGard.MouseHover
        txt_m.Text = "MITCHELL & GARDNER (1975)" & vbNewLine & vbNewLine & _
        "Il modulo confinato M è correlato alla resistenza alla punta." & _
        "Questa correlazione è valida per ogni tipo di suolo."

        M_MitcGard.BackColor = System.Drawing.Color.FromArgb(155, 150, 255, 150)
        M_LumnChri.BackColor = System.Drawing.Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' Lunne &amp; Christophersen handler; it clears M_MitcGard and highlights itself.
    ''' </summary>
    Private Sub M_LumnChri_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles M_LumnChri.MouseHover
        txt_m.Text = "LUMNE & CHRISTOPHERSEN (1983)" & vbNewLine & vbNewLine & _
        "Lumne e Christophersen hanno raccomandato delle correlazioni per stimare il " & _
        "valore di M in funzione della resistenza alla punta, per sabbie normalconsolidate e sovraconsolidate."

        M_MitcGard.BackColor = System.Drawing.Color.FromName("Transparent")
        M_LumnChri.BackColor = System.Drawing.Color.FromArgb(155, 150, 255, 150)

    End Sub

    ''' <summary>
    ''' Mayne &amp; Holtz OCR handler. Load never calls it directly; only Sully's description is
    ''' shown at startup in the piezocone branch.
    ''' </summary>
    Private Sub ocr_mayhol_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ocr_mayhol.MouseHover

        txt_ocr.Text = "MAYNE & HOLTS (1988)" & vbNewLine & vbNewLine & _
        "Questa correlazione è valida per ogni tipo di suolo, ma l’unica strumentazione a cui può essere applicata è il piezocono. " & _
        "La correlazione per determinare la tensione di preconsolidazione."

        ocr_mayhol.BackColor = System.Drawing.Color.FromArgb(155, 150, 255, 150)
        ocr_sully.BackColor = System.Drawing.Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' Load calls this handler when gs_punstru is the piezocone type, so txt_ocr starts with this
    ''' text in that case.
    ''' </summary>
    Private Sub ocr_sully_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ocr_sully.MouseHover

        txt_ocr.Text = "SULLY (1988)" & vbNewLine & vbNewLine & _
        "La correlazione è valida per ogni tipo di terreno, ma solo per il piezocono poiché prevede di calcolare un parametro PPD in funzione " & _
        "delle pressioni interstiziali misurate con i filtri posti sul cono."

        ocr_mayhol.BackColor = System.Drawing.Color.FromName("Transparent")
        ocr_sully.BackColor = System.Drawing.Color.FromArgb(155, 150, 255, 150)

    End Sub

    ''' <summary>
    ''' Single K0 option. With no sibling to reset, this handler only fills txt_k0 and paints the
    ''' highlight.
    ''' </summary>
    Private Sub k0_KulMay_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles k0_KulMay.MouseHover
        txt_k0.Text = "KULHAWY & MAYNE (1990)" & vbNewLine & vbNewLine & _
                "La seguente correlazione è valida per ogni tipo di suolo per determinare il coefficiente di spinta a riposo, " & _
                "ossia il rapporto tra le tensioni efficaci geostatiche orizzontali e quelle verticali."

        k0_KulMay.BackColor = System.Drawing.Color.FromArgb(155, 150, 255, 150)
    End Sub

    ''' <summary>
    ''' Copies every control state into the globals first and validates afterwards. If a check
    ''' fails, Exit Sub leaves the dialog open with DialogResult unset, while the globals already
    ''' hold the values read here.
    ''' </summary>
    Private Sub Conferma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Conferma.Click
        gs_cpt_dr_baldi = Dr_Baldi.Checked
        gs_cpt_dr_jamiol = Dr_Jamiol.Checked
        gs_cpt_dr_harman = dr_harman.Checked
        gs_cpt_dr_schmer = dr_schmer.Checked
        gs_cpt_dr_lancel = dr_lancellotta.Checked

        ' The radio buttons are tested in a fixed order: Baldi, Jamiolkowski, Harman, Schmertmann,
        ' Lancellotta. The first checked one wins. If none is checked, gs_cpt_dr_scelta keeps
        ' whatever value it had before.
        If Sc_dr_Baldi.Checked = True Then
            gs_cpt_dr_scelta = DrCorrelCPT.baldi
        Else
            If Sc_dr_Jamiol.Checked = True Then
                gs_cpt_dr_scelta = DrCorrelCPT.jamiol
            Else
                If Sc_dr_harman.Checked = True Then
                    gs_cpt_dr_scelta = DrCorrelCPT.harman
                Else
                    If Sc_dr_schmer.Checked = True Then
                        gs_cpt_dr_scelta = DrCorrelCPT.schmertmann
                    Else
                        If sc_dr_lancellotta.Checked = True Then
                            gs_cpt_dr_scelta = DrCorrelCPT.lancellotta
                        End If
                    End If
                End If
            End If
        End If

        gs_cpt_fi_schmert = Fi_Schmert.Checked
        ' SelectedIndex is saved as is, 0 to 4 for the listed names, or -1 when nothing is
        ' selected. Load later assigns this value straight back.
        gs_cptdr = dr_correlaz.SelectedIndex
        gs_cpt_fi_kleven = Fi_Kleven.Checked
        gs_cptdr2 = dr_correlaz2.SelectedIndex
        gs_cpt_fi_robcam = Fi_RobCam.Checked
        gs_cptdr3 = dr_correlaz3.SelectedIndex
        gs_cpt_fi_durmit = Fi_durmitc.Checked
        gs_cpt_fi_caquot = Fi_caquot.Checked
        gs_cpt_fi_koppej = Fi_koppejan.Checked
        gs_cpt_fi_debeer = Fi_debeer.Checked

        ' The friction angle choice is tested starting with Kleven, not in the check box order.
        ' With one radio button checked, the order does not change the result. With none checked,
        ' gs_cpt_fi_scelta keeps its previous value.
        If Sc_fi_Kleven.Checked = True Then
            gs_cpt_fi_scelta = FiCorrelCPT.kleven
        Else
            If Sc_fi_Shmert.Checked = True Then
                gs_cpt_fi_scelta = FiCorrelCPT.schmer
            Else
                If Sc_fi_RobCam.Checked Then
                    gs_cpt_fi_scelta = FiCorrelCPT.robcam
                Else
                    If Sc_fi_durmitc.Checked = True Then
                        gs_cpt_fi_scelta = FiCorrelCPT.durmitc
                    Else
                        If Sc_fi_caquot.Checked = True Then
                            gs_cpt_fi_scelta = FiCorrelCPT.caquot
                        Else
                            If Sc_fi_koppejan.Checked = True Then
                                gs_cpt_fi_scelta = FiCorrelCPT.koppeyan
                            Else
                                If Sc_fi_debeer.Checked = True Then
                                    gs_cpt_fi_scelta = FiCorrelCPT.debeer
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' The elastic modulus flags and gs_cptdrE are saved together, just as Load reads them.
        gs_cpt_E_schmert = E_Schmert.Checked
        gs_cpt_E_jamiol = E_Jamiol.Checked
        gs_cpt_E_debeer = E_Debeer.Checked
        gs_cptdrE = dr_correlazE.SelectedIndex
        gs_cpt_E_bowles = E_Bowles.Checked

        gs_cpt_Su_levbal = Su_LevBal.Checked
        gs_cpt_su_agi77 = Su_agi77.Checked
        gs_cpt_su_lumeid = Su_LumEid.Checked

        gs_cpt_G_mayrix = G_MayRix.Checked
        gs_cpt_G_imatom = G_ImaTom.Checked

        gs_cpt_M_mitgard = M_MitcGard.Checked
        gs_cpt_M_lumnchri = M_LumnChri.Checked

        ' The OCR flags are saved whether or not their check boxes were enabled for the current
        ' instrument.
        gs_cpt_ocr_sully = ocr_sully.Checked
        gs_cpt_ocr_mayhol = ocr_mayhol.Checked

        gs_cpt_k0_kulmay = k0_KulMay.Checked

        ' At least one of the seven friction angle correlations must be checked. For example,
        ' after bt_deseleziona with nothing re-ticked, all seven flags are False, the warning
        ' appears and the sub exits with the form still open. VB's And evaluates every operand
        ' here, which is harmless because these are plain Boolean reads.
        If gs_cpt_fi_schmert = False And gs_cpt_fi_kleven = False And gs_cpt_fi_robcam = False And gs_cpt_fi_durmit = False And _
            gs_cpt_fi_caquot = False And gs_cpt_fi_koppej = False And gs_cpt_fi_debeer = False Then
                MessageBox.Show("Scegliere una correlazione per" & vbNewLine & _
                                                "il calcolo dell'angolo di attrito.", "Is GeoStrati", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' Lunne & Eide cannot be confirmed until plasticity indices have been entered through
        ' bt_indiceplast, which is the only place gs_cpt_ip becomes True.
        If gs_cpt_su_lumeid = True And gs_cpt_ip = False Then
            MessageBox.Show("Definire gli indici di plasticità degli strati per il calcolo della" & vbNewLine & _
                                                "resistenza non drenata con il metodo di Lunne e Eide.", "IS GeoStrati", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub

        End If

        ' The caller's ShowDialog returns this OK value. It is reached only after both checks
        ' above pass.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Annulla itself writes no gs_ value and returns Cancel to the caller.
    ''' </summary>
    Private Sub Annulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Annulla.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows the CPTapplicabilita table modally for reference only. Its result is ignored, and
    ''' Using disposes it after it closes.
    ''' </summary>
    Private Sub Applicabilità_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Applicabilità.Click
        Using tabella As New CPTapplicabilita

            tabella.ShowDialog(Me)
        End Using
    End Sub
End Class
