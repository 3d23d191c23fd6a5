' Drives a form for a non-bearing wall fire check that works in one of two directions: from a
' chosen wall thickness to an EI resistance, or from a required EI resistance to a thickness. The
' mode, the chosen list indexes, the description and the done flag are kept in the murN_ values,
' which the handlers write and the report builder reads. Load and AggiornaControlli rebuild the
' controls from those values, the radio buttons switch mode, the combo boxes store the chosen
' index, and the two Calcola buttons look up the result in fixed tables that mirror each other.
' Conferma and Relazione only treat the work as done once a result box holds text.
Imports MideVan

Partial Public Class MuriNonPortanti
    ''' <summary>
    ''' While True, txt_descri_TextChanged returns at once, so filling the box from murN_descri does
    ''' not re-validate it or write it back.
    ''' </summary>
    Private b_eventoff As Boolean

#Region "Form - Eventi Standard"

    'Evento Load Form
    Private Sub MuriNonPortanti_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Guard raised before any control is touched; lowered again only at the end of this
        ' method.
        b_eventoff = True

        ' murN_calcol 1 means thickness to resistance and 2 means resistance to thickness; any
        ' other value leaves both panels as the designer set them and loads neither list.
        If murN_calcol = 1 Then
            Me.rb_calcola_resist.Checked = True
            Me.gb_calcola_resist.Enabled = True
            Me.rb_calcola_dimensioni.Checked = False
            Me.gb_calcola_dimensioni.Enabled = False
            ' Loading the list selects index 0, which through cb_spessore_SelectedIndexChanged
            ' also resets murN_spesso to 0 and clears the old result.
            Me.CaricaSpessori()
        ElseIf murN_calcol = 2 Then
            Me.rb_calcola_dimensioni.Checked = True
            Me.gb_calcola_dimensioni.Enabled = True
            Me.rb_calcola_resist.Checked = False
            Me.gb_calcola_resist.Enabled = False
            Me.CaricaRminuti()
        End If

        Me.txt_descri.Text = murN_descri
        ' The error mark is cleared here because the guard stops the TextChanged handler from
        ' doing it.
        Err_Prov.SetError(txt_descri, "")

        b_eventoff = False

    End Sub

    'Aggiorna i controlli
    Public Sub AggiornaControlli()

        ' Same rebuild as the Load handler, callable from outside to resync the form after the
        ' murN_ values change.
        b_eventoff = True

        'Dati
        If murN_calcol = 1 Then
            Me.rb_calcola_resist.Checked = True
            Me.gb_calcola_resist.Enabled = True
            Me.rb_calcola_dimensioni.Checked = False
            Me.gb_calcola_dimensioni.Enabled = False
            Me.CaricaSpessori()
        ElseIf murN_calcol = 2 Then
            Me.rb_calcola_dimensioni.Checked = True
            Me.gb_calcola_dimensioni.Enabled = True
            Me.rb_calcola_resist.Checked = False
            Me.gb_calcola_resist.Enabled = False
            Me.CaricaRminuti()
        End If

        Me.txt_descri.Text = murN_descri
        Err_Prov.SetError(txt_descri, "")

        b_eventoff = False

    End Sub

    'Carica le caselle combinate degli spessori
    Public Sub CaricaSpessori()
        ' Clearing the items before filling keeps repeated calls from duplicating entries.
        Me.cb_spessore.Items.Clear()
        cb_spessore.BeginUpdate()
        Me.cb_spessore.Items.Add("60 mm")
        Me.cb_spessore.Items.Add("80 mm")
        Me.cb_spessore.Items.Add("100 mm")
        Me.cb_spessore.Items.Add("120 mm")
        Me.cb_spessore.Items.Add("150 mm")
        Me.cb_spessore.Items.Add("175 mm")
        ' Setting index 0 raises SelectedIndexChanged, so murN_spesso always becomes 0 after a
        ' reload and an earlier choice is lost.
        Me.cb_spessore.SelectedIndex = 0
        Me.cb_spessore.EndUpdate()
    End Sub

    'Carica le caselle combinate delle resistenze
    Public Sub CaricaRminuti()
        cb_rminuti.Items.Clear()
        cb_rminuti.BeginUpdate()
        Me.cb_rminuti.Items.Add("EI = 30 min")
        Me.cb_rminuti.Items.Add("EI = 60 min")
        Me.cb_rminuti.Items.Add("EI = 90 min")
        Me.cb_rminuti.Items.Add("EI = 120 min")
        Me.cb_rminuti.Items.Add("EI = 180 min")
        Me.cb_rminuti.Items.Add("EI = 240 min")
        Me.cb_rminuti.SelectedIndex = 0
        Me.cb_rminuti.EndUpdate()
    End Sub

    ''' <summary>
    ''' This handler does not check b_eventoff, so setting Checked in Load or AggiornaControlli also
    ''' runs it whenever the state actually changes, reloading the list a second time.
    ''' </summary>
    Private Sub rb_calcola_resist_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_calcola_resist.CheckedChanged
        If Me.rb_calcola_resist.Checked = True Then
            murN_calcol = 1
            Me.gb_calcola_resist.Enabled = True
            ' The two radio buttons are kept mutually exclusive by hand, and only the group box
            ' for the active mode is enabled.
            Me.rb_calcola_dimensioni.Checked = False
            Me.gb_calcola_dimensioni.Enabled = False
            Me.CaricaSpessori()
            ' The result of the other mode is blanked so that Conferma and Relazione see only a
            ' result computed in the current mode.
            Me.txt_rminuti.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Mirror of rb_calcola_resist_CheckedChanged for mode 2, reloading the resistance list and
    ''' blanking the thickness result.
    ''' </summary>
    Private Sub rb_calcola_dimensioni_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_calcola_dimensioni.CheckedChanged
        If Me.rb_calcola_dimensioni.Checked = True Then
            murN_calcol = 2
            Me.gb_calcola_dimensioni.Enabled = True
            Me.rb_calcola_resist.Checked = False
            Me.gb_calcola_resist.Enabled = False
            Me.CaricaRminuti()
            Me.txt_spessore.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Stores the raw list index; bt_calcola1_Click and CreaRelazione compare it against the
    ''' Spess_muri_noport members, so list order and those members must stay in step.
    ''' </summary>
    Private Sub cb_spessore_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_spessore.SelectedIndexChanged
        murN_spesso = Me.cb_spessore.SelectedIndex

        ' Any new thickness invalidates the shown resistance, forcing a fresh Calcola before
        ' Conferma or Relazione count it as done.
        Me.txt_rminuti.Text = ""
    End Sub

    ''' <summary>
    ''' Pure table lookup with no arithmetic; an index matching no case leaves txt_rminuti
    ''' unchanged, and if it is empty Conferma and Relazione treat the calculation as not done.
    ''' </summary>
    Private Sub bt_calcola1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_calcola1.Click
        Select Case murN_spesso
            Case Spess_muri_noport.s060
                Me.txt_rminuti.Text = "EI = 30 min"
            Case Spess_muri_noport.s080
                Me.txt_rminuti.Text = "EI = 60 min"
            Case Spess_muri_noport.s100
                Me.txt_rminuti.Text = "EI = 90 min"
            Case Spess_muri_noport.s120
                Me.txt_rminuti.Text = "EI = 120 min"
            Case Spess_muri_noport.s150
                Me.txt_rminuti.Text = "EI = 180 min"
            Case Spess_muri_noport.s175
                Me.txt_rminuti.Text = "EI = 240 min"
        End Select
    End Sub

    ''' <summary>
    ''' Stores the raw index of the resistance list, compared later against the Resistenza members.
    ''' </summary>
    Private Sub cb_rminuti_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_rminuti.SelectedIndexChanged
        murN_rminut = Me.cb_rminuti.SelectedIndex

        Me.txt_spessore.Text = ""
    End Sub

    ''' <summary>
    ''' Inverse of bt_calcola1_Click: for example the R090 case gives 100 mm here, while the s100
    ''' case there gives EI = 90 min.
    ''' </summary>
    Private Sub bt_calcola2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_calcola2.Click
        Select Case murN_rminut
            Case Resistenza.R030
                Me.txt_spessore.Text = "60 mm"
            Case Resistenza.R060
                Me.txt_spessore.Text = "80 mm"
            Case Resistenza.R090
                Me.txt_spessore.Text = "100 mm"
            Case Resistenza.R120
                Me.txt_spessore.Text = "120 mm"
            Case Resistenza.R180
                Me.txt_spessore.Text = "150 mm"
            Case Resistenza.R240
                Me.txt_spessore.Text = "175 mm"
        End Select
    End Sub

    Private Sub txt_descri_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_descri.TextChanged

        ' Skips validation while the form is filling its own controls.
        If Me.b_eventoff Then Exit Sub

        ' The old error mark is removed first, so only the current text's problem stays shown.
        Me.Err_Prov.SetError(txt_descri, "")
        Dim a_txt As String

        'Verifica se il testo non è adatto
        Try
            a_txt = txt_descri.Text
        Catch ex As Exception
            Err_Prov.SetError(txt_descri, "Testo non adatto perchè:" & ex.Message)
            Exit Sub
        End Try

        'Verifica se pieno
        If a_txt = "" Then
            ' An empty description is flagged and murN_descri keeps its previous value instead of
            ' becoming empty.
            Err_Prov.SetError(txt_descri, "Testo non inserito!")
            Exit Sub
        End If
        ' Only a non-empty description reaches the stored value used in the report.
        murN_descri = a_txt
    End Sub

#End Region

#Region "Form - Conferma - Relazione"

    'Conferma
    Private Sub Conferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Conferma.Click
        ' murN_fatto is set only when one of the result boxes has text; it is never reset to False
        ' here, and the form closes in both cases.
        If Not txt_rminuti.Text = "" Or Not txt_spessore.Text = "" Then
            murN_fatto = True
        End If
        Me.Close()
    End Sub

    'Relazione
    Private Sub Relazione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Relazione.Click
        'Controlli
        If Not txt_rminuti.Text = "" Or Not txt_spessore.Text = "" Then
            ' CreaRelazione is handed over as a delegate, so the report is built only when
            ' ProgSalvaRelazione calls it, from the murN_ values current at that moment.
            g_dp.ProgSalvaRelazione(Me.SaveFileDialog1, AddressOf CreaRelazione, True, True, String.Empty)
        Else
            MessageBox.Show("Occorre eseguire il calcolo!", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Builds the report from murN_calcol, murN_spesso and murN_rminut, not from the text boxes,
    ''' using the same thickness-to-resistance pairs as the two Calcola buttons.
    ''' </summary>
    Public Function CreaRelazione() As RelRelazione
        Dim um As UMisConvenzioni = UMisConvenzioni.Predefinito
        Dim x_opzT As UMis.OpzTesto = UMis.OpzTesto.Predefinito
        Dim rel As RelRelazione = New RelRelazione

        'Titolo
        Dim As_tit As String = "Metodo tabellare per il calcolo della resistenza al fuoco secondo l'EN 1992-1-2: 2004"
        Dim x_tit As RelETitolo = New RelETitolo(As_tit, 1, rel)
        Dim xp As RelEParagrafo = Nothing
        Dim xt As RelTesto = Nothing
        xp = New RelEParagrafo(rel)
        xp.Inserisci("")
        xp = New RelEParagrafo(rel)
        xp.Inserisci("Descrizione caso: " & murN_descri)
        xp = New RelEParagrafo(rel)
        xp.Inserisci("")

        xp = New RelEParagrafo(rel)
        xp.Inserisci("Il calcolo in esame riguarda un muro non portante in cui devono essere verificati il ")
        xp.Inserisci("criterio di tenuta o ermeticità (E) ed il criterio di isolamento (I).")
        xp = New RelEParagrafo(rel)
        xp.Inserisci("")

        ' Only one branch writes the result paragraphs; with any other mode value the report has
        ' only the heading, the description and the closing reference.
        If murN_calcol = 1 Then
            xp = New RelEParagrafo(rel)
            xp.Inserisci("In base al valore dello spessore del muro sono stati calcolati i minuti di resistenza.")
            xp = New RelEParagrafo(rel)
            xp.Inserisci("Lo spessore del muro è pari a: ")
            ' In each case the input value is appended to the open paragraph, then a new paragraph
            ' carries the result as a separate bold RelTesto, for example 100 mm followed by a
            ' bold 90 minuti.
            Select Case murN_spesso
                Case Spess_muri_noport.s060
                    xp.Inserisci("60 mm")
                    xp = New RelEParagrafo(rel)
                    xp.Inserisci("La resistenza al fuoco EI è pari a: ")
                    xt = New RelTesto("30 minuti")
                    xt.StileCrea()
                    xt.Stile.Grassetto = True
                    xp.Inserisci(xt)
                Case Spess_muri_noport.s080
                    xp.Inserisci("80 mm")
                    xp = New RelEParagrafo(rel)
                    xp.Inserisci("La resistenza al fuoco EI è pari a: ")
                    xt = New RelTesto("60 minuti")
                    xt.StileCrea()
                    xt.Stile.Grassetto = True
                    xp.Inserisci(xt)
                Case Spess_muri_noport.s100
                    xp.Inserisci("100 mm")
                    xp = New RelEParagrafo(rel)
                    xp.Inserisci("La resistenza al fuoco EI è pari a: ")
                    xt = New RelTesto("90 minuti")
                    xt.StileCrea()
                    xt.Stile.Grassetto = True
                    xp.Inserisci(xt)
                Case Spess_muri_noport.s120
                    xp.Inserisci("120 mm")
                    xp = New RelEParagrafo(rel)
                    xp.Inserisci("La resistenza al fuoco EI è pari a: ")
                    xt = New RelTesto("120 minuti")
                    xt.StileCrea()
                    xt.Stile.Grassetto = True
                    xp.Inserisci(xt)
                Case Spess_muri_noport.s150
                    xp.Inserisci("150 mm")
                    xp = New RelEParagrafo(rel)
                    xp.Inserisci("La resistenza al fuoco EI è pari a: ")
                    xt = New RelTesto("180 minuti")
                    xt.StileCrea()
                    xt.Stile.Grassetto = True
                    xp.Inserisci(xt)
                Case Spess_muri_noport.s175
                    xp.Inserisci("175 mm")
                    xp = New RelEParagrafo(rel)
                    xp.Inserisci("La resistenza al fuoco EI è pari a: ")
                    xt = New RelTesto("240 minuti")
                    xt.StileCrea()
                    xt.Stile.Grassetto = True
                    xp.Inserisci(xt)
            End Select
        ElseIf murN_calcol = 2 Then
            xp = New RelEParagrafo(rel)
            xp.Inserisci("In base ai minuti di resistenza è stato ricavato il valore dello spessore del muro.")
            xp = New RelEParagrafo(rel)
            xp.Inserisci("Lo resistenza richiesta è pari a: ")
            ' Same layout as the thickness branch, with the required minutes as input and the bold
            ' thickness as result; an index matching no case leaves the input line without a
            ' value.
            Select Case murN_rminut
                Case Resistenza.R030
                    xp.Inserisci("30 minuti")
                    xp = New RelEParagrafo(rel)
                    xp.Inserisci("Lo spessore necessario è: ")
                    xt = New RelTesto("60 mm")
                    xt.StileCrea()
                    xt.Stile.Grassetto = True
                    xp.Inserisci(xt)
                Case Resistenza.R060
                    xp.Inserisci("60 minuti")
                    xp = New RelEParagrafo(rel)
                    xp.Inserisci("Lo spessore necessario è: ")
                    xt = New RelTesto("80 mm")
                    xt.StileCrea()
                    xt.Stile.Grassetto = True
                    xp.Inserisci(xt)
                Case Resistenza.R090
                    xp.Inserisci("90 minuti")
                    xp = New RelEParagrafo(rel)
                    xp.Inserisci("Lo spessore necessario è: ")
                    xt = New RelTesto("100 mm")
                    xt.StileCrea()
                    xt.Stile.Grassetto = True
                    xp.Inserisci(xt)
                Case Resistenza.R120
                    xp.Inserisci("120 minuti")
                    xp = New RelEParagrafo(rel)
                    xp.Inserisci("Lo spessore necessario è: ")
                    xt = New RelTesto("120 mm")
                    xt.StileCrea()
                    xt.Stile.Grassetto = True
                    xp.Inserisci(xt)
                Case Resistenza.R180
                    xp.Inserisci("180 minuti")
                    xp = New RelEParagrafo(rel)
                    xp.Inserisci("Lo spessore necessario è: ")
                    xt = New RelTesto("150 mm")
                    xt.StileCrea()
                    xt.Stile.Grassetto = True
                    xp.Inserisci(xt)
                Case Resistenza.R240
                    xp.Inserisci("240 minuti")
                    xp = New RelEParagrafo(rel)
                    xp.Inserisci("Lo spessore necessario è: ")
                    xt = New RelTesto("175 mm")
                    xt.StileCrea()
                    xt.Stile.Grassetto = True
                    xp.Inserisci(xt)
            End Select
        End If

        xp = New RelEParagrafo(rel)
        xp.Inserisci("")
        xp = New RelEParagrafo(rel)
        xp.Inserisci("Tali valori sono stati ricavati dalla tabella 5.3 (Cap. 5.4) dell'EN 1992-1-2:2004.")


        'Stile relazione
        'estetico
        Dim xsp As RelStilePar = New RelStilePar
        ' The style is registered under this name and then applied by name to every paragraph
        ' already created, so it must come after all the text has been inserted.
        xsp.Nome = "MideVan Paragrafo"
        xsp.Allineamento = RelStilePar.RelAllTesto.Giustificato
        xsp.StileTesto.CarTipo = RelStileTes.RelCarTipo.Nome
        xsp.StileTesto.CarNome = "Arial"
        xsp.StileTesto.CarAltezza = 10

        'assegna stile
        rel.Stili.StiParInserisci(xsp)
        'forza lo stile per tutti i paragrafi del testo
        rel.ParApplicaStile(xsp.Nome)

        ' The caller receives the finished report object; nothing is saved or shown by this
        ' function itself.
        Return rel
    End Function

#End Region

End Class
