''' <summary>
''' Hub window for rock-mass classifications: each button opens its own modal calculation dialog,
''' and hovering a button shows a fixed description of that method while marking its results. The
''' results come from shared values and flags that this form only reads, and
''' TestoRisultatiClassificazione turns them into one text summary with one section for each
''' classification whose flag is set. Click handlers rebuild the summary with index 0 after their
''' dialog closes, which also copies it to note_class_eseg. MouseEnter handlers go through
''' ColoreTastiClass, which recolours the buttons and rebuilds the summary with that button's index,
''' so the matching section is prefixed with "&gt;&gt;" and selected. Indexes 1 to 12 each pick a
''' button and a description, and nine of them also pick a result section.
''' </summary>
Public Class Form2

    Public Sub New()
        InitializeComponent()
        ' Called after InitializeComponent so that the helper receives the form with all its
        ' designer-created controls already in place; calling it before would hand it a form with
        ' no child controls yet.
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

    ''' <summary>
    ''' Every classification button follows the same pattern: show the dialog modally with this form
    ''' as owner, invalidate on OK, dispose, then rebuild the summary. The rebuild runs whatever the
    ''' dialog result was, so the text always mirrors the shared values as they stand after the
    ''' dialog closes, even on Cancel.
    ''' </summary>
    Private Sub bt_RMR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_RMR.Click
        Dim Form As New Form3
        Dim Sb As New System.Text.StringBuilder
        ' ShowDialog blocks until the dialog closes, so the invalidation and the rebuild below
        ' always see the values left by the finished dialog, never values that are still being
        ' edited.
        If Form.ShowDialog(Me) = DialogResult.OK Then
            Me.Invalidate()
            txt_noteClassEseguite.Invalidate()
        End If
        ' A form shown with ShowDialog is hidden, not disposed, when it closes, so it is disposed
        ' explicitly here; each click creates a fresh dialog instance.
        Form.Dispose()
        ' Called with the default index 0, so no section carries ">>", nothing is selected and
        ' note_class_eseg is refreshed. This also clears any highlight left by an earlier hover.
        TestoRisultatiClassificazione()
    End Sub

    ''' <summary>
    ''' Same open, dispose and rebuild pattern as the other classification buttons, for the
    ''' classification that hovering maps to index 2.
    ''' </summary>
    Private Sub bt_Q_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Q.Click
        Dim Form As New Form4
        If Form.ShowDialog(Me) = DialogResult.OK Then
            Dim Sb As New System.Text.StringBuilder
            Me.Invalidate()
            txt_noteClassEseguite.Invalidate()
        End If
        Form.Dispose()
        TestoRisultatiClassificazione()
    End Sub

    ''' <summary>
    ''' Same pattern, for the classification that hovering maps to index 3.
    ''' </summary>
    Private Sub bt_GSI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_GSI.Click
        Dim Form As New Form5
        Dim Sb As New System.Text.StringBuilder
        If Form.ShowDialog(Me) = DialogResult.OK Then
            Me.Invalidate()
            txt_noteClassEseguite.Invalidate()
        End If
        Form.Dispose()
        TestoRisultatiClassificazione()
    End Sub


    ''' <summary>
    ''' Closes the window without rebuilding; note_class_eseg keeps the text from the last rebuild
    ''' made with index 0.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds the first summary with index 0 as the form loads, so values that already exist are
    ''' shown and stored before any dialog is opened.
    ''' </summary>
    Private Sub Form2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Sb As New System.Text.StringBuilder

        TestoRisultatiClassificazione()
    End Sub

    Private Sub txt_noteClassEseguite_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_noteClassEseguite.TextChanged

    End Sub

    ''' <summary>
    ''' Each MouseEnter handler passes a fixed index to ColoreTastiClass. The index selects both the
    ''' button to colour with its description and the section TestoRisultatiClassificazione marks,
    ''' so a new button needs the same number in both Select/If chains.
    ''' </summary>
    Private Sub bt_RMR_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_RMR.MouseEnter
        ColoreTastiClass(1)
    End Sub


    ''' <summary>
    ''' bt_RMR_89 uses index 12, not the next free number after bt_RMR. The same 12 is what
    ''' TestoRisultatiClassificazione tests for the BIENIAWSKI '89 section.
    ''' </summary>
    Private Sub bt_RMR_89_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_RMR_89.MouseEnter
        ColoreTastiClass(12)
    End Sub

    Private Sub bt_Q_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_Q.MouseEnter
        ColoreTastiClass(2)
    End Sub

    Private Sub bt_GSI_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_GSI.MouseEnter
        ColoreTastiClass(3)
    End Sub

    Private Sub bt_DEERE_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_DEERE.MouseEnter
        ColoreTastiClass(4)
    End Sub

    Private Sub bt_WICK_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_WICK.MouseEnter
        ColoreTastiClass(5)
    End Sub

    Private Sub bt_ROM_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_ROM.MouseEnter
        ColoreTastiClass(6)
    End Sub

    Private Sub bt_JeK_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_JeK.MouseEnter
        ColoreTastiClass(7)
    End Sub

    Private Sub bt_rob_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_rob.MouseEnter
        ColoreTastiClass(8)
    End Sub


    ''' <summary>
    ''' Paints the hover state and description for one classification, then rebuilds the summary
    ''' with the same index. Any index outside 1 to 12, including 0, leaves every button neutral,
    ''' shows only the prompt and rebuilds with no section marked.
    ''' </summary>
    Public Sub ColoreTastiClass(ByVal ind As Integer)
        'colore bottoni sul descrittivo
        bt_RMR.BackColor = Color.WhiteSmoke
        ' All twelve buttons are reset first, so at most one button is LightBlue after each call,
        ' whichever button was highlighted before.
        bt_RMR_89.BackColor = Color.WhiteSmoke
        bt_Q.BackColor = Color.WhiteSmoke
        bt_GSI.BackColor = Color.WhiteSmoke
        bt_DEERE.BackColor = Color.WhiteSmoke
        bt_WICK.BackColor = Color.WhiteSmoke
        bt_ROM.BackColor = Color.WhiteSmoke
        bt_JeK.BackColor = Color.WhiteSmoke
        bt_rob.BackColor = Color.WhiteSmoke
        bt_sen.BackColor = Color.WhiteSmoke
        bt_SeG.BackColor = Color.WhiteSmoke
        bt_BeR.BackColor = Color.WhiteSmoke

        ' The prompt is written before the Select Case so that indexes without a matching case
        ' keep it as the visible text.
        txt_class_descr.Text = "- Selezionare una CLassificazione -"

        Select Case ind
            ' Index 0 has no action: the reset colours and prompt above stay as they are.
            Case 0

            ' Each case colours its own button and replaces the prompt with a heading, a blank
            ' line made of two CR LF pairs, and a fixed paragraph describing the method.
            Case 1
                bt_RMR.BackColor = Color.LightBlue

                'descriz
                txt_class_descr.Text = "- Classificazione di BIENIAWSKI (1976); ""RMR"" -" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                    "La classificazione di Bieniawski tiene conto di 5 parametri relativi allo stato della roccia e dell'ammasso roccioso e di un indice di correzione il cui valore è funzione dell'orientamento delle discontinuità e del problema affrontato (gallerie, versandi e fondazioni)"

            Case 2
                bt_Q.BackColor = Color.LightBlue
                txt_class_descr.Text = "- Classificazione di Barton (1979); ""Q"" -" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                    "La classificazione di Barton è basata sull'analisi di 200 casi reali. Il dettaglio con cui sono state stilate le tabelle per la definizione numerica dei parametri limita estremamente la soggettività delle scelte. " & _
                    "L'indice Q viene valutato tramite i parametri: RQD(Rock Quality Designation),Jr(Joint Roughness Number),Jw(Joint Water Number),Jn(Joint Set Number),Ja(Joint Alteration Number),SRF(Stress Reduction Factor)"
            Case 3
                bt_GSI.BackColor = Color.LightBlue
                txt_class_descr.Text = "- GSI (Geological Strength Index) -" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                    "La definizione dell’Indice GSI comporta la valutazione degli stessi parametri necessari per la determinazione dell’Indice RMR con la differenza che il parametro ""Venute d’acqua"" viene tenuto fisso a 15 e con la differente formula risolutiva che comunque richiama parametri dell'indice RMR"

            Case 4
                bt_DEERE.BackColor = Color.LightBlue
                txt_class_descr.Text = "- Classificazione di DEERE (1964): ""R.Q.D."" -" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                    "Si basa sulla stima del parametro R.Q.D.(Rock Quality Designation), definito come la percentuale di recupero di carotaggio in roccia di spezzoni con lunghezza superiore ai 10 cm rispetto alla lunghezza perforata."
            Case 5
                bt_WICK.BackColor = Color.LightBlue
                txt_class_descr.Text = "- Classificazione di WICKHAM (1972); ""R.S.R."" -" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                    "Costituisce il primo sistema di classificazione completo apparso in letteratura. Si basa sulla stima dell'indice R.S.R. (Rock Structure Rating) definito da quattro parametri : " & Chr(13) & Chr(10) & _
                    "- A(valutazione delle caratteristiche generali della roccia) " & Chr(13) & Chr(10) & _
                    "- B(caratteristiche fisiche delle discontuinità, orientamento della galleria)" & Chr(13) & Chr(10) & _
                    "- C(caratterisctiche fisiche delle discontinuità in funzione delle condizione idrauliche)" & Chr(13) & Chr(10) & _
                    "- relazione con l'indice ""RMR"" o con l'indice ""Q"""
            Case 6
                bt_ROM.BackColor = Color.LightBlue
                txt_class_descr.Text = "- Classificazione di ROMANA (1985); ""S.M.R."" -" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                    "Rappresenta una variante della classificazione di Bieniawsky del 1979. Viene utilizzata per la valutazione di massima delle condizioni di stabilità delle pareti rocciose. L'indice S.M.R.(Slope Mass Rating) è definito da 9 parametri, i primi 5 dei quali derivano dalla classificazione di Bieniawski"
            Case 7
                bt_JeK.BackColor = Color.LightBlue
                txt_class_descr.Text = "- Classificazione di JASAREVIC & KOVACEVIC; ""n - RMRc"" -" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                    "Il metodo è stato sviluppato sulle formazioni carbonatiche della Croazia ed ha una evidente derivazione dal sistema RMR. Il sistema di classificazione è semplice e si sviluppa attribuendo almeno tre coefficienti numerici relativi a proprietà geomeccaniche dell’ammasso roccioso e di almeno altrettanti relativi a proprietà geologico - ingegneristiche. Attivando pio la correlazione con l'indice R.M.R.c il metodo restituisce anche la Coesione, l'Angolo di Attrito e il Modulo Elastico."

            Case 8
                bt_rob.BackColor = Color.LightBlue
                txt_class_descr.Text = "- Classificazione di ROBERTSON; ""SRMR"" -" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                    "Il metodo, applicabile solo alla stabilità di versanti in roccia, è derivato da RMR ed è stato sviluppato dallo Studio di Consulenza Steffen Robertson & Kirsten, i quali partono dalla constatazione che il sistema RMR, quando applicato in scavi di cava in ammassi teneri con valori di RMR inferiori a 40, porta ad una stima non corretta dei parametri di resistenza."

            Case 9
                ' Indexes 9, 10 and 11 have descriptions here but no result section in
                ' TestoRisultatiClassificazione, so hovering these buttons shows text yet
                ' highlights nothing in the summary.
                bt_sen.BackColor = Color.LightBlue
                txt_class_descr.Text = "- Classificazione di SEN; ""RMR MODIFICATO"" -" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                    "Sen et al., nel 2003, apportano una modifica alla determinazione di RMR proposta da Beniawki, senza modificare in alcun modo la classificazione, proponendo di calcolare RMR mediante un' equazione semplificata a partire dai soli parametri di RQD, della resistenza della roccia Su(MPa), della spaziatura s (m), esprimendo le condizioni idrauliche in funzione della portata G(l/min) e mantenendo i coefficienti numerici indicati da Beniawki per la condizione (A4) e l' orientamento delle discontinuità (A6)."

            Case 10
                bt_SeG.BackColor = Color.LightBlue
                txt_class_descr.Text = "- Classificazione di SING & GOEL; ""N"" -" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                    "Sing & Goel nel 1999, per l’applicazione nel campo delle gallerie, propongono di calcolare il valore dell' indice N (Rock Mass Number) dalla classificazione Q di Barton. Nella formula i vari indici sono: " & Chr(13) & Chr(10) & _
                    "RQD (Rock Quality Designation), che tiene conto della suddivisione della massa rocciosa" & Chr(13) & Chr(10) & _
                    "Jn (Joint Set Number), che dipende dal numero di famiglie di giunti presenti nell’ammasso roccioso" & Chr(13) & Chr(10) & _
                    "Jr (Joint Roughness Number), che dipende dalla rugosità della famiglia più sfavorevole" & Chr(13) & Chr(10) & _
                    "Ja (Joint Alteration Number), che dipende dal grado di alterazione delle fratture, dallo spessore e dalla natura del riempimento, e che viene ugualmente determinato sulla famiglia più sfavorevole" & Chr(13) & Chr(10) & _
                    "Jw (Joint Water Number), che dipende dalle condizioni idrogeologiche."

            Case 11
                bt_BeR.BackColor = Color.LightBlue
                txt_class_descr.Text = "- Classificazione di BIENIAWSKY & ROMANA -" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                    "Nel campo della progettazione di infrastrutture di ingegneria civile, siano esse legate alla stabilità di un versante o alla stabilità di un opera in sotterraneo, difficilmente si possono avere informazioni dettagliate sulle caratteristiche di resistenza e di deformabilità dell’ammasso roccioso interessato alla progettazione. Allora diventa importante poter utilizzare uno schema che possa soddisfare le richieste, un metodo empirico che permetta di risolvere i problemi dovuti alla scarsa conoscenza o esperienza di una determinata area. Le classificazioni di Beniawsky e Romana (la seconda è derivata dalla prima, che risultava troppo ""conservativa"" consentono di soddisfare i quesiti richiesti e le problematiche che si presentano. La classificazione di Beniawsky si basa sul rilievo, in campagna o in laboratorio, di sei parametri: " & Chr(13) & Chr(10) & _
                    "A1 = resistenza a compressione uniassiale;" & Chr(13) & Chr(10) & _
                    "A2 = Rock Quality Designation Index (Indice RQD);" & Chr(13) & Chr(10) & _
                    "A3 = spaziatura delle discontinuità;" & Chr(13) & Chr(10) & _
                    "A4 = condizioni delle discontinuità;" & Chr(13) & Chr(10) & _
                    "A5 = condizioni idrauliche;" & Chr(13) & Chr(10) & _
                    "A6 = orientamento delle discontinuità."

            Case 12
                bt_RMR_89.BackColor = Color.LightBlue
                txt_class_descr.Text = "- Classificazione di BIENIAWSKI (1989); ""RMR"" -" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                    "La classificazione di Bieniawski del 1989, rispetto alle precedenti versioni, permette una definizione migliore e più specifica dei diversi parametri che contribuiscono a determinare il valore dell'RMR. In particolare valuta i primi tre parametri secondo una curva continua e non per classi discrete e da la possibilità di ricavare il quarto parametro in modo meno soggettivo, utilizzandi una tabella più dettagliata. Il metodo consente di ricavare i parametri caratteristici dell'ammasso : coesione(kPa), angolo di attrito(°) e modulo di deformazione (GPa)."
        End Select
        ' Every hover rebuilds the summary. Because hover indexes are never 0, this rebuild only
        ' changes the displayed text and highlight and leaves note_class_eseg as it was.
        TestoRisultatiClassificazione(ind)

    End Sub


    ''' <summary>
    ''' Same dialog pattern, for the classification that hovering maps to index 4.
    ''' </summary>
    Private Sub bt_DEERE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_DEERE.Click
        Dim Form As New classif_DEERE
        If Form.ShowDialog(Me) = DialogResult.OK Then
            Me.Invalidate()
            txt_noteClassEseguite.Invalidate()
        End If
        Form.Dispose()
        TestoRisultatiClassificazione()
    End Sub


    ''' <summary>
    ''' Builds the summary from shared values in a fixed order: BIENIAWSKI '76, BIENIAWSKI '89,
    ''' BARTON, GSI, DEERE, WICHAM, ROMANA, JASAREVIC e KOVACEVIC, ROBERTSON. A section is written
    ''' only when its compilato flag is True. When ind equals a section's code, every line of that
    ''' section is prefixed with "&gt;&gt; ", and the highlight step below selects exactly those
    ''' lines. Example: with the '76 and Barton flags set and ind = 2, the '76 lines are plain and
    ''' the Barton lines start with "&gt;&gt;".
    ''' </summary>
    Public Sub TestoRisultatiClassificazione(Optional ByVal ind As Integer = 0)
        Dim inizioRhe As Integer
        Dim inizioFun As Integer
        'TESTO delle RISULTATI TROVATI SULLE CLASSIFICAZIONI ESEGUITE:
        Dim Sb As New System.Text.StringBuilder

        ''''''''BIENIAWSKY '76'''''''''''''''
        If rmr_compilato = True Then
            ' Each section has two branches with the same content, one with the ">> " prefix and
            ' one with spaces. A change to one branch must be copied to the other, or the
            ' highlighted and plain forms will drift apart.
            If ind = 1 Then
                Sb.Append(Chr(13) & Chr(10))
                Sb.Append(">> ----- [BIENIAWSKI '76] --------------------------------------------------" & Chr(13) & Chr(10))
                Sb.Append(Chr(13) & Chr(10))
                Sb.Append(">> E' stato valutato un indice:    RMR =  " & rmr_calcolato & Chr(13) & Chr(10))
                ' The quality text is obtained in two steps: the computed value is mapped to a
                ' class and then to its text. The same pairing is used for Q, GSI and RQD below.
                Sb.Append(">>     rispondente ad una qualità           " & TestoClasseRMR(RMRClasse(rmr_calcolato)) & Chr(13) & Chr(10))
            Else
                Sb.Append(Chr(13) & Chr(10))
                Sb.Append("----- [BIENIAWSKI '76] --------------------------------------------------" & Chr(13) & Chr(10))
                Sb.Append(Chr(13) & Chr(10))
                Sb.Append("E' stato valutato un indice:    RMR =  " & rmr_calcolato & Chr(13) & Chr(10))
                Sb.Append("     rispondente ad una qualità           " & TestoClasseRMR(RMRClasse(rmr_calcolato)) & Chr(13) & Chr(10))
            End If
        End If
        'BIENIAWSKI
        If rmr89_compilato = True Then
            ' The '89 section reports the corrected value with its quality, the dry and base
            ' values, and three parameters formatted with N2. N2 gives two decimals with the
            ' current culture's separators, for example 12.345 becomes 12.35.
            If ind = 12 Then
                Sb.Append(Chr(13) & Chr(10))
                Sb.Append(">> ----- [BIENIAWSKI '89] --------------------------------------------------" & Chr(13) & Chr(10))
                Sb.Append(Chr(13) & Chr(10))
                Sb.Append(">> E' stato valutato un indice:    RMRc (corretto) =  " & rmrRMRc.ToString & Chr(13) & Chr(10))
                Sb.Append(">>      rispondente ad una qualità           " & TestoClasseRMR(RMRClasse(rmrRMRc)) & Chr(13) & Chr(10))
                Sb.Append(">>      RMRa (asciutto) = " & rmrRMRa.ToString & Chr(13) & Chr(10))
                Sb.Append(">>      RMRb (di base) = " & rmrRMRb.ToString & Chr(13) & Chr(10))
                Sb.Append(">>           Dall'indice RMRb sono stati calcolati: " & Chr(13) & Chr(10))
                Sb.Append(String.Format(">>                c = {0:N2} [kPa]", rmr89_coe) & Chr(13) & Chr(10))
                Sb.Append(String.Format(">>                phi = {0:N2} [°]", rmr89_phi) & Chr(13) & Chr(10))
                Sb.Append(String.Format(">>                E = {0:N2} [GPa].", rmr89_E) & Chr(13) & Chr(10))
            Else
                Sb.Append(Chr(13) & Chr(10))
                Sb.Append("----- [BIENIAWSKI '89] --------------------------------------------------" & Chr(13) & Chr(10))
                Sb.Append(Chr(13) & Chr(10))
                Sb.Append("E' stato valutato un indice:    RMRc (corretto) =  " & rmrRMRc.ToString & Chr(13) & Chr(10))
                Sb.Append("     rispondente ad una qualità           " & TestoClasseRMR(RMRClasse(rmrRMRc)) & Chr(13) & Chr(10))
                Sb.Append("     RMRa (asciutto) = " & rmrRMRa.ToString & Chr(13) & Chr(10))
                Sb.Append("     RMRb (di base) = " & rmrRMRb.ToString & Chr(13) & Chr(10))
                Sb.Append("          Dall'indice RMRb sono stati calcolati: " & Chr(13) & Chr(10))
                Sb.Append(String.Format("               c = {0:N2} [kPa]", rmr89_coe) & Chr(13) & Chr(10))
                Sb.Append(String.Format("               phi = {0:N2} [°]", rmr89_phi) & Chr(13) & Chr(10))
                Sb.Append(String.Format("               E = {0:N2} [GPa].", rmr89_E) & Chr(13) & Chr(10))
            End If
        End If

        'BARTON
        If q_compilato = True Then
            ' Barton section: shows the Q value and its quality class text, marked when ind is 2.
            If ind = 2 Then
                Sb.Append(Chr(13) & Chr(10))
                Sb.Append(">> ----- [BARTON]-----------------------------------------------------------" & Chr(13) & Chr(10))
                Sb.Append(Chr(13) & Chr(10))
                Sb.Append(">> E' stato valutato un indice:     Q =  " & q_calcolato & Chr(13) & Chr(10))
                Sb.Append(">>      rispondente ad una qualità            " & TestoClasseQ(QClasse(q_calcolato)) & Chr(13) & Chr(10))
            Else
                Sb.Append(Chr(13) & Chr(10))
                Sb.Append("----- [BARTON]-----------------------------------------------------------" & Chr(13) & Chr(10))
                Sb.Append(Chr(13) & Chr(10))
                Sb.Append("E' stato valutato un indice:     Q =  " & q_calcolato & Chr(13) & Chr(10))
                Sb.Append("     rispondente ad una qualità            " & TestoClasseQ(QClasse(q_calcolato)) & Chr(13) & Chr(10))
            End If
        End If

        'GSI
        If gsi_compilato = True Then
            ' GSI section: shows the index and its quality class, marked when ind is 3.
            If ind = 3 Then
                Sb.Append(Chr(13) & Chr(10))
                Sb.Append(">> ----- [GSI] ---------------------------------------------------------------- " & Chr(13) & Chr(10))
                Sb.Append(Chr(13) & Chr(10))
                Sb.Append(">> E' stato valutato un indice:     GSI =  " & gsi_calcolato & Chr(13) & Chr(10))
                Sb.Append(">>      rispondente ad una qualità            " & TestoClasseGSI(GSIClasse(gsi_calcolato)) & Chr(13) & Chr(10))
            Else
                Sb.Append(Chr(13) & Chr(10))
                Sb.Append("----- [GSI] ---------------------------------------------------------------- " & Chr(13) & Chr(10))
                Sb.Append(Chr(13) & Chr(10))
                Sb.Append("E' stato valutato un indice:     GSI =  " & gsi_calcolato & Chr(13) & Chr(10))
                Sb.Append("     rispondente ad una qualità            " & TestoClasseGSI(GSIClasse(gsi_calcolato)) & Chr(13) & Chr(10))
            End If
        End If
        'DEERE
        If deere_compilato = True Then
            ' DEERE section: shows the RQD value and its quality text, marked when ind is 4.
            If ind = 4 Then
                Sb.Append(Chr(13) & Chr(10))
                Sb.Append(">> ----- [DEERE] ------------------------------------------------------------" & Chr(13) & Chr(10))
                Sb.Append(Chr(13) & Chr(10))
                Sb.Append(">> E' stato valutato un indice:     RQD =  " & deere_calcolato & Chr(13) & Chr(10))
                Sb.Append(">>      rispondente ad una qualità             " & TestoQualitàRQD(RQDqualità(deere_calcolato)) & Chr(13) & Chr(10))
            Else
                Sb.Append(Chr(13) & Chr(10))
                Sb.Append("----- [DEERE] ------------------------------------------------------------" & Chr(13) & Chr(10))
                Sb.Append(Chr(13) & Chr(10))
                Sb.Append("E' stato valutato un indice:     RQD =  " & deere_calcolato & Chr(13) & Chr(10))
                Sb.Append("     rispondente ad una qualità             " & TestoQualitàRQD(RQDqualità(deere_calcolato)) & Chr(13) & Chr(10))
            End If
        End If
        'WICHAM
        If wick_compilato = True Then
            ' The Wickham section is written only for wick_rel 1 or 2. With its flag set but any
            ' other wick_rel value, nothing is appended, not even the header.
            If ind = 5 Then
                If (wick_rel = 1) Then
                    Sb.Append(Chr(13) & Chr(10))
                    Sb.Append(">> ----- [WICHAM] ----------------------------------------------------------" & Chr(13) & Chr(10))
                    Sb.Append(Chr(13) & Chr(10))
                    Sb.Append(">> E' stato valutato un indice:     RSR =  " & wick_calcolato & Chr(13) & Chr(10))
                    Sb.Append(">>      ricavato dalla correlzione con RMR 79" & Chr(13) & Chr(10))
                ElseIf (wick_rel = 2) Then
                    Sb.Append(Chr(13) & Chr(10))
                    Sb.Append(">> ----- [WICHAM] ----------------------------------------------------------" & Chr(13) & Chr(10))
                    Sb.Append(Chr(13) & Chr(10))
                    Sb.Append(">> E' stato valutato un indice:     RSR =  " & wick_calcolato & Chr(13) & Chr(10))
                    Sb.Append(">>      ricavato dalla correlzione con Q" & Chr(13) & Chr(10))
                End If
            Else
                If (wick_rel = 1) Then
                    Sb.Append(Chr(13) & Chr(10))
                    Sb.Append("----- [WICHAM] ----------------------------------------------------------" & Chr(13) & Chr(10))
                    Sb.Append(Chr(13) & Chr(10))
                    Sb.Append("E' stato valutato un indice:     RSR =  " & wick_calcolato & Chr(13) & Chr(10))
                    Sb.Append("     ricavato dalla correlzione con RMR 79" & Chr(13) & Chr(10))
                ElseIf (wick_rel = 2) Then
                    Sb.Append(Chr(13) & Chr(10))
                    Sb.Append("----- [WICHAM] ----------------------------------------------------------" & Chr(13) & Chr(10))
                    Sb.Append(Chr(13) & Chr(10))
                    Sb.Append("E' stato valutato un indice:     RSR =  " & wick_calcolato & Chr(13) & Chr(10))
                    Sb.Append("     ricavato dalla correlzione con Q" & Chr(13) & Chr(10))
                End If
            End If
        End If

        'ROMANA
        If roma_compilato = True Then
            ' The Romana section adds no class lookup: it appends the ready-made text in
            ' roma_calcolato_txt after the SMR value.
            If ind = 6 Then
                Sb.Append(Chr(13) & Chr(10))
                Sb.Append(">> ----- [ROMANA] ---------------------------------------------------------" & Chr(13) & Chr(10))
                Sb.Append(Chr(13) & Chr(10))
                Sb.Append(">> E' stato valutato un indice:     SMR =  " & roma_calcolato & Chr(13) & Chr(10))
                Sb.Append(">>      " & roma_calcolato_txt & Chr(13) & Chr(10))
            Else
                Sb.Append(Chr(13) & Chr(10))
                Sb.Append("----- [ROMANA] ---------------------------------------------------------" & Chr(13) & Chr(10))
                Sb.Append(Chr(13) & Chr(10))
                Sb.Append("E' stato valutato un indice:     SMR =  " & roma_calcolato & Chr(13) & Chr(10))
                Sb.Append("     " & roma_calcolato_txt & Chr(13) & Chr(10))
            End If
        End If


        'JAREVIC & KOVACEVIC 
        If jek_compilato = True Then
            ' The n index is rounded to two decimals for display only; the shared value itself is
            ' not changed.
            If ind = 7 Then
                Sb.Append(Chr(13) & Chr(10))
                Sb.Append(">> ----- [JASAREVIC e KOVACEVIC] ------------------------------------" & Chr(13) & Chr(10))
                Sb.Append(Chr(13) & Chr(10))
                Sb.Append(">> E' stato valutato un indice:     n =  " & Math.Round(jek_calcolato, 2) & Chr(13) & Chr(10))
                ' When jek_rmrc_ok is False, the derived c, phi and E lines are replaced by a
                ' single notice. E is labelled in MPa here, while the '89 section labels its E in
                ' GPa.
                If (jek_rmrc_ok = False) Then
                    Sb.Append(">>      Non sono stati calcolati i parametri C, Phi, E." & Chr(13) & Chr(10))
                Else
                    Sb.Append(">>      Da un  indice RMRc 79 = " & Math.Round(jek_rmrc, 2) & " sono stati ricavati: " & Chr(13) & Chr(10))
                    Sb.Append(String.Format(">>           c = {0:N2}[kPa]", jek_coe) & Chr(13) & Chr(10))
                    Sb.Append(String.Format(">>           phi = {0:N2}[°]", jek_phi) & Chr(13) & Chr(10))
                    Sb.Append(String.Format(">>           E = {0:N2}[MPa].", jek_E) & Chr(13) & Chr(10))

                End If
            Else
                Sb.Append(Chr(13) & Chr(10))
                Sb.Append("----- [JASAREVIC e KOVACEVIC] ------------------------------------" & Chr(13) & Chr(10))
                Sb.Append(Chr(13) & Chr(10))
                Sb.Append("E' stato valutato un indice:     n =  " & Math.Round(jek_calcolato, 2) & Chr(13) & Chr(10))
                If (jek_rmrc_ok = False) Then
                    Sb.Append("     Non sono stati calcolati i parametri C, Phi, E." & Chr(13) & Chr(10))
                Else
                    Sb.Append("     Da un  indice RMRc 79 = " & Math.Round(jek_rmrc, 2) & " sono stati ricavati: " & Chr(13) & Chr(10))
                    Sb.Append(String.Format("          c = {0:N2}[kPa]", jek_coe) & Chr(13) & Chr(10))
                    Sb.Append(String.Format("          phi = {0:N2}[°]", jek_phi) & Chr(13) & Chr(10))
                    Sb.Append(String.Format("          E = {0:N2}[MPa].", jek_E) & Chr(13) & Chr(10))
                End If
            End If
        End If

        'ROBERTSON 
        If rob_compilato = True Then
            ' The SRMR value is rounded to two decimals. The c, phi and class lines appear only
            ' when rob_CoePhi is True; otherwise a fixed notice is written instead.
            If ind = 8 Then
                Sb.Append(Chr(13) & Chr(10))
                Sb.Append(">> ----- [ROBERTSON] -----------------------------------------------------" & Chr(13) & Chr(10))
                Sb.Append(Chr(13) & Chr(10))
                Sb.Append(">> E' stato valutato un indice:     SRMR =  " & Math.Round(rob_calcolato, 2) & Chr(13) & Chr(10))
                If (rob_CoePhi = False) Then
                    Sb.Append(">>      Essendo l' SRMR > 40 non sono stati calcolati i parametri C, Phi, classe." & Chr(13) & Chr(10))
                Else
                    Sb.Append(String.Format(">>           c = {0:N2}", rob_coe) & Chr(13) & Chr(10))
                    Sb.Append(String.Format(">>           phi = {0:N2}", rob_phi) & Chr(13) & Chr(10))
                    Sb.Append(String.Format(">>           classe = {0:N2}.", rob_cls) & Chr(13) & Chr(10))
                End If
            Else
                Sb.Append(Chr(13) & Chr(10))
                Sb.Append("----- [ROBERTSON] -----------------------------------------------------" & Chr(13) & Chr(10))
                Sb.Append(Chr(13) & Chr(10))
                Sb.Append("E' stato valutato un indice:     SRMR =  " & Math.Round(rob_calcolato, 2) & Chr(13) & Chr(10))
                If (rob_CoePhi = False) Then
                    Sb.Append("     Essendo l' SRMR > 40 non sono stati calcolati i parametri C, Phi, classe." & Chr(13) & Chr(10))
                Else
                    Sb.Append(String.Format("          c = {0:N2}", rob_coe) & Chr(13) & Chr(10))
                    Sb.Append(String.Format("          phi = {0:N2}", rob_phi) & Chr(13) & Chr(10))
                    Sb.Append(String.Format("          classe = {0:N2}.", rob_cls) & Chr(13) & Chr(10))
                End If
            End If
        End If


        ' Assigning Text replaces the whole content and resets any earlier selection, so the
        ' highlight below is always computed on this fresh text.
        txt_noteClassEseguite.Text = Sb.ToString
        ' Unmarked, the summary is also the list of classifications carried out (Form12, .grc file).
        If ind = 0 Then note_class_eseg = Sb.ToString

        ' seleziona la parte evidenziata nel txt da evidenziare
        inizioRhe = txt_noteClassEseguite.Text.LastIndexOf(">>")
        ' The selection runs from the first ">>" to the end of the line that holds the last ">>".
        ' It works because marked lines are contiguous within one section and each of them ends
        ' with CR LF.
        inizioFun = txt_noteClassEseguite.Text.IndexOf(">>")
        ' Both searches return -1 when no line is marked, for example with ind 0 or when the
        ' hovered classification has no section or its flag is False. In that case nothing is
        ' selected.
        If inizioRhe >= 0 AndAlso inizioFun >= 0 Then
            ' Searching for CR LF from the last marker moves the end to the close of that line.
            ' Every marked line is appended with a trailing CR LF, so this search finds one.
            inizioRhe = txt_noteClassEseguite.Text.IndexOf(Chr(13) & Chr(10), inizioRhe)
            ' The second check guards against a missing line end. SelectionLength is the character
            ' count from the first marker up to, but not including, that CR LF.
            If inizioRhe >= 0 AndAlso inizioRhe - inizioFun >= 0 Then
                txt_noteClassEseguite.SelectionStart = inizioFun
                txt_noteClassEseguite.SelectionLength = inizioRhe - inizioFun
                ' ScrollToCaret scrolls the text box so that the caret, placed by the selection,
                ' is visible.
                txt_noteClassEseguite.ScrollToCaret()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same dialog pattern, for the classification that hovering maps to index 5.
    ''' </summary>
    Private Sub bt_WICK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_WICK.Click
        Dim Form As New classif_WICKHAM
        If Form.ShowDialog(Me) = DialogResult.OK Then
            Me.Invalidate()
            txt_noteClassEseguite.Invalidate()
        End If
        Form.Dispose()
        TestoRisultatiClassificazione()
    End Sub

    ''' <summary>
    ''' Same dialog pattern, for the classification that hovering maps to index 6.
    ''' </summary>
    Private Sub bt_ROM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_ROM.Click
        Dim Form As New classif_ROMANA
        If Form.ShowDialog(Me) = DialogResult.OK Then
            Me.Invalidate()
            txt_noteClassEseguite.Invalidate()
        End If
        Form.Dispose()
        TestoRisultatiClassificazione()
    End Sub

    ''' <summary>
    ''' Same dialog pattern, for the classification that hovering maps to index 7.
    ''' </summary>
    Private Sub bt_JeK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_JeK.Click
        Dim Form As New classif_JeK
        If Form.ShowDialog(Me) = DialogResult.OK Then
            Me.Invalidate()
            txt_noteClassEseguite.Invalidate()
        End If
        Form.Dispose()
        TestoRisultatiClassificazione()
    End Sub

    ''' <summary>
    ''' Same dialog pattern, for the classification that hovering maps to index 8. Form is typed by
    ''' inference from the New expression.
    ''' </summary>
    Private Sub bt_rob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_rob.Click
        Dim Form = New classif_ROBERTSON
        If Form.ShowDialog(Me) = DialogResult.OK Then
            Me.Invalidate()
            txt_noteClassEseguite.Invalidate()
        End If
        Form.Dispose()
        TestoRisultatiClassificazione()
    End Sub


    ''' <summary>
    ''' Same dialog pattern; the classification hovered as index 9 has no result section, so the
    ''' rebuild adds nothing for it.
    ''' </summary>
    Private Sub bt_sen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_sen.Click
        Dim form As New classif_SEN
        If form.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

            Me.Invalidate()
            txt_noteClassEseguite.Invalidate()
        End If
        form.Dispose()
        TestoRisultatiClassificazione()

    End Sub

    Private Sub bt_sen_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_sen.MouseEnter
        ColoreTastiClass(9)
    End Sub

    ''' <summary>
    ''' Same dialog pattern for the index 10 classification, which also has no section in the
    ''' summary.
    ''' </summary>
    Private Sub bt_SeG_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_SeG.Click
        Dim form As New classif_SeG
        If form.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

            Me.Invalidate()
            txt_noteClassEseguite.Invalidate()
        End If
        form.Dispose()
        TestoRisultatiClassificazione()

    End Sub

    ''' <summary>
    ''' Same dialog pattern for the index 11 classification, which also has no section in the
    ''' summary.
    ''' </summary>
    Private Sub bt_BeR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_BeR.Click
        Dim form As New classif_BeR
        If form.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

            Me.Invalidate()
            txt_noteClassEseguite.Invalidate()
        End If
        form.Dispose()
        TestoRisultatiClassificazione()

    End Sub

    Private Sub bt_SeG_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_SeG.MouseEnter
        ColoreTastiClass(10)
    End Sub

    Private Sub bt_BeR_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_BeR.MouseEnter
        ColoreTastiClass(11)
    End Sub

    ''' <summary>
    ''' Same dialog pattern for the classification whose section is marked with index 12.
    ''' </summary>
    Private Sub bt_RMR_89_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_RMR_89.Click
        Dim Form As New FormRMR_89
        Dim Sb As New System.Text.StringBuilder
        If Form.ShowDialog(Me) = DialogResult.OK Then
            Me.Invalidate()
            txt_noteClassEseguite.Invalidate()
        End If
        Form.Dispose()
        TestoRisultatiClassificazione()
    End Sub
End Class
