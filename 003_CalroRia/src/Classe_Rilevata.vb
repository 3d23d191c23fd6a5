' A report window that gathers the results of every rock-mass classification already filled in and
' shows them as one plain-text report in TextBox1. All inputs and results come from shared
' module-level state: the *_compilato flags, the computed indices, and the text helpers in
' ModuleTesti and the class functions. The Load handler reads this state once and builds the
' report with a StringBuilder, so the report reflects the state at the moment the form opens. One
' button closes the form. The other clears the shown report and, after confirmation, resets all
' shared data through Module1_grc.ResetTutto.
Imports System.Text

Public Class Classe_Rilevata


    ''' <summary>
    ''' Closing does not alter any shared state, so reopening the form rebuilds the same report from
    ''' the same module values.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Asks for confirmation before a destructive reset. The message warns that both entered data
    ''' and obtained results will be deleted.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim dlg_result As DialogResult = MessageBox.Show("Verranno cancellati sia i dati che i rislultati ottenuti, procedere?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Information)

        Select Case dlg_result
            ' A DialogResult is compared with the VB constant vbYes; both carry the value 6, so
            ' the match works through implicit conversion. The textbox is cleared first, then the
            ' shared state is reset. The report stays empty until the form is loaded again,
            ' because text is composed only in Load.
            Case vbYes
                TextBox1.Text = ""

                Module1_grc.ResetTutto()

            ' Answering No leaves both the displayed report and the module data untouched.
            Case vbNo

        End Select
    End Sub

    ''' <summary>
    ''' Builds the report as a series of sections in a fixed order: RMR 76, RMR 89, Q, GSI, Deere,
    ''' Wickham, Romana, Jasarevic &amp; Kovacevic, Robertson. Each section is appended only when
    ''' its *_compilato flag is True. If no flag is set, the textbox ends up empty. Every section
    ''' ends with a blank line as a separator.
    ''' </summary>
    Private Sub Classe_Rilevata_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sb As New StringBuilder

        'mostro le scelte a condizione che siano state già compilate
        '*****************************
        ' riporto Rmr original
        '*****************************
        If Module1_grc.rmr_compilato = True Then
            sb.Append("-----------------------------------------------------------------------------------" & vbNewLine)
            sb.Append("Schema classificazione di Bieniawski 1976 - RMR 76" & vbNewLine)
            sb.Append("-----------------------------------------------------------------------------------" & vbNewLine)
            sb.Append("L'utente ha scelto i seguenti parametri ricavandone la qualità rispondente: " & vbNewLine)
            sb.Append(" P1 (Resistenza a compressione monoassiale della roccia intatta):  " & ModuleTesti.RMRTestoP1() & vbNewLine)
            sb.Append(" P2 (Indice di recupero percentuale modificato RQD (RockQualityDesignation):  " & ModuleTesti.RMRTestoP2() & vbNewLine)
            sb.Append(" P3 (Spaziatura delle discontinuità):  " & ModuleTesti.RMRTestoP3() & vbNewLine)
            sb.Append(" P4 (Condizioni delle discontinuità):  " & ModuleTesti.RMRTestoP4() & vbNewLine)
            sb.Append(" P5 (Venute d'acqua):  " & ModuleTesti.RMRTestoP5() & vbNewLine)
            sb.Append(" P6 (Effetti della giacitura delle discontinuità rispetto alla direzione di scavo):  " & ModuleTesti.RMRTestoP6() & vbNewLine)
            ' The class text is obtained in two steps: RMRClasse maps the numeric index to a
            ' class, then TestoClasseRMR turns that class into its description. rmr_calcolato is
            ' concatenated directly, so it appears with its default ToString formatting.
            sb.Append("e si è pervenuto ad un indice RMR pari a:  " & rmr_calcolato & " rispondente a una qualità dell'ammasso roccioso " & TestoClasseRMR(RMRClasse(rmr_calcolato)) & vbNewLine)
            sb.Append(vbNewLine)

        End If
        '*****************************
        ' riporto Rmr89
        '*****************************
        If rmr89_compilato = True Then
            sb.Append("-----------------------------------------------------------------------------------" & vbNewLine)
            sb.Append("Schema classificazione di Bieniawski 1989 - RMR 89" & vbNewLine)
            sb.Append("-----------------------------------------------------------------------------------" & vbNewLine)
            sb.Append("Parametri ricavati dai dati inseriti: " & vbNewLine)
            ' RMR 89 shows each score next to the measured input it was derived from. P1 and P2
            ' scores are rounded to one decimal; for P3 the spacing is rounded instead of the
            ' score. Math.Round defaults to round-half-to-even, so a value exactly at x.x5 may
            ' round down.
            sb.Append(" P1 (Resistenza a compressione monoassiale della roccia intatta):  " & Math.Round(rmr89_p1_val, 1).ToString() & " (da una Sigma c = " & rmr89_p1_sigma.ToString & " MPa)" & vbNewLine)
            sb.Append(" P2 (Indice di recupero percentuale modificato RQD (RockQualityDesignation):  " & Math.Round(rmr89_p2_val, 1).ToString() & " (da un RQD = " & rmr89_p2_rqd.ToString & " %)" & vbNewLine)
            sb.Append(" P3 (Spaziatura delle discontinuità):  " & rmr89_p3_val.ToString() & " (da una Spaziatura = " & Math.Round(rmr89_p3_spaz, 1).ToString & " m)" & vbNewLine)
            sb.Append(" P4 (Condizioni delle discontinuità):  " & rmr89_p4_val.ToString() & vbNewLine)
            ' Each of the five P4 sub-parameters pairs a stored description with its score. P4
            ' itself is printed separately on the line above.
            sb.Append("    v1 (" & rmr89_p4_v1_txt & ") : " & rmr89_p4_v1_val.ToString() & vbNewLine)
            sb.Append("    v2 (" & rmr89_p4_v2_txt & ") : " & rmr89_p4_v2_val.ToString() & vbNewLine)
            sb.Append("    v3 (" & rmr89_p4_v3_txt & ") : " & rmr89_p4_v3_val.ToString() & vbNewLine)
            sb.Append("    v4 (" & rmr89_p4_v4_txt & ") : " & rmr89_p4_v4_val.ToString() & vbNewLine)
            sb.Append("    v5 (" & rmr89_p4_v5_txt & ") : " & rmr89_p4_v5_val.ToString() & vbNewLine)
            ' P5 and P6 come from user selections, so they are rendered through ModuleTesti rather
            ' than from numeric fields like P1–P4.
            sb.Append("Parametri scelti dall' utente: " & vbNewLine)
            sb.Append(" P5 (Venute d'acqua):  " & ModuleTesti.RMR89TestoP5() & vbNewLine)
            sb.Append(" P6 (Effetti della giacitura delle discontinuità rispetto alla direzione di scavo):  " & ModuleTesti.RMR89TestoP6() & vbNewLine)
            ' RMRc is classified with the same RMRClasse/TestoClasseRMR pair used for RMR 76. RMRa
            ' and RMRb are printed raw, without a class.
            sb.Append("e si è pervenuto ad un indice RMRc pari a:  " & rmrRMRc.ToString & " rispondente a una qualità dell'ammasso roccioso " & TestoClasseRMR(RMRClasse(rmrRMRc)) & vbNewLine)
            sb.Append("RMRa (asciutto) = " & rmrRMRa.ToString & vbNewLine)
            sb.Append("RMRb (di base) = " & rmrRMRb.ToString & vbNewLine)
            sb.Append("Dall'indice RMRb sono stati calcolati: " & vbNewLine)

            ' The N2 format gives two decimals with a group separator that follows the current
            ' culture. For example, 1234.567 becomes "1,234.57" under en-US and "1.234,57" under
            ' it-IT.
            sb.Append(String.Format(" c = {0:N2} [kPa]", rmr89_coe) & vbNewLine)
            sb.Append(String.Format(" phi = {0:N2} [°]", rmr89_phi) & vbNewLine)
            sb.Append(String.Format(" E = {0:N2} [GPa].", rmr89_E) & vbNewLine)
            sb.Append(vbNewLine)
        End If
        '***********************
        ' riporto barton q
        '***********************
        If q_compilato = True Then
            sb.Append("-----------------------------------------------------------" & vbNewLine)
            sb.Append("Schema classificazione di Barton - Q" & vbNewLine)
            sb.Append("-----------------------------------------------------------" & vbNewLine)
            sb.Append("L'utente ha scelto i seguenti parametri ricavandone la qualità rispondente: " & vbNewLine)
            sb.Append(" RQD (Indice di recupero percentuale modificato RQD (RockQualityDesignation)):  " & ModuleTesti.QTestoRQD() & vbNewLine)
            sb.Append(" Jn (Numero di sistemi di discontinuità (Joint Set Number)):  " & ModuleTesti.QTestoJn() & vbNewLine)
            sb.Append(" Jr (Scabrezza delle discontinuità (Joint Roughnes Number)):  " & ModuleTesti.QTestoJr() & vbNewLine)
            sb.Append(" Ja (Riempimento e alterazione delle fratture (Joint Alteration Number)):  " & ModuleTesti.QTestoJa() & vbNewLine)
            sb.Append(" Jw (Condizioni idrauliche (Joint Water Reduction Factor)):  " & ModuleTesti.QTestoJw() & vbNewLine)
            sb.Append(" SRF (Fattore di riduzione per le condizioni di carico litostatico (Stress Reduction Factor)):  " & ModuleTesti.QTestoSRF() & vbNewLine)
            ' Q follows the same two-step pattern as RMR: QClasse gives the class index and
            ' TestoClasseQ gives its description.
            sb.Append("e si è pervenuto ad un indice Q pari a:  " & q_calcolato & " rispondente a una qualità dell'ammasso roccioso " & TestoClasseQ(QClasse(q_calcolato)) & vbNewLine)
            sb.Append(vbNewLine)

        End If
        '*************************
        ' riporto GSI
        '*************************
        If gsi_compilato = True Then
            sb.Append("---------------------------------------------" & vbNewLine)
            sb.Append("Schema classificazione GSI" & vbNewLine)
            sb.Append("---------------------------------------------" & vbNewLine)
            sb.Append("L'utente ha scelto i seguenti parametri ricavandone la qualità rispondente: " & vbNewLine)
            sb.Append(" P1 (Resistenza a compressione monoassiale della roccia intatta):  " & ModuleTesti.GSITestoP1() & vbNewLine)
            sb.Append(" P2 (Indice di recupero percentuale modificato RQD (RockQualityDesignation):  " & ModuleTesti.GSITestoP2() & vbNewLine)
            sb.Append(" P3 (Spaziatura delle discontinuità):  " & ModuleTesti.GSITestoP3() & vbNewLine)
            sb.Append(" P4 (Condizioni delle discontinuità):  " & ModuleTesti.GSITestoP4() & vbNewLine)
            ' P5 is written as a fixed text stating the value 15; no shared variable is read for
            ' it.
            sb.Append(" P5 (Venute d'acqua): parametro fisso pari a 15" & vbNewLine)
            sb.Append(" P6 (Effetti della giacitura delle discontinuità rispetto alla direzione di scavo):  " & ModuleTesti.GSITestoP6() & vbNewLine)
            ' The class text is obtained through GSIClasse and TestoClasseGSI, in the same
            ' two-step way as the other indices.
            sb.Append("e si è pervenuto ad un indice GSI pari a:  " & gsi_calcolato & " rispondente a una qualità dell'ammasso roccioso " & TestoClasseGSI(GSIClasse(gsi_calcolato)) & vbNewLine)
            sb.Append(vbNewLine)
        End If
        '*******************************
        ' riporto Deere
        '*******************************
        If deere_compilato = True Then
            sb.Append("--------------------------------------------------------------" & vbNewLine)
            sb.Append("Schema classificazione di Deere - RQD" & vbNewLine)
            sb.Append("--------------------------------------------------------------" & vbNewLine)
            sb.Append("L'utente ha scelto i seguenti parametri ricavandone la qualità rispondente: " & vbNewLine)
            'RQD
            If deere_calc_jv = True Then
                sb.Append(" il parametro RQD è stato ricavato da Jv = " & deere_jv.ToString & " , --> RQD = " & deere_rqd.ToString & vbNewLine)
                sb.Append("per tale RQD corrisponde una qualità dell'ammasso roccioso " & TestoQualitàRQD(RQDqualità(deere_calcolato)) & vbNewLine)
            ElseIf deere_calc_sm = True Then
                sb.Append(" il parametro RQD è stato ricavato da Sm = " & deere_sm.ToString & " , --> RQD = " & deere_rqd.ToString & vbNewLine)
                sb.Append("per tale RQD corrisponde una qualità dell'ammasso roccioso " & TestoQualitàRQD(RQDqualità(deere_calcolato)) & vbNewLine)
            Else
                sb.Append("è stato immesso manualmente un RQD = " & deere_rqd.ToString & " rispondente ad una qualità dell'ammasso roccioso " & TestoQualitàRQD(RQDqualità(deere_calcolato)) & vbNewLine)
            End If
            sb.Append(vbNewLine)
        End If
        '*********************
        ' riporto wickham
        '*********************
        If wick_compilato = True Then
            sb.Append("---------------------------------------------------------------------" & vbNewLine)
            sb.Append("Schema classificazione di Wickham - RSR" & vbNewLine)
            sb.Append("---------------------------------------------------------------------" & vbNewLine)
            sb.Append("L'utente ha scelto i seguenti parametri ricavandone la qualità rispondente: " & vbNewLine)
            ' Wickham parameters are shown only as the stored description strings plus the final
            ' RSR. No class text is derived for this index.
            sb.Append(" A (Tipo di roccia : " & wick_A1_txt & ", struttura dell' ammasso : " & wick_A2_txt & vbNewLine)
            sb.Append(" B ( " & wick_B_txt & " )" & vbNewLine)
            sb.Append(" C ( " & wick_C_txt & " )" & vbNewLine)
            sb.Append(" relazione ( " & wick_rel_txt & " )" & vbNewLine)
            sb.Append("e si è pervenuto ad un indice RSR pari a:  " & wick_calcolato & vbNewLine)
            sb.Append(vbNewLine)
        End If
        '************************
        ' riporto roma
        '************************
        If roma_compilato = True Then
            sb.Append("------------------------------------------------------------------" & vbNewLine)
            sb.Append("Schema classificazione di Romana - SMR" & vbNewLine)
            sb.Append("------------------------------------------------------------------" & vbNewLine)
            sb.Append("L'utente ha scelto i seguenti parametri ricavandone la qualità rispondente: " & vbNewLine)
            ' A1–A5 reuse the RMR 76 text helpers, so these lines reflect whatever RMR 76
            ' selections are currently stored. They are printed even when rmr_compilato is False.
            sb.Append(" Parametri derivati dalla precedente classificazione di Bieniawski : " & vbNewLine)
            sb.Append(" A1 (Resistenza a compressione monoassiale della roccia intatta):  " & ModuleTesti.RMRTestoP1() & vbNewLine)
            sb.Append(" A2 (Indice di recupero percentuale modificato RQD (RockQualityDesignation):  " & ModuleTesti.RMRTestoP2() & vbNewLine)
            sb.Append(" A3 (Spaziatura delle discontinuità):  " & ModuleTesti.RMRTestoP3() & vbNewLine)
            sb.Append(" A4 (Condizioni delle discontinuità):  " & ModuleTesti.RMRTestoP4() & vbNewLine)
            sb.Append(" A5 (Venute d'acqua):  " & ModuleTesti.RMRTestoP5() & vbNewLine)
            sb.Append(" Parametri calcolati : " & vbNewLine)
            sb.Append(" F1 (immersione del giunto più sfavorevole =" & roma_F1_immGiunto.ToString & "°, immersione del fronte della scarpata = " & roma_F1_immFronte.ToString & "°, F1 =  " & roma_F1_valore.ToString & vbNewLine)
            ' Only F2 goes through the N2 format; F1 and F3 use plain ToString, so their decimal
            ' count depends on the stored values.
            sb.Append(" F2 (inclinazione del giunto più sfavorevole =" & roma_F2_inclGiunto.ToString & "°, F2 =  " & String.Format("{0:N2}", roma_F2_valore) & vbNewLine)
            ' F3 prints the joint inclination from roma_F2_inclGiunto, the same value shown for
            ' F2, together with the slope inclination.
            sb.Append(" F3  (inclinazione del giunto più sfavorevole =" & roma_F2_inclGiunto.ToString & "°, inclinazione del versante = " & roma_F3_inclVers.ToString & "°, F3 =  " & roma_F3_valore.ToString & ", orientamento giunti " & roma_F3_txt & vbNewLine)
            sb.Append(" F4  ( " & roma_F4_txt & " )" & vbNewLine)
            sb.Append("e si è pervenuto ad un indice SMR pari a:  " & roma_calcolato & " - " & roma_calcolato_txt & vbNewLine)
            sb.Append(vbNewLine)

        End If
        '************************
        ' riporto jekovec
        '************************
        If jek_compilato = True Then
            sb.Append("------------------------------------------------------------------------------" & vbNewLine)
            sb.Append("Schema classificazione di Jasarevic & Kovacevic" & vbNewLine)
            sb.Append("------------------------------------------------------------------------------" & vbNewLine)
            sb.Append("L'utente ha scelto i seguenti parametri ricavandone la qualità rispondente: " & vbNewLine)
            sb.Append(" resistenza a compressione uniassiale della roccia intatta : " & jek_1_txt & vbNewLine)
            sb.Append(" indice point load misurato perpendicolarmente alla discontinuità principale : " & jek_2_txt & vbNewLine)
            sb.Append(" indice point load misurato parallelamente alla discontinuità principale : " & jek_3_txt & vbNewLine)
            sb.Append(" velocità sismica delle onde longitudinali : " & jek_4_txt & vbNewLine)
            sb.Append(" velocità sismica di riferimento (roccia intatta) delle onde longitudinali : " & jek_5_txt & vbNewLine)
            sb.Append(" inclinazione della discontinuità più sfavorevole : " & jek_6_txt & vbNewLine)
            sb.Append(" venute d'acqua : " & jek_7_txt & vbNewLine)
            sb.Append(" indice di recupero percentuale modificato : " & jek_8_txt & vbNewLine)
            sb.Append(" numero di giunti per m3 : " & jek_9_txt & vbNewLine)
            sb.Append(" spaziatura delle discontinuità : " & jek_10_txt & vbNewLine)
            sb.Append(" proprietà dei giunti : " & jek_11_txt & vbNewLine)
            ' The n index is rounded to two decimals with round-half-to-even. For example,
            ' Math.Round(0.125, 2) gives 0.12, not 0.13.
            sb.Append("e si è pervenuto ad un indice n pari a:  " & Math.Round(jek_calcolato, 2).ToString & vbNewLine)
            sb.Append(vbNewLine)

            ' jek_rmrc_ok alone selects the branch. Either the RMRc with the derived c, phi and E
            ' is shown, or a single line says that RMRc was not calculated. E is labelled MPa
            ' here, while the RMR 89 section labels its E as GPa.
            If jek_rmrc_ok = True Then
                sb.Append("Si è calcolato anche l'indice RMRc = " & Math.Round(jek_rmrc, 2).ToString & " derivandone le seguenti caratteristiche :" & vbNewLine)
                sb.Append("   C = " & Math.Round(jek_coe, 2).ToString & " kPa" & vbNewLine)
                sb.Append("   Phi = " & Math.Round(jek_phi, 2).ToString & " °" & vbNewLine)
                sb.Append("   E = " & Math.Round(jek_E, 2).ToString & " MPa" & vbNewLine)
            Else
                sb.Append("Non si è calcolato l'indice RMRc." & vbNewLine)
            End If

            sb.Append(vbNewLine)
        End If
        '************************
        ' riporto robertson
        '************************
        If rob_compilato = True Then
            sb.Append("-----------------------------------------------------------------------" & vbNewLine)
            sb.Append("Schema classificazione di Robertson - SRMR" & vbNewLine)
            sb.Append("-----------------------------------------------------------------------" & vbNewLine)
            sb.Append("L'utente ha scelto i seguenti parametri ricavandone la qualità rispondente: " & vbNewLine)
            sb.Append(" valore derivato dalla resistenza della roccia intatta : " & rob_A1_txt & vbNewLine)
            sb.Append(" valore derivato da Rock Quality Designation Index (Indice RQD) : " & rob_A2_txt & vbNewLine)
            sb.Append(" valore derivato dalla spaziatura delle discontinuità : " & rob_A3_txt & vbNewLine)
            sb.Append(" valore derivato dalle condizioni delle discontinuità : " & rob_A4_txt & vbNewLine)
            sb.Append("e si è pervenuto ad un indice SRMR pari a:  " & Math.Round(rob_calcolato, 2).ToString & vbNewLine)
            sb.Append(vbNewLine)

            ' The branch is selected by rob_CoePhi, not by comparing rob_calcolato with 40 here.
            ' The "< 40" and "> 40" wording therefore holds only if that flag was set consistently
            ' with the SRMR value. rob_coe, rob_phi and rob_cls are concatenated without rounding
            ' or units.
            If rob_CoePhi = True Then
                sb.Append("Essendo l' SRMR < 40 si è potuto ricavare :" & vbNewLine)
                sb.Append("   C = " & rob_coe & vbNewLine)
                sb.Append("   Phi = " & rob_phi & vbNewLine)
                sb.Append("   classi = " & rob_cls & vbNewLine)
            Else
                sb.Append("Essendo l' SRMR > 40 non si è potuto ricavare c, phi e classe." & vbNewLine)
            End If

            sb.Append(vbNewLine)
        End If

        ' The whole report is assigned in a single step rather than appended to the textbox piece
        ' by piece. Select(0, 0) then puts the caret at the start with zero length, so no text is
        ' shown highlighted when the form appears.
        TextBox1.Text = sb.ToString
        TextBox1.Select(0, 0)

    End Sub

    ''' <summary>
    ''' InitializeComponent must run first, because MideVan.WGui.ScalaFontDpi receives the form (Me)
    ''' and works on it only after the designer has created its controls.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        '***************************************************
        ' utilizzo la procedura per lo scale fonts dpi
        '***************************************************
        MideVan.WGui.ScalaFontDpi(Me, 96)


    End Sub
End Class
