' Windows Forms dialog that gathers the SMR inputs, computes the score and classifies it. The
' inputs are the F1, F2 and F3 joint-orientation factors, the F4 excavation-method factor, and the
' five RMR parameters from RMRCalcolaP1 to RMRCalcolaP5. All data lives in shared roma_* and rmr_*
' variables, so the form only reads and writes them. Text box handlers validate and store the
' angles and mark the matching factor as stale, the calcola buttons derive each factor through
' CalcolaF, and the radio buttons store F4. After each change ImpostaControlli refreshes the boxes
' and ControllaCeck enables Elabora only when everything is ready; Elabora then stores the SMR
' score and its quality text and closes with DialogResult OK.
Imports MideVan

Public Class classif_ROMANA
    ''' <summary>
    ''' Last state ControllaCeck computed for cb_f (m_cb1_cec) and cb_rmr (m_cb2_cec); the Click
    ''' handlers at the end restore the boxes from these, so a user click cannot change them.
    ''' </summary>
    Private m_cb1_cec As Boolean
    Private m_cb2_cec As Boolean

    Public Sub New()
        InitializeComponent()
        WGui.ScalaFontDpi(Me, 96)
    End Sub

    ' ****************************************************************************
    ' carica il form, e se il parametri di ROMANA sono già stati calcolati, li imposto in caselle al posto dell'input
    ' ****************************************************************************
    Private Sub classif_ROMANA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Nothing on a Double or Integer gives 0, so these start at zero until CalcolaF fills
        ' them.
        Dim F1 As Double = Nothing
        Dim F2 As Double = Nothing
        Dim F3 As Integer = Nothing

        ' Without RMR data the five parameter labels show placeholders and the error label stays
        ' visible; ControllaCeck will then leave Elabora disabled.
        If Not rmr_compilato Then
            lb_errore_romana.Visible = True
            lb_p1_rmr.Text = "- - -"
            lb_p2_rmr.Text = "- - -"
            lb_p3_rmr.Text = "- - -"
            lb_p4_rmr.Text = "- - -"
            lb_p5_rmr.Text = "- - -"
        Else
            lb_errore_romana.Visible = False
            lb_p1_rmr.Text = RMRCalcolaP1().ToString
            lb_p2_rmr.Text = RMRCalcolaP2().ToString
            lb_p3_rmr.Text = RMRCalcolaP3().ToString
            lb_p4_rmr.Text = RMRCalcolaP4().ToString
            lb_p5_rmr.Text = RMRCalcolaP5().ToString
        End If

        ' Filling the input boxes can raise their TextChanged handlers, which mark the factors
        ' stale. In the compiled branch the boxes are filled first and the factors recomputed
        ' afterwards, so the recomputed values win.
        If Not roma_compilato Then
            txt_f1_1.Text = roma_F1_immGiunto.ToString
            txt_f1_2.Text = roma_F1_immFronte.ToString
            txt_F1.Text = ""
            txt_f2_1.Text = roma_F2_inclGiunto.ToString
            txt_F2.Text = ""
            txt_f3_1.Text = roma_F2_inclGiunto.ToString
            txt_f3_2.Text = roma_F3_inclVers.ToString
            txt_F3.Text = ""
        Else
            txt_f1_1.Text = roma_F1_immGiunto.ToString
            txt_f1_2.Text = roma_F1_immFronte.ToString

            ' The three leading flags pick which factor CalcolaF derives; the result is read back
            ' from the argument in the matching output position (F1 here, F2 and F3 below).
            Call CalcolaF(True, False, False, roma_F1_immGiunto, roma_F1_immFronte, 0, 0, F1, 0, 0)
            txt_F1.Text = String.Format("{0:N2}", F1)
            roma_F1_valore = F1

            txt_f2_1.Text = roma_F2_inclGiunto.ToString
            Call CalcolaF(False, True, False, 0, 0, roma_F2_inclGiunto, 0, Nothing, F2, 0)
            txt_F2.Text = String.Format("{0:N2}", F2)
            roma_F2_valore = F2

            txt_f3_1.Text = roma_F2_inclGiunto.ToString
            txt_f3_2.Text = roma_F3_inclVers.ToString
            Call CalcolaF(False, False, True, 0, 0, roma_F2_inclGiunto, roma_F3_inclVers, Nothing, Nothing, F3)
            txt_F3.Text = F3.ToString
            lb_f3.Text = roma_F3_txt
            roma_F3_valore = F3
        End If
        ' Radio buttons must be set before ImpostaControlli, because checking one runs its
        ' handler, which rewrites roma_F4 and its value.
        AssegnaPallini()
        ImpostaControlli()
    End Sub



    ' Imposta tutti i controlli visibili in base ai valori in input.
    ' ****************************************************************************
    Sub ImpostaControlli()
        ' Rewrites every box from the shared variables, so what is shown always matches stored
        ' state. The input boxes come first, then ControllaCeck.
        txt_f1_1.Text = roma_F1_immGiunto.ToString
        txt_f1_2.Text = roma_F1_immFronte.ToString
        txt_F1.Text = roma_F1_valore.ToString
        txt_f2_1.Text = roma_F2_inclGiunto.ToString
        txt_F2.Text = String.Format("{0:N2}", roma_F2_valore)
        txt_f3_1.Text = roma_F2_inclGiunto.ToString
        txt_f3_2.Text = roma_F3_inclVers.ToString
        txt_F3.Text = roma_F3_valore.ToString
        ControllaCeck()
    End Sub

    ''' <summary>
    ''' Reads readiness only from shared state, never from the text boxes.
    ''' </summary>
    Sub ControllaCeck()
        If rmr_compilato Then
            m_cb2_cec = True
            cb_rmr.Checked = True
        Else
            m_cb2_cec = False
            cb_rmr.Checked = False
        End If
        ' The input handlers store -1 in F1 or F2 and 1 in F3 to mark them stale, and roma_F4 = 0
        ' means no excavation method was picked. Any of these marks the factors as incomplete.
        ' Example: F1 = 0.7, F2 = 0.85, F3 = -50, F4 = 2 checks cb_f, but retyping a joint angle
        ' sets F3 to 1 and unchecks it.
        If roma_F1_valore < 0 Or roma_F2_valore < 0 Or roma_F3_valore > 0 Or roma_F4 = 0 Then
            m_cb1_cec = False
            cb_f.Checked = False
        Else
            m_cb1_cec = True
            cb_f.Checked = True
        End If
        If cb_rmr.Checked And cb_f.Checked Then
            bt_elabora.Enabled = True
        Else
            bt_elabora.Enabled = False
        End If
    End Sub

    ' seleziono il pallino (se è già impostato qualcosa...).
    '  ****************************************************************************
    Sub AssegnaPallini()
        ' Clearing all five first leaves none selected when roma_F4 is 0. Their handlers ignore
        ' the uncheck events.
        rb_F4_1.Checked = False
        rb_F4_2.Checked = False
        rb_F4_3.Checked = False
        rb_F4_4.Checked = False
        rb_F4_5.Checked = False


        ' Codes 1 to 5 match the codes the rb_F4_x handlers store, so reopening the form restores
        ' the same choice.
        Select Case Module1_grc.roma_F4
            Case 0
            Case 1
                rb_F4_1.Checked = True
            Case 2
                rb_F4_2.Checked = True
            Case 3
                rb_F4_3.Checked = True
            Case 4
                rb_F4_4.Checked = True
            Case 5
                rb_F4_5.Checked = True
        End Select
    End Sub


    ' se vado nel tab dei parametri RMR, aggiorno i controlli
    '  ****************************************************************************
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' The match is on the tab caption text, so renaming that tab stops this refresh.
        If TabControl1.SelectedTab.Text = "Parametri da RMR" Then
            ImpostaControlli()
        End If
    End Sub


    ' ****************************************************************************
    ' ****************************************************************************
    Private Sub txt_f1_1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_f1_1.TextChanged
        Dim errore As String = ""
        Dim valore As Integer
        ErrorProvider1.SetError(txt_f1_1, "")

        txt_F1.Text = " "
        ' Any edit invalidates the computed F1 until bt_calcola_f1 runs again, which keeps Elabora
        ' disabled meanwhile.
        roma_F1_valore = -1
        Try
            ' Non-numeric or empty text makes Parse throw; the exception message becomes the error
            ' shown, and the stored angle keeps its last valid value.
            valore = Integer.Parse(txt_f1_1.Text)
            If valore < 0 Or valore > 360 Then
                errore = "Esprimere un valore fra 0 e 360"
            End If
        Catch ex As Exception
            errore = ex.Message
        End Try
        If errore = "" Then
            roma_F1_immGiunto = valore
            Call ImpostaControlli()
        Else
            ErrorProvider1.SetError(txt_f1_1, errore)
        End If
    End Sub

    Private Sub txt_f1_2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_f1_2.TextChanged
        Dim errore As String = ""
        Dim valore As Integer

        ErrorProvider1.SetError(txt_f1_2, "")
        txt_F1.Text = " "
        roma_F1_valore = -1

        Try
            valore = Integer.Parse(txt_f1_2.Text)
            If valore < 0 Or valore > 360 Then
                errore = "Esprimere un valore fra 0° e 360°"
            End If
        Catch ex As Exception
            errore = ex.Message
        End Try
        If errore = "" Then
            roma_F1_immFronte = valore
            Call ImpostaControlli()
        Else
            ErrorProvider1.SetError(txt_f1_2, errore)
        End If
    End Sub

    Private Sub txt_f2_1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_f2_1.TextChanged
        ' Joint inclination feeds both F2 and F3, so this box and txt_f3_1 are kept holding the
        ' same text.
        txt_F2.Text = " "
        roma_F2_valore = -1
        ' il testo nella txt_f2_1 lo uso anche per f3_1, 
        ' quindi se cambia devo modificare il testo di f3_1
        ' per trigghare il cambiamento.
        Call txt_inclinazioneGiunto()
        ' Validation runs before this copy, so txt_f3_1 may still hold its old text. The copy
        ' raises txt_f3_1's handler, which revalidates the matching pair and also marks F3 stale.
        txt_f3_1.Text = txt_f2_1.Text
    End Sub

    ' se modifica f2_1 o f3_1 inclinazione del giunto.
    Sub txt_inclinazioneGiunto()
        ' Both boxes must parse and fall within 0 to 90. When both fail, the second check's
        ' message is the one shown on both boxes.
        Dim errore As String = ""
        Dim valore, valore_b As Integer

        ErrorProvider1.SetError(txt_f2_1, "")
        ErrorProvider1.SetError(txt_f3_1, "")

        Try
            valore = Integer.Parse(txt_f2_1.Text)
            If valore < 0 Or valore > 90 Then
                errore = "Esprimere un valore fra 0° e 90°"
            End If
        Catch ex As Exception
            errore = ex.Message
        End Try

        Try
            valore_b = Integer.Parse(txt_f3_1.Text)
            If valore_b < 0 Or valore_b > 90 Then
                errore = "Esprimere un valore fra 0° e 90°"
            End If
        Catch ex As Exception
            errore = ex.Message
        End Try

        ' Only the txt_f2_1 value is stored, which is why the two boxes are mirrored.
        If errore = "" Then
            roma_F2_inclGiunto = valore
            Call ImpostaControlli()
        Else
            ErrorProvider1.SetError(txt_f2_1, errore)
            ErrorProvider1.SetError(txt_f3_1, errore)
        End If

    End Sub

    Private Sub txt_f3_1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_f3_1.TextChanged
        txt_F2.Text = " "
        roma_F2_valore = -1

        txt_F3.Text = " "
        ' F3 is marked stale with 1, not -1, because ControllaCeck treats a positive F3 as
        ' incomplete.
        roma_F3_valore = 1

        txt_f2_1.Text = txt_f3_1.Text
        Call txt_inclinazioneGiunto()
    End Sub

    Private Sub txt_f3_2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_f3_2.TextChanged
        Dim errore As String = ""
        Dim valore As Integer

        ErrorProvider1.SetError(txt_f3_2, "")

        txt_F3.Text = " "
        ' Same stale value for F3 as in txt_f3_1_TextChanged.
        roma_F3_valore = 1

        Try
            valore = Integer.Parse(txt_f3_2.Text)
            If valore < 0 Or valore > 90 Then
                errore = "Esprimere un valore fra 0° e 90°"
            End If
        Catch ex As Exception
            errore = ex.Message
        End Try
        If errore = "" Then
            roma_F3_inclVers = valore
            Call ImpostaControlli()
        Else
            ErrorProvider1.SetError(txt_f3_2, errore)
        End If
    End Sub

    Private Sub bt_calcola_f1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_calcola_f1.Click
        ' Only an empty box is checked here. CalcolaF takes the stored angles, so text that failed
        ' validation is computed with the last valid value.
        If txt_f1_1.Text = "" Or txt_f1_2.Text = "" Then
            Exit Sub
        End If
        Dim f1, f2 As Double
        Dim f3 As Integer

        ' F1 is shown with two decimals here, but ImpostaControlli at the end shows it again with
        ' plain ToString.
        Call CalcolaF(True, False, False, roma_F1_immGiunto, roma_F1_immFronte, 0, 0, f1, f2, f3)

        txt_F1.Text = String.Format("{0:N2}", f1)
        roma_F1_valore = f1
        Call ImpostaControlli()
    End Sub

    Private Sub bt_calcola_f2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_calcola_f2.Click
        If txt_f2_1.Text = "" Then
            Exit Sub
        End If
        Dim f1, f2 As Double
        Dim f3 As Integer

        Call CalcolaF(False, True, False, 0, 0, roma_F2_inclGiunto, 0, f2, f1, f3)

        txt_F2.Text = String.Format("{0:N2}", f1)
        roma_F2_valore = f1
        Call ImpostaControlli()
    End Sub

    Private Sub bt_calcola_f3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_calcola_f3.Click
        ' Both inputs are needed: F3 uses the shared joint inclination and the slope inclination.
        If txt_f3_1.Text = "" Or txt_f3_2.Text = "" Then
            Exit Sub
        End If
        txt_F3.Text = ""
        lb_f3.Text = ""
        Dim f1, f2 As Double
        Dim f3 As Integer

        Call CalcolaF(False, False, True, 0, 0, roma_F2_inclGiunto, roma_F3_inclVers, f1, f2, f3)

        txt_F3.Text = f3.ToString
        ' roma_F3_txt is read right after CalcolaF, which is where its label text comes from.
        lb_f3.Text = roma_F3_txt
        roma_F3_valore = f3
        Call ImpostaControlli()

    End Sub

    Private Sub rb_F4_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_F4_1.CheckedChanged
        ' CheckedChanged fires on the button being cleared as well, so only the newly checked one
        ' writes roma_F4.
        If Not rb_F4_1.Checked Then Exit Sub
        'modalità di scavo : Scarpata naturale
        roma_F4 = 1
        roma_F4_valore = 15
        roma_F4_txt = "modalità di scavo: Scarpata naturale"
        ImpostaControlli()
    End Sub
    Private Sub rb_F4_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_F4_2.CheckedChanged
        If Not rb_F4_2.Checked Then Exit Sub
        'modalità di scavo : Presplitting
        roma_F4 = 2
        roma_F4_valore = 10
        roma_F4_txt = "modalità di scavo: Presplitting"
        Call ImpostaControlli()
    End Sub

    Private Sub rb_F4_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_F4_3.CheckedChanged
        If Not rb_F4_3.Checked Then Exit Sub
        'modalità di scavo : Smooth-blasting
        roma_F4 = 3
        roma_F4_valore = 8
        roma_F4_txt = "modalità di scavo: Smooth-blasting"
        ImpostaControlli()
    End Sub
    Private Sub rb_F4_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_F4_4.CheckedChanged
        If Not rb_F4_4.Checked Then Exit Sub
        'modalità di scavo: Esplosivo o meccanico
        roma_F4 = 4
        ' The adjustment value here is 0 but the code is 4, so ControllaCeck, which tests roma_F4
        ' and not the value, still counts F4 as set.
        roma_F4_valore = 0
        roma_F4_txt = "modalità di scavo: Esplosivo o meccanico"
        ImpostaControlli()
    End Sub

    Private Sub rb_F4_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_F4_5.CheckedChanged
        If Not rb_F4_5.Checked Then Exit Sub
        'modalità di scavo : Deficient blasting
        roma_F4 = 5
        roma_F4_valore = -8
        roma_F4_txt = "modalità di scavo: Deficient blasting"
        ImpostaControlli()
    End Sub

    Private Sub bt_elabora_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_elabora.Click

        ' In demo mode the form closes with no score stored and no DialogResult set.
        If g_dp.DemoAttiva Then
            MessageBox.Show(("In modalità DEMO è possibile eseguire solamente la Classificazione GSI."), ("versione DEMO"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Close()
            Return
        End If

        Dim calcolato As Integer


        calcolato = CalcolaSMR()
        roma_calcolato = calcolato
        ' Setting this flag makes the next Load recompute F1 to F3 from the stored angles instead
        ' of leaving the result boxes empty.
        roma_compilato = True
        TestoQualitàRomana(roma_calcolato)

        MessageBox.Show(String.Format("SMR = {0},{1} ", calcolato, roma_calcolato_txt), "SMR Calcolato e classe rilevata!", MessageBoxButtons.OK, MessageBoxIcon.Information)

        ' The caller can tell a completed run (OK) from bt_annulla, which closes without setting a
        ' result.
        DialogResult = DialogResult.OK

        Me.Close()

    End Sub
    ''' <summary>
    ''' Maps the score to a quality, stability and failure description and stores it in
    ''' roma_calcolato_txt, which the message in bt_elabora_Click reads. Example: 55 falls in 41 To
    ''' 60 and gives "Discreta".
    ''' </summary>
    Public Sub TestoQualitàRomana(ByVal valore As Integer)
        Dim temp As String = ""
        Dim intero As Integer
        intero = valore
        ' Values below 0 or above 100 get an error text instead of a class.
        Select Case intero
            Case Is < 0
                ' errore (RMR è compreso fra 0 e 100)
                temp = "errore, inferiore a 0!!!"
            Case 0 To 20
                'Estremamente sfavorevole (molto scadente)
                temp = "Qualità : ""Molto scadente"", Stabilità : ""Completamente instabile"", Rottura : ""Scivolamento di grandi volumi su superfici planari " & _
                    "o instabilità globale soil-like """
            Case 21 To 40
                'Sfavorevole (scadente)
                temp = "Qualità : ""Scadente"", Stabilità : ""Instabile"", Rottura : ""Scivolamenti planari di medie dimensioni o grandi cunei instabili """
            Case 41 To 60
                'Mediamente favorevole (discreta)
                temp = "Qualità : ""Discreta"", Stabilità : ""Parzialmente stabile"", Rottura : ""Numerosi cunei instabili"""
            Case 61 To 80
                'Favorevole (buona)
                temp = "Qualità : ""Buona"", Stabilità : ""Stabile"", Rottura : ""Distacco di piccoli blocchi"""
            Case 81 To 100
                'Molto favorevole (Ottima)
                temp = "Qualità : ""Ottima"", Stabilità : ""Completamente stabile"", Rottura : ""Nessun tipo di instabilità """
            Case Is > 100
                ' errore (RMR è compreso fra 0 e 100)
                temp = "errore, oltre 100!!!"
        End Select
        roma_calcolato_txt = temp
    End Sub


    Private Sub bt_azzera_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_azzera.Click
        Dim res As DialogResult
        res = MessageBox.Show("Azzerare i dati e ripristinare il default?", "Attenxione", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If res = Windows.Forms.DialogResult.Yes Then
            ' After the reset, ImpostaControlli runs ControllaCeck, which sets both check boxes
            ' and their saved states again from the reset variables.
            ResetDatiRoma()
            roma_compilato = False
            m_cb1_cec = False
            cb_f.Checked = False
            m_cb2_cec = False
            AssegnaPallini()
            ImpostaControlli()
        End If
    End Sub

    Private Sub bt_annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_annulla.Click
        Me.Close()
    End Sub
    Private Sub cb_f_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_f.Click
        ' Undoes the click: the box only reflects the state ControllaCeck computed.
        cb_f.Checked = m_cb1_cec
    End Sub

    Private Sub cb_rmr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_rmr.Click
        cb_rmr.Checked = m_cb2_cec
    End Sub
End Class
