' Builds the full calculation report for a static cone penetration test by driving an IScrittore
' writer through one long sequence of open, insert and close calls between RelazioneApri and
' RelazioneChiudi. Its input is module-level state: gs_ arrays and counts for strata, water
' tables, readings and per-method results, gs_cpt_ flags for enabled methods, and umis_
' multipliers and labels for the display units. Drawings are produced by ModuloDisegna or by local
' image functions, written to files named after scr.NomeFile, and then embedded by path. The
' penetrometer type in gs_punstru decides which data columns, the OCR section and the
' classification charts appear. A local counter carries the table numbers so that captions stay
' consecutive when optional sections are skipped.
Partial Module ModuleCPT

#Region "Creazione Relazione"

''' <summary>
''' Writes the whole report into scr in a single pass and returns nothing; it reads module state and
''' changes none of it. The call order is the document order, so moving a block moves it in the
''' output and can change the table numbers that later captions compute from Nrotabella. Each title,
''' paragraph, list and table is opened and closed inside the same block. That keeps the writer's
''' nesting balanced even when a conditional section is skipped entirely.
''' </summary>
Public Sub CreaRelazioneCpt(ByVal scr As IScrittore)
    Dim i As Integer
    ' Holds the images built locally, the sampler picture and the classification charts. Each one
    ' is saved to a file right after it is created, because the writer embeds images by path
    ' rather than by object.
    Dim immagine1 As Image
    ' Holds the second argument for the pressures table. It is 50 when water tables exist and the
    ' table gains two extra columns, and 25 otherwise.
    Dim num_col_umidita As Integer
    Dim Testo As IScrittore.TipoTesto
    ' A single formatting object is shared by every styled header cell. Its properties persist
    ' between calls, so each header block calls Resetta before setting red and bold. Any special
    ' setting, such as the Symbol font used for the unit-weight header, must be cleared before the
    ' next piece of text.
    Testo = New IScrittore.TipoTesto
    Dim Nrotabella As Integer
    ' Running number N for the captions "Tabella 1.N". It is set to 1 after the strata table and
    ' incremented just before each later caption. A skipped section (water-table table, OCR, Su,
    ' k0, classification) therefore uses no number, and the captions that follow stay consecutive.
    Nrotabella = 0
    ' Holds one stress value already multiplied into the display unit. It is set just before being
    ' formatted with three decimals in the pressures table.
    Dim stampa As Double

    '************************************************************************
    '       APERTURA RELAZIONE
    '************************************************************************

    scr.RelazioneApri("Relazione Prova C.P.T.")


    '***********************************************************************
    '       STAMPA DELL'INTESTAZIONE
    '***********************************************************************

    'Salva il disegno su disco
    Dim NomeFile As String
    ' Each image goes to its own file: the writer's output name plus a fixed suffix. The suffixes
    ' all differ, so later images do not overwrite earlier ones, even though NomeFile is reused as
    ' the current path throughout the method.
    NomeFile = scr.NomeFile & "_intestazione.jpg"
    ' The drawing has to exist on disk before InserisciImmagine runs, because only the path is
    ' handed to the writer. The same save-then-insert order is repeated for every figure below.
    ModuloDisegna.SalvaDisegnoIntestazione(NomeFile, 650)

    'Stampa il disegno
    scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
    ' Every figure is inserted inside its own centred paragraph and closed right away, so images
    ' never share a paragraph with body text.
    scr.InserisciImmagine(NomeFile)
    scr.ParagrafoChiudi()

    '*****************************************************************
    '        PRESENTAZIONE DEL SONDAGGIO
    '*****************************************************************

    'Titolo
    scr.TitoloApri(IScrittore.LivelloTitolo.Livello1)
    scr.InserisciTesto("Relazione di calcolo per la prova penetrometrica statica (C.P.T.)")
    scr.TitoloChiudi()

    'Paragrafo in apertura della relazione
    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)

    'Data e luogo dell'indagine
    scr.InserisciTesto("In data ")
    ' ToLongDateString formats the survey date with the current culture. The weekday and month
    ' names and their order therefore follow the regional settings of the machine that produces
    ' the report.
    scr.InserisciTesto(gs_dataes.ToLongDateString)
    scr.InserisciTesto(", in località ")
    ' The place, client and contractor strings are inserted verbatim between fixed phrases.
    ' Nothing checks for empty values, so an empty field produces a sentence with nothing between
    ' the surrounding words.
    scr.InserisciTesto(gs_luoges)
    scr.InserisciTesto(", per conto del committente ")
    scr.InserisciTesto(gs_nomcom)
    scr.InserisciTesto(", l'impresa ")
    scr.InserisciTesto(gs_nomimp)
    scr.InserisciTesto(" ha condotto un’indagine geologica sui terreni, al fine di valutare gli aspetti geologici e geomorfologici che caratterizzano l’area oggetto d’intervento.")

    'Chiude il paragrafo
    scr.ParagrafoChiudi()

    'Paragrafo con la descrizione del sondaggio
    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("Il campionatore utilizzato per eseguire il sondaggio ha caratteristiche rappresentate dal ")
    ' The figure number is written as literal text. It has to match the literal caption placed
    ' under the sampler image a few lines below.
    scr.InserisciTesto("modello in Figura 1.1")

    'CHiude il paragrafo
    scr.ParagrafoChiudi()


    'Salva immagine campionatore su file gif
    NomeFile = scr.NomeFile & "CPT.gif"
    ' CPTimmagine supplies the sampler picture as an Image. It is saved under the "CPT.gif" suffix
    ' and then embedded, and the same variable is reused later for the classification charts.
    immagine1 = CPTimmagine()
    immagine1.Save(NomeFile)

    'Inserisce immagine campionatore nella relazione
    scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
    scr.InserisciImmagine(NomeFile)
    scr.ParagrafoChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
    ' The caption is built from concatenated literals and gives the same text as one literal. An
    ' empty paragraph follows it to separate the figure from the next title.
    scr.InserisciTesto("Figura 1.1: Campionatore per la prova Cone Penetration Test (" & _
                       "C.P.T." & _
                       ").")
    scr.ParagrafoChiudi()

    'paragrafo vuoto
    scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
    ' An empty paragraph serves as vertical spacing. The many pairs of empty justified paragraphs
    ' later in the report, around tables and charts, do the same job.
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    '***********************************************************************
    '       STRATIGRAFIA
    '***********************************************************************

    'Titolo
    scr.TitoloApri(IScrittore.LivelloTitolo.Livello2)
    scr.InserisciTesto("Stratigrafia")
    scr.TitoloChiudi()

    'inserisce paragrafo
    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("La stratigrafia del sito è caratterizzata da ")
    ' gs_nrostr is printed in the sentence and also bounds the loop that writes one row per
    ' stratum. The count stated in the text therefore matches the number of table rows.
    scr.InserisciTesto(gs_nrostr.ToString)
    scr.InserisciTesto(" strati aventi le litologie raffigurate nelle immagini sottostanti (Figura 1.2 e Tabella 1.1).")

    'conclude paragrafo
    scr.ParagrafoChiudi()


    'salva immagine principale  su disco
    NomeFile = scr.NomeFile & "_img1.jpg"
    ' The main stratigraphy drawing is saved with only a file name, unlike the other drawings in
    ' the report, which receive two size arguments.
    ModuloDisegna.SalvaImmaginePrincipale(NomeFile)

    'inserisce immagine principale
    scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
    scr.InserisciImmagine(NomeFile)
    scr.ParagrafoChiudi()

    'inserisce nome e numero immagine
    scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
    scr.InserisciTesto("Figura 1.2: Stratigrafia del sito.")
    scr.ParagrafoChiudi()


    'Imposta tabella
    scr.TabellaApri(1, 80, IScrittore.Allineamento.Centrato)

    'Riga titoli
    scr.TabellaApriRiga()

    ' The header row has four cells: elevation, lithology, unit weight and OCR. Each data row
    ' below opens exactly four cells in the same order, so adding or removing a column means
    ' changing both places together.
    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
    Testo.Resetta()
    Testo.Colore = Color.Red
    ' Colour and bold stay on Testo for the next header cells, which reuse it without resetting
    ' until the font change for the gamma symbol.
    Testo.Stile = IScrittore.StileTesto.Grassetto
    scr.InserisciTesto("Quote [m]", Testo)
    scr.TabellaChiudiCella()


    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
    scr.InserisciTesto("Descrizione litologica", Testo)
    scr.TabellaChiudiCella()


    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
    ' Switching to the Symbol font makes the letter g display as the Greek gamma. The font has to
    ' be cleared before the unit label that follows, which is why Resetta is called next and
    ' colour and style are set again.
    Testo.NomeFont = "Symbol"
    scr.InserisciTesto("" & _
                   "g" & _
                   "", Testo)
    ' Resetta clears the font and also the colour and bold. Those two are therefore reapplied at
    ' once, so that the unit label and the OCR header keep the same look as the other header
    ' cells.
    Testo.Resetta()
    Testo.Colore = Color.Red
    Testo.Stile = IScrittore.StileTesto.Grassetto
    ' The leading space separates the gamma from umis_pesv_scritta. That label describes the unit
    ' produced by umis_pesv_moltipl, the multiplier applied to every unit-weight cell in the rows.
    scr.InserisciTesto(" " & _
                       umis_pesv_scritta, Testo)
    scr.TabellaChiudiCella()


    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
    scr.InserisciTesto("OCR", Testo)
    scr.TabellaChiudiCella()

    scr.TabellaChiudiRiga()

    ' Writes one row per stratum, for indexes 0 to gs_nrostr-1. With zero strata the loop body
    ' never runs and the table keeps only its header row. gs_quosup, gs_litolo, gs_gamma and
    ' gs_OCR must each hold at least gs_nrostr entries.
    For i = 0 To gs_nrostr - 1

        'Crea una riga
        scr.TabellaApriRiga()

        'inserisce la cella con la quota superiore dello strato
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        ' Only the upper elevation of each stratum is shown. N2 gives two decimals with the
        ' current culture's separators, including thousands grouping for large values.
        scr.InserisciTesto(String.Format("{0:N2}", gs_quosup(i)))
        scr.TabellaChiudiCella()

        'inserisce la cella con la descrizione litologica
        scr.TabellaApriCella()
        ' This cell is opened without an alignment argument, so the lithology text uses the
        ' writer's default alignment while the numeric cells around it are centred.
        scr.InserisciTesto(gs_litolo(i))
        scr.TabellaChiudiCella()


        'inserisce la cella con il valore del peso di volume saturo
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        ' The stored unit weight is multiplied by umis_pesv_moltipl before printing with four
        ' decimals. For example, a stored 1.9 with a multiplier of 10 prints as 19.0000.
        scr.InserisciTesto(String.Format("{0:N4}", gs_gamma(i) * umis_pesv_moltipl))
        scr.TabellaChiudiCella()

        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto(String.Format("{0:N2}", gs_OCR(i)))
        scr.TabellaChiudiCella()

        scr.TabellaChiudiRiga()

    Next

    'Chiude la tabella
    scr.TabellaChiudi()

    'Didascalia della tabella
    scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
    ' The first table is numbered explicitly. Every later caption derives its number from this
    ' counter.
    Nrotabella = 1
    scr.InserisciTesto("Tabella 1.1: Stratigrafia del sito.")
    scr.ParagrafoChiudi()


    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("La tabella seguente riporta l'andamento della tensione totale")
    ' Effective stress and pore pressure are mentioned only when gs_numfal is positive. The same
    ' test adds the two matching columns to the table, so the sentence and the table agree.
    If gs_numfal > 0 Then
        scr.InserisciTesto(", della tensione efficace e della pressione idrostatica")
    End If
    scr.InserisciTesto(".")
    scr.ParagrafoChiudi()


    ' The same water-table test picks the table's second argument: 50 for the four-column version
    ' and 25 for the two-column one.
    If gs_numfal > 0 Then
        num_col_umidita = 50
    Else
        num_col_umidita = 25
    End If

    'Imposta tabella
    scr.TabellaApri(1, num_col_umidita, IScrittore.Allineamento.Centrato)

    'Riga titoli
    scr.TabellaApriRiga()

    'Inserisce dati quote
    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
    Testo.Resetta()
    Testo.Colore = Color.Red
    Testo.Stile = IScrittore.StileTesto.Grassetto
    scr.InserisciTesto("Quote [m]", Testo)
    scr.TabellaChiudiCella()

    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
    ' Stress headers carry umis_tens_scritta. It is the label paired with umis_tens_moltkPa, the
    ' multiplier applied to every stress cell in the rows.
    scr.InserisciTesto("Tensione totale " & umis_tens_scritta, Testo)
    scr.TabellaChiudiCella()

    'Inserisce dati tensione efficace e pressione neutra
    If gs_numfal > 0 Then

        ' The two extra header cells depend on gs_numfal > 0, the same condition that adds the two
        ' extra cells in each row. Header and rows therefore always have the same number of
        ' columns.
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        Testo.Resetta()
        Testo.Colore = Color.Red
        Testo.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("Tensione efficace " & umis_tens_scritta, Testo)
        scr.TabellaChiudiCella()

        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        Testo.Resetta()
        Testo.Colore = Color.Red
        Testo.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("Pressione neutra " & umis_tens_scritta, Testo)
        scr.TabellaChiudiCella()

    End If
    scr.TabellaChiudiRiga()

    'inserisce la tabella con l'andamento delle pressioni
    For i = 0 To gs_numris - 1

        'Crea una riga
        scr.TabellaApriRiga()

        'inserisce la cella con la quote y
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        ' One row per calculation depth in gs_risz, for indexes 0 to gs_numris-1. The same depth
        ' list and count drive every results table that follows, so all of them have the same
        ' number of rows.
        scr.InserisciTesto(String.Format("{0:N2}", gs_risz(i)))
        scr.TabellaChiudiCella()

        'Inserisce dati tensione totale
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        ' CalcTensTot is evaluated at the row's depth, multiplied by umis_tens_moltkPa and printed
        ' with three decimals. For example, a result of 36 with a multiplier of 1 prints as
        ' 36.000.
        stampa = CalcTensTot(gs_risz(i)) * umis_tens_moltkPa
        scr.InserisciTesto(String.Format("{0:N3}", stampa))
        scr.TabellaChiudiCella()

        'Inserisce dati tensione efficace e pressione neutra
        If gs_numfal > 0 Then

            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            ' CalcTensEff and CalcPressNeutra are evaluated at the same depth and scaled by the
            ' same multiplier, so all three stress columns share the unit named in the header.
            stampa = CalcTensEff(gs_risz(i)) * umis_tens_moltkPa
            scr.InserisciTesto(String.Format("{0:N3}", stampa))
            scr.TabellaChiudiCella()

            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            stampa = CalcPressNeutra(gs_risz(i)) * umis_tens_moltkPa
            scr.InserisciTesto(String.Format("{0:N3}", stampa))
            scr.TabellaChiudiCella()

        End If
        scr.TabellaChiudiRiga()

    Next



    'Chiude la tabella
    scr.TabellaChiudi()

    'Didascalia della tabella
    scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
    ' The counter was set to 1 after the strata table, so this caption is always Tabella 1.2.
    Nrotabella = Nrotabella + 1
    scr.InserisciTesto("Tabella 1." & Nrotabella & ": Andamento pressioni.")
    scr.ParagrafoChiudi()

    'paragrafo vuoto
    scr.ParagrafoApri()
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    ' Branches on the number of water tables. Zero gives one sentence, exactly one gives a
    ' sentence built from index 0, and more than one gives a table. A negative count matches none
    ' of the branches and writes nothing here.
    If gs_numfal = 0 Then

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("Nella stratigrafia non sono presenti falde.")
        scr.ParagrafoChiudi()

    ElseIf gs_numfal = 1 Then

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("E' presente una falda tra la quota ")
        ' Both limits of the single water table are formatted in one string, each with two
        ' decimals, so the unit "m" stays next to each number.
        scr.InserisciTesto(String.Format("{0:N2} m e la quota {1:N2} m.", gs_ysfald(0), gs_yifald(0)))
        scr.ParagrafoChiudi()

        ' A piezometer elevation of exactly 0 means "no piezometer" here. A zero value in
        ' gs_zpiez(0) suppresses the whole paragraph, gs_hpiez(0) included.
        If gs_zpiez(0) <> 0 Then
            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("E' presente un piezometro alla quota ")
            scr.InserisciTesto(String.Format("{0:N2} m e rivela un'altezza dell'acqua {1:N2} m.", gs_zpiez(0), gs_hpiez(0)))
            scr.ParagrafoChiudi()
        End If

    ElseIf gs_numfal > 1 Then

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("Nella seguente tabella sono indicate le caratteristiche delle ")
        ' The count printed here is the same gs_numfal that bounds the table loop below, so the
        ' sentence and the table rows agree.
        scr.InserisciTesto(gs_numfal.ToString)
        scr.InserisciTesto(" falde presenti.")
        scr.ParagrafoChiudi()

        'Imposta tabella
        scr.TabellaApri(1, 80, IScrittore.Allineamento.Centrato)

        'Riga titoli
        scr.TabellaApriRiga()

        'Inserisce dati quote superiore e inferiore
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        ' The water-table table has four fixed columns: upper elevation, lower elevation,
        ' piezometer elevation and piezometer water height. No flag changes this layout.
        Testo.Resetta()
        Testo.Colore = Color.Red
        Testo.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("Quota sup. [m]", Testo)
        scr.TabellaChiudiCella()

        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Quota inf. [m]", Testo)
        scr.TabellaChiudiCella()

        'Inserisce dati piezometri
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Quota piez. [m]", Testo)
        scr.TabellaChiudiCella()

        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Altezza piez. [m]", Testo)
        scr.TabellaChiudiCella()

        scr.TabellaChiudiRiga()

        'inserisce la tabella con falde e piezometri
        For i = 0 To gs_numfal - 1

            'Crea una riga
            scr.TabellaApriRiga()

            'Inserisce falde quota superiore e inferiore
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N2}", gs_ysfald(i)))
            scr.TabellaChiudiCella()

            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N2}", gs_yifald(i)))
            scr.TabellaChiudiCella()


            'Inserisce piezometri quota e altezza sul livello
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            ' The zero rule from the single-water-table case applies per row. When gs_zpiez(i) is
            ' 0, both piezometer cells show a dash and gs_hpiez(i) is not printed, but the row
            ' still has four cells.
            If gs_zpiez(i) <> 0 Then
                scr.InserisciTesto(String.Format("{0:N2}", gs_zpiez(i)))
            Else
                scr.InserisciTesto("-")
            End If
            scr.TabellaChiudiCella()

            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            If gs_zpiez(i) <> 0 Then
                scr.InserisciTesto(String.Format("{0:N2}", gs_hpiez(i)))
            Else
                scr.InserisciTesto("-")
            End If
            scr.TabellaChiudiCella()

            scr.TabellaChiudiRiga()

        Next

        'Chiude la tabella
        scr.TabellaChiudi()

        'Didascalia della tabella
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        ' Only this branch uses up a table number. With two or more water tables the data table
        ' below becomes Tabella 1.4; otherwise it is Tabella 1.3.
        Nrotabella = Nrotabella + 1
        scr.InserisciTesto("Tabella 1." & Nrotabella & ": Falde e piezometri installati.")
        scr.ParagrafoChiudi()

    End If

    '***********************************************************************
    '       DATI PROVA
    '***********************************************************************

    'Titolo
    scr.TitoloApri(IScrittore.LivelloTitolo.Livello2)
    scr.InserisciTesto("Dati prova")
    scr.TitoloChiudi()

    'Paragrafo dati prova
    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("L'operatore ")
    ' The operator name is inserted as stored, between fixed phrases that describe the test
    ' procedure.
    scr.InserisciTesto(gs_nomope)
    scr.InserisciTesto(" ha infisso una punta nel terreno mediante batteria d'aste a velocità costante ")
    scr.InserisciTesto("misurando la resistenza alla penetrazione della massa conica, in particolare la resistenza ")
    scr.InserisciTesto("alla punta qc e la resistenza laterale fs.")
    'Chiude il paragrafo
    scr.ParagrafoChiudi()

    'Secondo paragrafo dati prova
    scr.ParagrafoApri()
    scr.InserisciTesto("La prova")
    ' The test is called standard only when gs_areapu, gs_aperpu and gs_veloc equal exactly the
    ' three numbers that the list below prints. Any other value, even a close non-integer, inserts
    ' "non". The list always prints the reference values, not the stored ones.
    If gs_areapu = 10 And gs_aperpu = 60 And gs_veloc = 20 Then
        scr.InserisciTesto(" ")
    Else
        scr.InserisciTesto(" non ")
    End If
    scr.InserisciTesto("è stata eseguita secondo gli standard previsti:")
    'Chiude il paragrafo
    scr.ParagrafoChiudi()

    'stampa dei dati in elenco puntato
    scr.ElencoPuntatoApri()
    scr.ElencoPuntatoApriElemento()
    scr.InserisciTesto("Area punta: 10 cm2")
    scr.ElencoPuntatoChiudiElemento()
    scr.ElencoPuntatoApriElemento()
    scr.InserisciTesto("Apertura punta: 60°")
    scr.ElencoPuntatoChiudiElemento()
    scr.ElencoPuntatoApriElemento()
    scr.InserisciTesto("Velocità di penetrazione: 20 mm/s")
    scr.ElencoPuntatoChiudiElemento()
    scr.ElencoPuntatoChiudi()

    scr.ParagrafoApri()
    scr.InserisciTesto("Il passo di prova è: ")
    ' gs_pasprv is converted with ToString, using the default culture format with no fixed number
    ' of decimals, unlike the N2 figures elsewhere.
    scr.InserisciTesto(gs_pasprv.ToString)
    scr.InserisciTesto(" m.")
    scr.ParagrafoChiudi()

    'Stampa del tipo di penetrometro
    scr.ParagrafoApri()
    scr.InserisciTesto("Il tipo di penetrometro che è stato utilizzato per eseguire il sondaggio è ")
    ' Three penetrometer types are recognised. A value matching none of them leaves the sentence
    ' ending after "è " with no description.
    If gs_punstru = TipoPenetrometroCPT.meccan Then
        scr.InserisciTesto("meccanico.")
    ElseIf gs_punstru = TipoPenetrometroCPT.elettr Then
        scr.InserisciTesto("a punta elettrica.")
    ElseIf gs_punstru = TipoPenetrometroCPT.piezoc Then
        ' The piezocone sentence ends with a colon because the three filter positions follow as a
        ' bulleted list under the same type test.
        scr.InserisciTesto("statico con annessa la misura di pressioni interstiziali. Nel piezocono la ")
        scr.InserisciTesto("pressione interstiziale è misurata mediante un elemento poroso, chiamato filtro e situato:")
    End If
    'Chiude il paragrafo
    scr.ParagrafoChiudi()

    If gs_punstru = TipoPenetrometroCPT.piezoc Then
        'stampa dei dati in elenco puntato
        scr.ElencoPuntatoApri()
        scr.ElencoPuntatoApriElemento()
        scr.InserisciTesto("sul vertice della parte conica (u1);")
        scr.ElencoPuntatoChiudiElemento()
        scr.ElencoPuntatoApriElemento()
        scr.InserisciTesto("alla base del cono (u2);")
        scr.ElencoPuntatoChiudiElemento()
        scr.ElencoPuntatoApriElemento()
        scr.InserisciTesto("dietro al manicotto (u3).")
        scr.ElencoPuntatoChiudiElemento()
        scr.ElencoPuntatoChiudi()
    End If

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("Sono stati eseguiti ")
    ' The reading count gs_numcpt is stated here and also bounds the loops of the data table and
    ' of the classification table.
    scr.InserisciTesto(gs_numcpt.ToString)
    scr.InserisciTesto(" sondaggi nel terreno, i cui risultati, relativi alla resistenza alla punta qc")
    ' Mechanical and electric tips mention only qc and fs. Any other type, the piezocone included,
    ' also mentions pore pressures, which matches the six-column else branch of the table below.
    If gs_punstru = TipoPenetrometroCPT.elettr Or gs_punstru = TipoPenetrometroCPT.meccan Then
        scr.InserisciTesto(" ed alla resistenza laterale fs, ")
    Else
        scr.InserisciTesto(", alla resistenza laterale fs ed alle pressioni interstiziali, ")
    End If
    scr.InserisciTesto("sono riportati nella tabella sottostante ")
    ' The counter is incremented before the table is built, because this paragraph cites the
    ' table's number. The caption after the table reuses the same value without incrementing it
    ' again.
    Nrotabella = Nrotabella + 1
    scr.InserisciTesto("(Tabella 1." & Nrotabella & ").")
    'chiude il paragrafo
    scr.ParagrafoChiudi()

    Dim num_col_fs As Integer
    ' Mechanical and electric readings give a table of two or three columns, depending on
    ' gs_cpt_attfs. Every other type falls into the Else branch, which has six columns including
    ' u1, u2 and u3.
    If gs_punstru = TipoPenetrometroCPT.meccan Or gs_punstru = TipoPenetrometroCPT.elettr Then
        ' The second table argument is 30 for the two-column table without fs and 50 when the fs
        ' column is added.
        If Not gs_cpt_attfs Then
            num_col_fs = 30
        Else
            num_col_fs = 50
        End If

        'Imposta tabella
        scr.TabellaApri(1, num_col_fs, IScrittore.Allineamento.Centrato)

        'Riga titoli
        scr.TabellaApriRiga()

        'Quota
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        Testo.Resetta()
        Testo.Colore = Color.Red
        Testo.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("Quota [m]", Testo)
        scr.TabellaChiudiCella()

        'qc
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("qc " + umis_tens_scritta, Testo)
        scr.TabellaChiudiCella()


        'fs
        If gs_cpt_attfs Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("fs " + umis_tens_scritta, Testo)
            scr.TabellaChiudiCella()
        End If

        scr.TabellaChiudiRiga()

        'inserisce la tabella con i dati del sondaggio
        For i = 0 To gs_numcpt - 1

            'Crea una riga
            scr.TabellaApriRiga()

            'Inserisce quota
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N2}", gs_zcpt(i)))
            scr.TabellaChiudiCella()

            'Inserisce qc
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            ' qc and fs are multiplied by umis_tens_moltMPa and printed with four decimals. The
            ' classification table later prints the same arrays without this multiplier.
            scr.InserisciTesto(String.Format("{0:N4}", gs_qc(i) * umis_tens_moltMPa))
            scr.TabellaChiudiCella()


            'INserisce fs
            If gs_cpt_attfs = True Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto(String.Format("{0:N4}", gs_fs(i) * umis_tens_moltMPa))
                scr.TabellaChiudiCella()
            End If

            scr.TabellaChiudiRiga()

        Next

        'Chiude la tabella
        scr.TabellaChiudi()


    Else

        'Imposta tabella
        scr.TabellaApri(1, 80, IScrittore.Allineamento.Centrato)

        'Riga titoli
        scr.TabellaApriRiga()

        'Quota
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        ' The six-column header for the piezocone has no flag checks. fs is shown even when
        ' gs_cpt_attfs is off, and all three pore pressures are always shown.
        Testo.Resetta()
        Testo.Colore = Color.Red
        Testo.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("Quota [m]", Testo)
        scr.TabellaChiudiCella()

        'qc
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("qc " + umis_tens_scritta, Testo)
        scr.TabellaChiudiCella()

        'fs
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("fs " + umis_tens_scritta, Testo)
        scr.TabellaChiudiCella()

        'u1
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("u1 " + umis_tens_scritta, Testo)
        scr.TabellaChiudiCella()

        'u2
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("u2 " + umis_tens_scritta, Testo)
        scr.TabellaChiudiCella()

        'u3
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("u3 " + umis_tens_scritta, Testo)
        scr.TabellaChiudiCella()

        scr.TabellaChiudiRiga()

        'inserisce la tabella con i dati del sondaggio
        For i = 0 To gs_numcpt - 1

            'Crea una riga
            scr.TabellaApriRiga()

            'Inserisce quota
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N2}", gs_zcpt(i)))
            scr.TabellaChiudiCella()

            'Inserisce qc
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            ' In this branch every value, qc and fs included, is printed with two decimals rather
            ' than the four used in the mechanical and electric table.
            scr.InserisciTesto(String.Format("{0:N2}", gs_qc(i) * umis_tens_moltMPa))
            scr.TabellaChiudiCella()

            'INserisce fs
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N2}", gs_fs(i) * umis_tens_moltMPa))
            scr.TabellaChiudiCella()

            'Inserisce u1
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            ' Pore pressures are scaled with umis_tens_moltMPa, the same multiplier as qc, so they
            ' appear in the unit named by umis_tens_scritta in the header.
            scr.InserisciTesto(String.Format("{0:N2}", gs_u1(i) * umis_tens_moltMPa))
            scr.TabellaChiudiCella()

            'Inserisce u2
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N2}", gs_u2(i) * umis_tens_moltMPa))
            scr.TabellaChiudiCella()

            'Inserisce u3
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N2}", gs_u3(i) * umis_tens_moltMPa))
            scr.TabellaChiudiCella()

            scr.TabellaChiudiRiga()

        Next

        'Chiude la tabella
        scr.TabellaChiudi()


    End If

    'Inserisce la didascalia della tabella
    scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
    ' The caption follows whichever table branch ran and reuses the number already incremented for
    ' the introductory sentence.
    scr.InserisciTesto("Tabella 1." & Nrotabella & ": dati del sondaggio.")
    scr.ParagrafoChiudi()

    'salva immagine su disco
    NomeFile = scr.NomeFile & "_imgCPT_qcfs.jpg"
    ' Only the first numeric argument depends on whether fs is plotted. The file name and the
    ' second argument are the same in both cases.
    If gs_cpt_attfs Then
        ModuloDisegna.SalvaDisegnoQcFs(NomeFile, 400, 900)
    Else
        ModuloDisegna.SalvaDisegnoQcFs(NomeFile, 300, 900)
    End If


    'inserisce immagine nella relazione
    scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
    scr.InserisciImmagine(NomeFile)
    scr.ParagrafoChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
    ' Figure numbers are literal text and are not counted like the table numbers, so they do not
    ' shift when optional parts are skipped.
    scr.InserisciTesto("Figura 1.3: andamento resistenza alla punta e laterale.")
    scr.ParagrafoChiudi()

    'immagine pressioni interstiziali
    If gs_punstru = TipoPenetrometroCPT.piezoc Then
        ' The pore-pressure paragraph, drawing and caption are written only for the piezocone.
        ' Other tips go straight to the results title.
        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("In particolare si riporta graficamente l'andamento delle pressioni interstiziali ")
        scr.InserisciTesto("u1, u2 e u3 in funzione della profondità (Figura 1.3).")
        scr.ParagrafoChiudi()

        'salva immagine su disco
        NomeFile = scr.NomeFile & "_imgCPTu.jpg"
        ' The drawing is saved under its own suffix, so it does not replace the qc/fs drawing that
        ' was just embedded.
        ModuloDisegna.SalvaDisegnoU(NomeFile, 600, 900)

        'inserisce immagine nella relazione
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        scr.InserisciImmagine(NomeFile)
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Figura 1.4: andamento pressioni interstiziali.")
        scr.ParagrafoChiudi()
    End If

    '***********************************************************************
    '       RISULTATI
    '***********************************************************************

    'Titolo
    scr.TitoloApri(IScrittore.LivelloTitolo.Livello2)
    scr.InserisciTesto("Risultati")
    scr.TitoloChiudi()

    'Paragrafo risultati
    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    ' Fixed introductory text for the results part. It does not depend on which calculation
    ' methods are enabled.
    scr.InserisciTesto("Le caratteristiche geotecniche dei terreni sono state determinate attraverso le correlazioni proposte da diversi autori (tra cui Terzaghi, Meyerhof, Lancellotta,…) a partire dalle caratteristiche stratigrafiche dei terreni.")
    scr.ParagrafoChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("Di seguito sono riportati i parametri del terreno ricavati dai calcoli eseguiti.")
    scr.ParagrafoChiudi()


    '*************************************************************************
    '       DENSITA' RELATIVA
    '*************************************************************************

    'Titolo densità relativa
    scr.TitoloApri(IScrittore.LivelloTitolo.Livello3)
    ' The sections for relative density, friction angle and the elastic, shear and constrained
    ' moduli are written with no condition. If none of a section's flags is set, its bulleted list
    ' is empty and its table keeps only the elevation column and, where the section has one, the
    ' mean column.
    scr.InserisciTesto("DENSITA' RELATIVA Dr")
    scr.TitoloChiudi()

    'Testo generico sulle formule
    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("La densità relativa è stata calcolata con:")
    scr.ParagrafoChiudi()

    scr.ElencoPuntatoApri()
    ' Each enabled method adds a bullet here, a header cell in the table and a value cell in every
    ' row, all under the same flag. These three places must stay in step, or the values shift
    ' under the wrong headers.
    If gs_cpt_dr_baldi Then
        scr.ElencoPuntatoApriElemento()
        scr.InserisciTesto("Baldi (1986)")
        scr.ElencoPuntatoChiudiElemento()
    End If
    If gs_cpt_dr_jamiol Then
        scr.ElencoPuntatoApriElemento()
        scr.InserisciTesto("Jamiolkoski (1985)")
        scr.ElencoPuntatoChiudiElemento()
    End If
    If gs_cpt_dr_harman Then
        scr.ElencoPuntatoApriElemento()
        scr.InserisciTesto("Harman")
        scr.ElencoPuntatoChiudiElemento()
    End If
    If gs_cpt_dr_schmer Then
        scr.ElencoPuntatoApriElemento()
        scr.InserisciTesto("Schmertmann")
        scr.ElencoPuntatoChiudiElemento()
    End If
    If gs_cpt_dr_lancel Then
        scr.ElencoPuntatoApriElemento()
        scr.InserisciTesto("Lancellotta (1983)")
        scr.ElencoPuntatoChiudiElemento()
    End If
    scr.ElencoPuntatoChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    'Imposta tabella
    scr.TabellaApri(1, 80, IScrittore.Allineamento.Centrato)

    'Riga titoli
    scr.TabellaApriRiga()

    'Riga sigini unità di misura
    scr.TabellaApriCella(7, IScrittore.Allineamento.Centrato)
    ' The title cell is opened with 7, which equals the largest number of cells a row below can
    ' have: elevation, five methods and the mean.
    Testo.Resetta()
    Testo.Colore = Color.Red
    Testo.Stile = IScrittore.StileTesto.Grassetto
    scr.InserisciTesto("DENSITA' RELATIVA [%]", Testo)
    scr.TabellaChiudiCella()


    scr.TabellaApriRiga()


    'Inserisce dati quote
    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
    Testo.Resetta()
    Testo.Colore = Color.Red
    Testo.Stile = IScrittore.StileTesto.Grassetto
    scr.InserisciTesto("Quota [m]", Testo)
    scr.TabellaChiudiCella()

    If gs_cpt_dr_baldi Then
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Baldi", Testo)
        scr.TabellaChiudiCella()
    End If

    If gs_cpt_dr_jamiol Then
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Jamiolkoski", Testo)
        scr.TabellaChiudiCella()
    End If

    If gs_cpt_dr_harman Then
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Harman", Testo)
        scr.TabellaChiudiCella()
    End If

    If gs_cpt_dr_schmer Then
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Schmertmann", Testo)
        scr.TabellaChiudiCella()
    End If

    If gs_cpt_dr_lancel Then
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Lancellotta", Testo)
        scr.TabellaChiudiCella()
    End If

    'Media
    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
    scr.InserisciTesto("Media", Testo)
    scr.TabellaChiudiCella()


    scr.TabellaChiudiRiga()

    'inserisce le righe dei risultati
    For i = 0 To gs_numris - 1

        'Crea una riga
        scr.TabellaApriRiga()

        'inserisce la cella con la quote y
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        ' Each result array is read with the row index i of gs_risz. Every enabled result array
        ' therefore needs at least gs_numris entries.
        scr.InserisciTesto(String.Format("{0:N2}", gs_risz(i)))
        scr.TabellaChiudiCella()

        If gs_cpt_dr_baldi Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            ' N0 rounds relative density to a whole percent. For example, 63.6 prints as 64 and
            ' 63.4 as 63.
            scr.InserisciTesto(String.Format("{0:N0}", gs_riscpt_dr_baldi(i)))
            scr.TabellaChiudiCella()
        End If

        If gs_cpt_dr_jamiol Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N0}", gs_riscpt_dr_jamiol(i)))
            scr.TabellaChiudiCella()
        End If

        If gs_cpt_dr_harman Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N0}", gs_riscpt_dr_harman(i)))
            scr.TabellaChiudiCella()
        End If

        If gs_cpt_dr_schmer Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N0}", gs_riscpt_dr_schmer(i)))
            scr.TabellaChiudiCella()
        End If

        If gs_cpt_dr_lancel Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N0}", gs_riscpt_dr_lancel(i)))
            scr.TabellaChiudiCella()
        End If

        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        ' The mean column is printed whatever flags are set, with values read from
        ' gs_riscpt_dr_medio for the same row.
        scr.InserisciTesto(String.Format("{0:N0}", gs_riscpt_dr_medio(i)))
        scr.TabellaChiudiCella()

        scr.TabellaChiudiRiga()

    Next

    'Chiude la tabella
    scr.TabellaChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    'salva immagine su disco
    NomeFile = scr.NomeFile & "_imgDrCPT.jpg"
    ' The chart is saved and embedded between the table and its caption. In the output, "Tabella
    ' 1.N" therefore appears under the chart rather than directly under the table.
    ModuloDisegna.SalvaDisegnoCptDr(NomeFile, 600, 900)

    'inserisce immagine nella relazione
    scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
    scr.InserisciImmagine(NomeFile)
    scr.ParagrafoChiudi()

    'Inserisce la didascalia della tabella
    Nrotabella = Nrotabella + 1
    scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
    ' The counter is incremented just before the caption, so relative density takes the next
    ' number after the data table.
    scr.InserisciTesto("Tabella 1." & Nrotabella & ": risultati del calcolo per la Densità relativa.")
    scr.ParagrafoChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    '***************************************************************************************
    '   ANGOLO DI RESISTENZA AL TAGLIO
    '***************************************************************************************

    'Titolo
    scr.TitoloApri(IScrittore.LivelloTitolo.Livello3)
    scr.InserisciTesto("ANGOLO DI RESISTENZA AL TAGLIO Fi")
    scr.TitoloChiudi()

    'Testo generico sulle formule
    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("L'angolo di resistenza al taglio è stato calcolato con:")
    scr.ParagrafoChiudi()

    scr.ElencoPuntatoApri()
    ' The seven friction-angle methods share one bulleted list but are split across two tables.
    ' The first four flags feed the first table, and the last three, together with the mean, feed
    ' the second.
    If gs_cpt_fi_kleven Then
        scr.ElencoPuntatoApriElemento()
        scr.InserisciTesto("Kleven (1986)")
        scr.ElencoPuntatoChiudiElemento()
    End If
    If gs_cpt_fi_schmert Then
        scr.ElencoPuntatoApriElemento()
        scr.InserisciTesto("Schmertmann (1978)")
        scr.ElencoPuntatoChiudiElemento()
    End If
    If gs_cpt_fi_robcam Then
        scr.ElencoPuntatoApriElemento()
        scr.InserisciTesto("Roberson e Campanella (1983)")
        scr.ElencoPuntatoChiudiElemento()
    End If
    If gs_cpt_fi_durmit Then
        scr.ElencoPuntatoApriElemento()
        scr.InserisciTesto("Durgunouglu e Mitchell")
        scr.ElencoPuntatoChiudiElemento()
    End If
    If gs_cpt_fi_caquot Then
        scr.ElencoPuntatoApriElemento()
        scr.InserisciTesto("Caquot")
        scr.ElencoPuntatoChiudiElemento()
    End If
    If gs_cpt_fi_koppej Then
        scr.ElencoPuntatoApriElemento()
        scr.InserisciTesto("Koppejan")
        scr.ElencoPuntatoChiudiElemento()
    End If
    If gs_cpt_fi_debeer Then
        scr.ElencoPuntatoApriElemento()
        scr.InserisciTesto("De Beer")
        scr.ElencoPuntatoChiudiElemento()
    End If
    scr.ElencoPuntatoChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    'Imposta tabella
    scr.TabellaApri(1, 60, IScrittore.Allineamento.Centrato)

    'Riga titoli
    scr.TabellaApriRiga()

    'Riga sigini unità di misura
    scr.TabellaApriCella(5, IScrittore.Allineamento.Centrato)
    ' The title cell is opened with 5, which equals elevation plus the four methods of this first
    ' table. This table has no mean column.
    Testo.Resetta()
    Testo.Colore = Color.Red
    Testo.Stile = IScrittore.StileTesto.Grassetto
    scr.InserisciTesto("ANGOLO DI RESITENZA AL TAGLIO [°] - Tabella 1 -", Testo)
    scr.TabellaChiudiCella()

    scr.TabellaApriRiga()

    'Inserisce dati quote
    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
    Testo.Resetta()
    Testo.Colore = Color.Red
    Testo.Stile = IScrittore.StileTesto.Grassetto
    scr.InserisciTesto("Quota [m]", Testo)
    scr.TabellaChiudiCella()

    If gs_cpt_fi_kleven Then
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Kleven", Testo)
        scr.TabellaChiudiCella()
    End If

    If gs_cpt_fi_schmert Then
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Schmertmann", Testo)
        scr.TabellaChiudiCella()
    End If

    If gs_cpt_fi_robcam Then
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Robertson & Campanella", Testo)
        scr.TabellaChiudiCella()
    End If

    If gs_cpt_fi_durmit Then
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Durgunouglu & Mitchell", Testo)
        scr.TabellaChiudiCella()
    End If


    scr.TabellaChiudiRiga()

    'inserisce le righe dei risultati
    For i = 0 To gs_numris - 1

        'Crea una riga
        scr.TabellaApriRiga()

        'inserisce la cella con la quote y
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto(String.Format("{0:N2}", gs_risz(i)))
        scr.TabellaChiudiCella()

        If gs_cpt_fi_kleven Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            ' Friction angles are printed as whole degrees with N0; for example, 32.5 prints as 33
            ' because .NET format strings round midpoints away from zero.
            scr.InserisciTesto(String.Format("{0:N0}", gs_riscpt_fi_kleven(i)))
            scr.TabellaChiudiCella()
        End If

        If gs_cpt_fi_schmert Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N0}", gs_riscpt_fi_schmert(i)))
            scr.TabellaChiudiCella()
        End If

        If gs_cpt_fi_robcam Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N0}", gs_riscpt_fi_robcam(i)))
            scr.TabellaChiudiCella()
        End If

        If gs_cpt_fi_durmit Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N0}", gs_riscpt_fi_durmit(i)))
            scr.TabellaChiudiCella()
        End If

        scr.TabellaChiudiRiga()

    Next

    'Chiude la tabella
    scr.TabellaChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    'Imposta tabella
    scr.TabellaApri(1, 60, IScrittore.Allineamento.Centrato)

    'Riga titoli
    scr.TabellaApriRiga()

    'Riga sigini unità di misura
    scr.TabellaApriCella(5, IScrittore.Allineamento.Centrato)
    ' In the second friction-angle table, the span of 5 counts elevation, three methods and the
    ' mean.
    Testo.Resetta()
    Testo.Colore = Color.Red
    Testo.Stile = IScrittore.StileTesto.Grassetto
    scr.InserisciTesto("ANGOLO DI RESITENZA AL TAGLIO [°] - Tabella 2 -", Testo)
    scr.TabellaChiudiCella()

    scr.TabellaApriRiga()

    'Inserisce dati quote
    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
    Testo.Resetta()
    Testo.Colore = Color.Red
    Testo.Stile = IScrittore.StileTesto.Grassetto
    scr.InserisciTesto("Quota [m]", Testo)
    scr.TabellaChiudiCella()

    If gs_cpt_fi_caquot Then
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Caquot", Testo)
        scr.TabellaChiudiCella()
    End If

    If gs_cpt_fi_koppej Then
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Koppejan", Testo)
        scr.TabellaChiudiCella()
    End If

    If gs_cpt_fi_debeer Then
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("De Beer", Testo)
        scr.TabellaChiudiCella()
    End If

    'Media
    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
    scr.InserisciTesto("Media", Testo)
    scr.TabellaChiudiCella()


    scr.TabellaChiudiRiga()

    'inserisce le righe dei risultati
    For i = 0 To gs_numris - 1

        'Crea una riga
        scr.TabellaApriRiga()

        'inserisce la cella con la quote y
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto(String.Format("{0:N2}", gs_risz(i)))
        scr.TabellaChiudiCella()

        If gs_cpt_fi_caquot Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N0}", gs_riscpt_fi_caquot(i)))
            scr.TabellaChiudiCella()
        End If

        If gs_cpt_fi_koppej Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N0}", gs_riscpt_fi_koppej(i)))
            scr.TabellaChiudiCella()
        End If

        If gs_cpt_fi_debeer Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N0}", gs_riscpt_fi_debeer(i)))
            scr.TabellaChiudiCella()
        End If


        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        ' The mean appears only in this second table. It is read from gs_riscpt_fi_medio for every
        ' depth, whichever of the seven flags are set.
        scr.InserisciTesto(String.Format("{0:N0}", gs_riscpt_fi_medio(i)))
        scr.TabellaChiudiCella()

        scr.TabellaChiudiRiga()

    Next

    'Chiude la tabella
    scr.TabellaChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    'salva immagine su disco
    NomeFile = scr.NomeFile & "_imgFiCPT.jpg"
    ' Both friction-angle tables share the single caption written after this chart, so together
    ' they use only one table number.
    ModuloDisegna.SalvaDisegnoCptFi(NomeFile, 650, 900)

    'inserisce immagine nella relazione
    scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
    scr.InserisciImmagine(NomeFile)
    scr.ParagrafoChiudi()

    'Inserisce la didascalia della tabella
    Nrotabella = Nrotabella + 1
    scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
    scr.InserisciTesto("Tabella 1." & Nrotabella & ": risultati del calcolo per l'Angolo di Resistenza al taglio.")
    scr.ParagrafoChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    '*************************************************************************
    '       MODULO ELASTICO
    '*************************************************************************

    'Titolo modulo elastico
    scr.TitoloApri(IScrittore.LivelloTitolo.Livello3)
    scr.InserisciTesto("MODULO ELASTICO E")
    scr.TitoloChiudi()

    'Testo generico sulle formule
    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("Il modulo elastico è stato calcolato con:")
    scr.ParagrafoChiudi()

    scr.ElencoPuntatoApri()
    If gs_cpt_E_schmert Then
        scr.ElencoPuntatoApriElemento()
        ' Four elastic-modulus methods may be listed. In the table, two of them show a range
        ' instead of a single value.
        scr.InserisciTesto("Schmertmann (1970, 1978)")
        scr.ElencoPuntatoChiudiElemento()
    End If
    If gs_cpt_E_jamiol Then
        scr.ElencoPuntatoApriElemento()
        scr.InserisciTesto("Jamiolkowski (1987)")
        scr.ElencoPuntatoChiudiElemento()
    End If
    If gs_cpt_E_debeer Then
        scr.ElencoPuntatoApriElemento()
        scr.InserisciTesto("De Beer (1965)")
        scr.ElencoPuntatoChiudiElemento()
    End If
    If gs_cpt_E_bowles Then
        scr.ElencoPuntatoApriElemento()
        scr.InserisciTesto("Bowles ()")
        scr.ElencoPuntatoChiudiElemento()
    End If
    scr.ElencoPuntatoChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    'Imposta tabella
    scr.TabellaApri(1, 60, IScrittore.Allineamento.Centrato)

    'Riga titoli
    scr.TabellaApriRiga()

    'Riga sigini unità di misura
    scr.TabellaApriCella(6, IScrittore.Allineamento.Centrato)
    ' The title cell is opened with 6, which equals elevation, four methods and the mean.
    Testo.Resetta()
    Testo.Colore = Color.Red
    Testo.Stile = IScrittore.StileTesto.Grassetto
    scr.InserisciTesto("MODULO ELASTICO " & umis_tens_scritta, Testo)
    scr.TabellaChiudiCella()


    scr.TabellaApriRiga()


    'Inserisce dati quote
    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
    Testo.Resetta()
    Testo.Colore = Color.Red
    Testo.Stile = IScrittore.StileTesto.Grassetto
    scr.InserisciTesto("Quota [m]", Testo)
    scr.TabellaChiudiCella()

    If gs_cpt_E_schmert Then
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Schmertmann", Testo)
        scr.TabellaChiudiCella()
    End If

    If gs_cpt_E_jamiol Then
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Jamiolkoski", Testo)
        scr.TabellaChiudiCella()
    End If

    If gs_cpt_E_debeer Then
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("De Beer", Testo)
        scr.TabellaChiudiCella()
    End If

    If gs_cpt_E_bowles Then
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Bowles", Testo)
        scr.TabellaChiudiCella()
    End If

    'Media
    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
    scr.InserisciTesto("Media", Testo)
    scr.TabellaChiudiCella()


    scr.TabellaChiudiRiga()

    'inserisce le righe dei risultati
    For i = 0 To gs_numris - 1

        'Crea una riga
        scr.TabellaApriRiga()

        'inserisce la cella con la quote y
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto(String.Format("{0:N2}", gs_risz(i)))
        scr.TabellaChiudiCella()

        If gs_cpt_E_schmert Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N2}", gs_riscpt_E_schmert(i)))
            scr.TabellaChiudiCella()
        End If

        If gs_cpt_E_jamiol Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            ' The gs_cpt_E_jamiol and gs_cpt_E_bowles cells print "min - max" from a pair of
            ' arrays, each value with two decimals. For example, 12.5 and 25 print as "12.50 -
            ' 25.00".
            scr.InserisciTesto(String.Format("{0:N2} - {1:N2}", gs_riscpt_Emin_jamiol(i), gs_riscpt_Emax_jamiol(i)))
            scr.TabellaChiudiCella()
        End If

        If gs_cpt_E_debeer Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N2}", gs_riscpt_E_debeer(i)))
            scr.TabellaChiudiCella()
        End If

        If gs_cpt_E_bowles Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N2} - {1:N2}", gs_riscpt_Emin_bowles(i), gs_riscpt_Emax_bowles(i)))
            scr.TabellaChiudiCella()
        End If

        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        ' The elastic-modulus mean keeps two decimals, unlike the means of the other moduli, which
        ' are rounded with N0.
        scr.InserisciTesto(String.Format("{0:N2}", gs_riscpt_E_medio(i)))
        scr.TabellaChiudiCella()

        scr.TabellaChiudiRiga()

    Next

    'Chiude la tabella
    scr.TabellaChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    'salva immagine su disco
    NomeFile = scr.NomeFile & "_imgECPT.jpg"
    ' The drawing is saved under its own suffix and embedded before the caption, in the same order
    ' as the other result sections.
    ModuloDisegna.SalvaDisegnoCptE(NomeFile, 650, 900)

    'inserisce immagine nella relazione
    scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
    scr.InserisciImmagine(NomeFile)
    scr.ParagrafoChiudi()

    'Inserisce la didascalia della tabella
    Nrotabella = Nrotabella + 1
    scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
    scr.InserisciTesto("Tabella 1." & Nrotabella & ": risultati del calcolo per il Modulo Elastico.")
    scr.ParagrafoChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    '*************************************************************************
    '       MODULO DI TAGLIO G
    '*************************************************************************

    'Titolo modulo di taglio
    scr.TitoloApri(IScrittore.LivelloTitolo.Livello3)
    scr.InserisciTesto("MODULO DI TAGLIO G")
    scr.TitoloChiudi()

    'Testo generico sulle formule
    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("Il modulo di taglio è stato calcolato con:")
    scr.ParagrafoChiudi()

    scr.ElencoPuntatoApri()
    ' Two shear-modulus methods may be listed. The table keeps a mean column even when neither
    ' method is enabled.
    If gs_cpt_G_mayrix Then
        scr.ElencoPuntatoApriElemento()
        scr.InserisciTesto("Mayne e Rix (1993)")
        scr.ElencoPuntatoChiudiElemento()
    End If
    If gs_cpt_G_imatom Then
        scr.ElencoPuntatoApriElemento()
        scr.InserisciTesto("Imai e Tomaichi (1990)")
        scr.ElencoPuntatoChiudiElemento()
    End If
    scr.ElencoPuntatoChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    'Imposta tabella
    scr.TabellaApri(1, 50, IScrittore.Allineamento.Centrato)

    'Riga titoli
    scr.TabellaApriRiga()

    'Riga sigini unità di misura
    scr.TabellaApriCella(4, IScrittore.Allineamento.Centrato)
    ' The title cell is opened with 4, which equals elevation, both methods and the mean.
    Testo.Resetta()
    Testo.Colore = Color.Red
    Testo.Stile = IScrittore.StileTesto.Grassetto
    scr.InserisciTesto("MODULO DI TAGLIO " & umis_tens_scritta, Testo)
    scr.TabellaChiudiCella()


    scr.TabellaApriRiga()


    'Inserisce dati quote
    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
    Testo.Resetta()
    Testo.Colore = Color.Red
    Testo.Stile = IScrittore.StileTesto.Grassetto
    scr.InserisciTesto("Quota [m]", Testo)
    scr.TabellaChiudiCella()

    If gs_cpt_G_mayrix Then
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Mayne & Rix", Testo)
        scr.TabellaChiudiCella()
    End If

    If gs_cpt_G_imatom Then
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Imai & Tomaichi", Testo)
        scr.TabellaChiudiCella()
    End If


    'Media
    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
    scr.InserisciTesto("Media", Testo)
    scr.TabellaChiudiCella()


    scr.TabellaChiudiRiga()

    'inserisce le righe dei risultati
    For i = 0 To gs_numris - 1

        'Crea una riga
        scr.TabellaApriRiga()

        'inserisce la cella con la quote y
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto(String.Format("{0:N2}", gs_risz(i)))
        scr.TabellaChiudiCella()

        If gs_cpt_G_mayrix Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            ' Shear-modulus values are rounded to integers by N0, so any value below 0.5 prints as
            ' 0.
            scr.InserisciTesto(String.Format("{0:N0}", gs_riscpt_G_mayrix(i)))
            scr.TabellaChiudiCella()
        End If

        If gs_cpt_G_imatom Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N0}", gs_riscpt_G_imatom(i)))
            scr.TabellaChiudiCella()
        End If

        'Media
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto(String.Format("{0:N0}", gs_riscpt_G_medio(i)))
        scr.TabellaChiudiCella()

        scr.TabellaChiudiRiga()

    Next

    'Chiude la tabella
    scr.TabellaChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    'salva immagine su disco
    NomeFile = scr.NomeFile & "_imgGCPT.jpg"
    ModuloDisegna.SalvaDisegnoCptG(NomeFile, 400, 900)

    'inserisce immagine nella relazione
    scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
    scr.InserisciImmagine(NomeFile)
    scr.ParagrafoChiudi()

    'Inserisce la didascalia della tabella
    Nrotabella = Nrotabella + 1
    scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
    scr.InserisciTesto("Tabella 1." & Nrotabella & ": risultati del calcolo per il Modulo di Taglio.")
    scr.ParagrafoChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    '*************************************************************************
    '       MODULO CONFINATO
    '*************************************************************************

    'Titolo modulo confinato
    scr.TitoloApri(IScrittore.LivelloTitolo.Livello3)
    scr.InserisciTesto("MODULO CONFINATO M")
    scr.TitoloChiudi()

    'Testo generico sulle formule
    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("Il modulo confinato è stato calcolato con:")
    scr.ParagrafoChiudi()

    scr.ElencoPuntatoApri()
    ' The constrained-modulus section follows the same pattern as the shear modulus: two optional
    ' methods plus a mean that is always present.
    If gs_cpt_M_mitgard Then
        scr.ElencoPuntatoApriElemento()
        scr.InserisciTesto("Mitchell e Gardner (1975)")
        scr.ElencoPuntatoChiudiElemento()
    End If
    If gs_cpt_M_lumnchri Then
        scr.ElencoPuntatoApriElemento()
        scr.InserisciTesto("Lumne e Christophersen (1983)")
        scr.ElencoPuntatoChiudiElemento()
    End If
    scr.ElencoPuntatoChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    'Imposta tabella
    scr.TabellaApri(1, 50, IScrittore.Allineamento.Centrato)

    'Riga titoli
    scr.TabellaApriRiga()

    'Riga sigini unità di misura
    scr.TabellaApriCella(4, IScrittore.Allineamento.Centrato)
    ' The span of 4 again equals elevation, two methods and the mean.
    Testo.Resetta()
    Testo.Colore = Color.Red
    Testo.Stile = IScrittore.StileTesto.Grassetto
    scr.InserisciTesto("MODULO CONFINATO " & umis_tens_scritta, Testo)
    scr.TabellaChiudiCella()


    scr.TabellaApriRiga()


    'Inserisce dati quote
    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
    Testo.Resetta()
    Testo.Colore = Color.Red
    Testo.Stile = IScrittore.StileTesto.Grassetto
    scr.InserisciTesto("Quota [m]", Testo)
    scr.TabellaChiudiCella()

    If gs_cpt_M_mitgard Then
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Mitchell & Gardner", Testo)
        scr.TabellaChiudiCella()
    End If

    If gs_cpt_M_lumnchri Then
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Lumne & Christophersen", Testo)
        scr.TabellaChiudiCella()
    End If


    'Media
    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
    scr.InserisciTesto("Media", Testo)
    scr.TabellaChiudiCella()

    scr.TabellaChiudiRiga()

    'inserisce le righe dei risultati
    For i = 0 To gs_numris - 1

        'Crea una riga
        scr.TabellaApriRiga()

        'inserisce la cella con la quote y
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto(String.Format("{0:N2}", gs_risz(i)))
        scr.TabellaChiudiCella()

        If gs_cpt_M_mitgard Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            ' Constrained-modulus values are printed as integers with N0, like the shear modulus.
            scr.InserisciTesto(String.Format("{0:N0}", gs_riscpt_M_mitgard(i)))
            scr.TabellaChiudiCella()
        End If

        If gs_cpt_M_lumnchri Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N0}", gs_riscpt_M_lumnchri(i)))
            scr.TabellaChiudiCella()
        End If

        'Media
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto(String.Format("{0:N0}", gs_riscpt_M_medio(i)))
        scr.TabellaChiudiCella()


        scr.TabellaChiudiRiga()

    Next

    'Chiude la tabella
    scr.TabellaChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    'salva immagine su disco
    NomeFile = scr.NomeFile & "_imgMCPT.jpg"
    ModuloDisegna.SalvaDisegnoCptM(NomeFile, 400, 900)

    'inserisce immagine nella relazione
    scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
    scr.InserisciImmagine(NomeFile)
    scr.ParagrafoChiudi()

    'Inserisce la didascalia della tabella
    Nrotabella = Nrotabella + 1
    scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
    scr.InserisciTesto("Tabella 1." & Nrotabella & ": risultati del calcolo per il Modulo Confinato.")
    scr.ParagrafoChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
    scr.InserisciTesto("")
    scr.ParagrafoChiudi()

    '*************************************************************************
    '       OCR
    '*************************************************************************
    If gs_punstru = TipoPenetrometroCPT.piezoc Then
        'Titolo grado di sovraconsolidazione
        scr.TitoloApri(IScrittore.LivelloTitolo.Livello3)
        ' The whole OCR section, table number included, exists only for the piezocone. For other
        ' tips the captions that follow move down by one.
        scr.InserisciTesto("GRADO DI SOVRACONSOLIDAZIONE OCR")
        scr.TitoloChiudi()

        'Testo generico sulle formule
        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("Il grado di sovraconsolidazione è stato calcolato con:")
        scr.ParagrafoChiudi()

        scr.ElencoPuntatoApri()
        If gs_cpt_ocr_mayhol Then
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Mayne e Holts (1988)")
            scr.ElencoPuntatoChiudiElemento()
        End If
        If gs_cpt_ocr_sully Then
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Sully (1988)")
            scr.ElencoPuntatoChiudiElemento()
        End If
        scr.ElencoPuntatoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        'Imposta tabella
        scr.TabellaApri(1, 60, IScrittore.Allineamento.Centrato)

        'Riga titoli
        scr.TabellaApriRiga()

        'Riga sigini unità di misura
        scr.TabellaApriCella(4, IScrittore.Allineamento.Centrato)
        ' The title cell is opened with 4, which equals elevation, the two OCR methods and the
        ' mean.
        Testo.Resetta()
        Testo.Colore = Color.Red
        Testo.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("GRADO DI SOVRACONSOLIDAZIONE [-]", Testo)
        scr.TabellaChiudiCella()


        scr.TabellaApriRiga()


        'Inserisce dati quote
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        Testo.Resetta()
        Testo.Colore = Color.Red
        Testo.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("Quota [m]", Testo)
        scr.TabellaChiudiCella()

        If gs_cpt_ocr_mayhol Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Mayne & Holts", Testo)
            scr.TabellaChiudiCella()
        End If

        If gs_cpt_ocr_sully Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Sully", Testo)
            scr.TabellaChiudiCella()
        End If


        'Media
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Media", Testo)
        scr.TabellaChiudiCella()

        scr.TabellaChiudiRiga()

        'inserisce le righe dei risultati
        For i = 0 To gs_numris - 1

            'Crea una riga
            scr.TabellaApriRiga()

            'inserisce la cella con la quote y
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N2}", gs_risz(i)))
            scr.TabellaChiudiCella()

            If gs_cpt_ocr_mayhol Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                ' OCR values are rounded to integers with N0, so an OCR of 1.4 prints as 1.
                scr.InserisciTesto(String.Format("{0:N0}", gs_riscpt_ocr_mayhol(i)))
                scr.TabellaChiudiCella()
            End If

            If gs_cpt_ocr_sully Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto(String.Format("{0:N0}", gs_riscpt_ocr_sully(i)))
                scr.TabellaChiudiCella()
            End If

            'Media
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N0}", gs_riscpt_ocr_medio(i)))
            scr.TabellaChiudiCella()


            scr.TabellaChiudiRiga()

        Next

        'Chiude la tabella
        scr.TabellaChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        'salva immagine su disco
        NomeFile = scr.NomeFile & "_imgOcrCPT.jpg"
        ModuloDisegna.SalvaDisegnoCptOcr(NomeFile, 400, 900)

        'inserisce immagine nella relazione
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        scr.InserisciImmagine(NomeFile)
        scr.ParagrafoChiudi()

        'Inserisce la didascalia della tabella
        Nrotabella = Nrotabella + 1
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Tabella 1." & Nrotabella & ": risultati del calcolo per il Grado di Sovraconsolidazione.")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

    End If

    '*************************************************************************
    '       SU
    '*************************************************************************

    If gs_cpt_Su_levbal Or gs_cpt_su_agi77 Or gs_cpt_su_lumeid Then

        'Titolo resistenza non drenata
        scr.TitoloApri(IScrittore.LivelloTitolo.Livello3)
        ' The undrained-strength section is written when at least one of its three flags is set.
        ' With all three off, there is no title, no table and no table number.
        scr.InserisciTesto("RESISTENZA NON DRENATA Su")
        scr.TitoloChiudi()

        'Testo generico sulle formule
        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("La resistenza non drenata è stata calcolata con:")
        scr.ParagrafoChiudi()

        scr.ElencoPuntatoApri()
        If gs_cpt_Su_levbal Then
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Levadoux e Baligh (1980)")
            scr.ElencoPuntatoChiudiElemento()
        End If
        If gs_cpt_su_agi77 Then
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Raccomandazioni AGI (1977)")
            scr.ElencoPuntatoChiudiElemento()
        End If
        If gs_cpt_su_lumeid Then
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Lumne e Eide ()")
            scr.ElencoPuntatoChiudiElemento()
        End If
        scr.ElencoPuntatoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        'Imposta tabella
        scr.TabellaApri(1, 50, IScrittore.Allineamento.Centrato)

        'Riga titoli
        scr.TabellaApriRiga()

        'Riga sigini unità di misura
        scr.TabellaApriCella(5, IScrittore.Allineamento.Centrato)
        ' The title cell is opened with 5, which equals elevation, three methods and the mean.
        Testo.Resetta()
        Testo.Colore = Color.Red
        Testo.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("RESISTENZA NON DRENATA " & umis_tens_scritta, Testo)
        scr.TabellaChiudiCella()

        scr.TabellaApriRiga()

        'Inserisce dati quote
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        Testo.Resetta()
        Testo.Colore = Color.Red
        Testo.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("Quota [m]", Testo)
        scr.TabellaChiudiCella()

        If gs_cpt_Su_levbal Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Levadoux & Baligh", Testo)
            scr.TabellaChiudiCella()
        End If

        If gs_cpt_su_agi77 Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Raccomandazioni AGI", Testo)
            scr.TabellaChiudiCella()
        End If

        If gs_cpt_su_lumeid Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Lumne e Eide", Testo)
            scr.TabellaChiudiCella()
        End If

        'Media
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Media", Testo)
        scr.TabellaChiudiCella()

        scr.TabellaChiudiRiga()

        'inserisce le righe dei risultati
        For i = 0 To gs_numris - 1

            'Crea una riga
            scr.TabellaApriRiga()

            'inserisce la cella con la quote y
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N2}", gs_risz(i)))
            scr.TabellaChiudiCella()

            If gs_cpt_Su_levbal Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                ' Two methods print a "min - max" range with three decimals, and the third prints
                ' a single value with three decimals.
                scr.InserisciTesto(String.Format("{0:N3} - {1:N3}", gs_riscpt_Sumin_levbal(i), gs_riscpt_Sumax_levbal(i)))
                scr.TabellaChiudiCella()
            End If

            If gs_cpt_su_agi77 Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto(String.Format("{0:N3} - {1:N3}", gs_riscpt_Sumin_agi77(i), gs_riscpt_Sumax_agi77(i)))
                scr.TabellaChiudiCella()
            End If

            If gs_cpt_su_lumeid Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto(String.Format("{0:N3}", gs_riscpt_Su_lumeid(i)))
                scr.TabellaChiudiCella()
            End If

            'Media
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            ' The undrained-strength mean uses N0 while the method columns use three decimals. For
            ' example, a mean of 0.045 prints as 0.
            scr.InserisciTesto(String.Format("{0:N0}", gs_riscpt_Su_medio(i)))
            scr.TabellaChiudiCella()


            scr.TabellaChiudiRiga()

        Next

        'Chiude la tabella
        scr.TabellaChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        'salva immagine su disco
        NomeFile = scr.NomeFile & "_imgSuCPT.jpg"
        ' The drawing is saved under its own suffix and embedded before the caption that takes the
        ' next table number.
        ModuloDisegna.SalvaDisegnoCptSu(NomeFile, 500, 900)

        'inserisce immagine nella relazione
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        scr.InserisciImmagine(NomeFile)
        scr.ParagrafoChiudi()

        'Inserisce la didascalia della tabella
        Nrotabella = Nrotabella + 1
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Tabella 1." & Nrotabella & ": risultati del calcolo per la Resistenza non Drenata.")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

    End If

    '*************************************************************************
    '       K0
    '*************************************************************************
    If gs_cpt_k0_kulmay Then

        'Titolo
        scr.TitoloApri(IScrittore.LivelloTitolo.Livello3)
        ' The k0 section depends only on gs_cpt_k0_kulmay. Inside this block that flag is already
        ' set, so the per-cell tests on it pass for every row.
        scr.InserisciTesto("COEFFICIENTE DI SPINTA A RIPOSO k0")
        scr.TitoloChiudi()

        'Testo generico sulle formule
        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("Il coefficiente di spinta a riposo è stata calcolato con:")
        scr.ParagrafoChiudi()

        scr.ElencoPuntatoApri()

        scr.ElencoPuntatoApriElemento()
        scr.InserisciTesto("Kulhawy e Mayne (1990)")
        scr.ElencoPuntatoChiudiElemento()

        scr.ElencoPuntatoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        'Imposta tabella
        scr.TabellaApri(1, 30, IScrittore.Allineamento.Centrato)

        'Riga titoli
        scr.TabellaApriRiga()

        'Riga sigini unità di misura
        scr.TabellaApriCella(2, IScrittore.Allineamento.Centrato)
        ' The title cell is opened with 2, which equals the elevation column plus the single
        ' method column.
        Testo.Resetta()
        Testo.Colore = Color.Red
        Testo.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("COEFFICIENTE DI SPINTA A RIPOSO [-]", Testo)
        scr.TabellaChiudiCella()

        scr.TabellaApriRiga()

        'Inserisce dati quote
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        Testo.Resetta()
        Testo.Colore = Color.Red
        Testo.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("Quota [m]", Testo)
        scr.TabellaChiudiCella()

        If gs_cpt_k0_kulmay Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Kulhawy e Mayne", Testo)
            scr.TabellaChiudiCella()
        End If

        scr.TabellaChiudiRiga()

        'inserisce le righe dei risultati
        For i = 0 To gs_numris - 1

            'Crea una riga
            scr.TabellaApriRiga()

            'inserisce la cella con la quote y
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N2}", gs_risz(i)))
            scr.TabellaChiudiCella()

            If gs_cpt_k0_kulmay Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                ' k0 values keep two decimals, since they are dimensionless coefficients shown
                ' with the [-] label in the title.
                scr.InserisciTesto(String.Format("{0:N2}", gs_riscpt_k0_kulmay(i)))
                scr.TabellaChiudiCella()
            End If

            scr.TabellaChiudiRiga()

        Next

        'Chiude la tabella
        scr.TabellaChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        'salva immagine su disco
        NomeFile = scr.NomeFile & "_imgk0CPT.jpg"
        ModuloDisegna.SalvaDisegnoCptk0(NomeFile, 300, 900)

        'inserisce immagine nella relazione
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        scr.InserisciImmagine(NomeFile)
        scr.ParagrafoChiudi()

        'Inserisce la didascalia della tabella
        Nrotabella = Nrotabella + 1
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Tabella 1." & Nrotabella & ": risultati del calcolo per il Coefficiente di spinta a riposo.")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

    End If

    '*************************************************************************
    '       CLASSIFICAZIONE
    '*************************************************************************
    If gs_cpt_attfs Then

        ' Classification is produced only when gs_cpt_attfs is set. The qc/fs ratio and both chart
        ' classifiers need fs values.
        scr.TitoloApri(IScrittore.LivelloTitolo.Livello2)
        scr.InserisciTesto("Classificazioni")
        scr.TitoloChiudi()

        'Imposta tabella
        scr.TabellaApri(1, 90, IScrittore.Allineamento.Centrato)

        'Riga titoli quote
        scr.TabellaApriRiga()

        ' The header has five fixed columns, plus a sixth classifier column only for mechanical or
        ' electric tips. The row loop adds the sixth cell under the same type tests, so piezocone
        ' rows have five cells.
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        Testo.Resetta()
        Testo.Colore = Color.Red
        Testo.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("Quota [m]", Testo)
        scr.TabellaChiudiCella()

        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        ' The headers name MPa, and the rows print gs_qc and gs_fs without a unit multiplier. This
        ' table therefore shows the stored values directly, whatever the display unit chosen
        ' elsewhere.
        scr.InserisciTesto("qc [MPa]", Testo)
        scr.TabellaChiudiCella()

        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("fs [MPa]", Testo)
        scr.TabellaChiudiCella()

        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Classificazione", Testo)
        scr.TabellaChiudiCella()

        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Begemann", Testo)
        scr.TabellaChiudiCella()

        If gs_punstru = TipoPenetrometroCPT.meccan Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Schmertmann", Testo)
            scr.TabellaChiudiCella()
        ElseIf gs_punstru = TipoPenetrometroCPT.elettr Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("DouglasOlsen", Testo)
            scr.TabellaChiudiCella()
        End If

        scr.TabellaChiudiRiga()


        'inserisce le righe della classificazione
        For i = 0 To gs_numcpt - 1

            'Crea una riga
            scr.TabellaApriRiga()

            'inserisce la cella con la quote y
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            ' Rows follow the raw readings, gs_numcpt and gs_zcpt, not the calculation depths that
            ' the results tables use.
            scr.InserisciTesto(String.Format("{0:N2}", gs_zcpt(i)))
            scr.TabellaChiudiCella()

            'inserisce la cella con qc
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N2}", gs_qc(i)))
            scr.TabellaChiudiCella()

            'inserisce la cella con fs
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N2}", gs_fs(i)))
            scr.TabellaChiudiCella()

            'inserisce la cella con la descrizione litologica
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)

            'Classificazione in base a qc
            If gs_qc(i) <= 2 Then
                ' The first classification uses qc alone: 2 or less is reported as clay, anything
                ' above as sand. For example, qc 1.8 gives "Argilla" and qc 2.5 gives "Sabbia".
                scr.InserisciTesto("Argilla")
            Else
                scr.InserisciTesto("Sabbia")
            End If
            scr.TabellaChiudiCella()

            'Classificazione di Begemann
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)

            ' The qc/fs ratio is recomputed in each test. The bands are: up to 15, over 15 up to
            ' 30, over 30 up to 60, and over 60. For qc 3 and fs 0.08 the ratio is 37.5, which
            ' gives "Limi sabbiosi". The bands cover every ordinary number, so Else runs only for
            ' a ratio that fails every comparison.
            If gs_qc(i) / gs_fs(i) <= 15 Then
                scr.InserisciTesto("Torbe e argil. org.")
            ElseIf gs_qc(i) / gs_fs(i) > 15 And gs_qc(i) / gs_fs(i) <= 30 Then
                scr.InserisciTesto("Limi ed argille")
            ElseIf gs_qc(i) / gs_fs(i) > 30 And gs_qc(i) / gs_fs(i) <= 60 Then
                scr.InserisciTesto("Limi sabbiosi")
            ElseIf gs_qc(i) / gs_fs(i) > 60 Then
                scr.InserisciTesto("Sabbie con ghiaia")
            Else
                scr.InserisciTesto("Non identificata")
            End If
            scr.TabellaChiudiCella()

            'Schmertmann e DouglasOlsen
            If gs_punstru = TipoPenetrometroCPT.meccan Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)

                Dim Schmert As New MideVan.GeoClaSchmertmann78

                'Per calcolare l'indice devo convertire qc e fs in bar
                Dim fs_kg_cm2 As Double
                Dim qc_kg_cm2 As Double
                ' Identifica is given kg/cm² values; the stored qc and fs are in MPa. The
                ' classifier object is created again for every reading.
                qc_kg_cm2 = MideVan.UMis.ConvertiPressione(gs_qc(i), MideVan.UMis.UnitaPressione.MPa, MideVan.UMis.UnitaPressione.kg_cmq)
                fs_kg_cm2 = MideVan.UMis.ConvertiPressione(gs_fs(i), MideVan.UMis.UnitaPressione.MPa, MideVan.UMis.UnitaPressione.kg_cmq)

                ' The returned Litologia value is mapped to a short label. The Select has no Case
                ' Else, so a value not listed leaves the cell empty, but the cell is still closed
                ' and the row keeps its column count.
                Select Case Schmert.Identifica(qc_kg_cm2, fs_kg_cm2)

                    Case MideVan.GeoClaSchmertmann78.Litologia.ArgInorganicaCompatto
                        scr.InserisciTesto("ArgInorgCompatto")
                    Case MideVan.GeoClaSchmertmann78.Litologia.ArgInorganicaMedio
                        scr.InserisciTesto("ArgInorgMedio")
                    Case MideVan.GeoClaSchmertmann78.Litologia.ArgInorganicaMolCompatto
                        scr.InserisciTesto("ArgInorgMCompatto")
                    Case MideVan.GeoClaSchmertmann78.Litologia.ArgInorganicaMolTenero
                        scr.InserisciTesto("ArgInorgMTenero")
                    Case MideVan.GeoClaSchmertmann78.Litologia.ArgInorganicaTenero
                        scr.InserisciTesto("ArgInorgTenero")
                    Case MideVan.GeoClaSchmertmann78.Litologia.ArgOrganicheEdAltriTerreni
                        scr.InserisciTesto("ArgOrgETerreni")
                    Case MideVan.GeoClaSchmertmann78.Litologia.ArgSabbiosoLimoso
                        scr.InserisciTesto("ArgSabbELimose")
                    Case MideVan.GeoClaSchmertmann78.Litologia.LimiOSabbie
                        scr.InserisciTesto("LimiESabbie")
                    Case MideVan.GeoClaSchmertmann78.Litologia.NonIdentificata
                        scr.InserisciTesto("Non identificata")
                    Case MideVan.GeoClaSchmertmann78.Litologia.Sabbia
                        scr.InserisciTesto("Sabbia")
                    Case MideVan.GeoClaSchmertmann78.Litologia.SabbiaDensaOCementata
                        scr.InserisciTesto("SabbDensaOCement")
                    Case MideVan.GeoClaSchmertmann78.Litologia.SabbiaSciolta
                        scr.InserisciTesto("SabbiaSciolta")
                    Case MideVan.GeoClaSchmertmann78.Litologia.SabbieArgillosELimi
                        scr.InserisciTesto("SabbieArgillELimi")
                    Case MideVan.GeoClaSchmertmann78.Litologia.SabbieFossilRocce
                        scr.InserisciTesto("SabbieFossilRocce")

                End Select
                scr.TabellaChiudiCella()
            ElseIf gs_punstru = TipoPenetrometroCPT.elettr Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)

                ' The electric-tip branch repeats the same kg/cm² conversion of the MPa readings,
                ' with a different classifier type and a different set of labels.
                Dim DouglOls As New MideVan.GeoClaDouglasOlsen81

                'Per calcolare l'indice devo convertire qc e fs in bar
                Dim fs_kg_cm2 As Double
                Dim qc_kg_cm2 As Double
                qc_kg_cm2 = MideVan.UMis.ConvertiPressione(gs_qc(i), MideVan.UMis.UnitaPressione.MPa, MideVan.UMis.UnitaPressione.kg_cmq)
                fs_kg_cm2 = MideVan.UMis.ConvertiPressione(gs_fs(i), MideVan.UMis.UnitaPressione.MPa, MideVan.UMis.UnitaPressione.kg_cmq)

                ' As in the mechanical branch, an unmatched value leaves the cell empty. The cell
                ' is closed after the Select in either case.
                Select Case DouglOls.Identifica(qc_kg_cm2, fs_kg_cm2)
                    Case MideVan.GeoClaDouglasOlsen81.Litologia.ArgilleSensitive
                        scr.InserisciTesto("ArgilleSensitive")
                    Case MideVan.GeoClaDouglasOlsen81.Litologia.CLeCH
                        scr.InserisciTesto("CL e CH")
                    Case MideVan.GeoClaDouglasOlsen81.Litologia.CLeCHoML
                        scr.InserisciTesto("CL e CH o ML")
                    Case MideVan.GeoClaDouglasOlsen81.Litologia.SMeSPoML
                        scr.InserisciTesto("SM e SP o ML")
                    Case MideVan.GeoClaDouglasOlsen81.Litologia.NonIdentificata
                        scr.InserisciTesto("Non identificata")
                    Case MideVan.GeoClaDouglasOlsen81.Litologia.SabbieMetastabili
                        scr.InserisciTesto("Sabbie metastabili")
                    Case MideVan.GeoClaDouglasOlsen81.Litologia.SMeSP
                        scr.InserisciTesto("SM e SP")
                    Case MideVan.GeoClaDouglasOlsen81.Litologia.TerreniAGranaFine
                        scr.InserisciTesto("TerreniAGranaFine")
                    Case MideVan.GeoClaDouglasOlsen81.Litologia.TerrAGranaFCoesENo
                        scr.InserisciTesto("TerrAGranaFCoesENo")
                    Case MideVan.GeoClaDouglasOlsen81.Litologia.TerreniMistiSensitivi
                        scr.InserisciTesto("TerreniMIstiSensit")
                    Case MideVan.GeoClaDouglasOlsen81.Litologia.TerrNonCoesGranaGrossa
                        scr.InserisciTesto("TerrNonCoesGranaGr")

                End Select

                scr.TabellaChiudiCella()
            End If

            ' Closes the row after the optional sixth cell. Piezocone rows end after the
            ' ratio-based column.
            scr.TabellaChiudiRiga()

        Next

        'Chiude la tabella
        scr.TabellaChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        'Didascalia
        Nrotabella = Nrotabella + 1
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        ' The caption comes after a blank paragraph and before the explanatory charts, so here it
        ' sits directly under its table.
        scr.InserisciTesto("Tabella 1." & Nrotabella & ": classificazione strati.")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()


        ' Explanatory charts are chosen by tip type: two for mechanical, one for electric and two
        ' for the piezocone. Each chart is generated, saved explicitly as GIF and then embedded.
        If gs_punstru = TipoPenetrometroCPT.meccan Then

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("Di seguito (v. Figura 1.3) è riportata la carta di classificazione di H. Begemann (1965), ")
            scr.InserisciTesto("che consente una valutazione del tipo di terreno sulla base dei valori della ")
            scr.InserisciTesto("resistenza alla punta (qc) e dell'attrito laterale (fs).")
            scr.ParagrafoChiudi()

            'salva immagine su disco
            NomeFile = scr.NomeFile & "CPT1.gif"
            immagine1 = CreaImmagineBegermann()
            ' Passing ImageFormat.Gif makes the encoding match the .gif extension in the file
            ' name.
            immagine1.Save(NomeFile, System.Drawing.Imaging.ImageFormat.Gif)

            scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
            scr.InserisciImmagine(NomeFile)
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Figura 1.3: identificazione del terreno da prove CPT eseguite con punta meccanica ")
            scr.InserisciTesto("(H. Begemann, 1965).")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("Nella ricerca del prof. Schmertmann (1978) è riportata una carta (Figura 1.4) ")
            scr.InserisciTesto("per la valutazione del tipo di terreno da prove C.P.T. eseguite con punta ")
            scr.InserisciTesto("meccanica, basata sui valori della qc e della fs. Si entra sull'asse delle ascisse con:")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            ' The formulas are written as plain text lines, not as equation objects, so they
            ' appear exactly as typed.
            scr.InserisciTesto("rf = 100 * fs / qc")
            scr.ParagrafoChiudi()

            'salva immagine su disco
            NomeFile = scr.NomeFile & "CPT2.gif"
            immagine1 = CreaImmagineSchmertmann()
            immagine1.Save(NomeFile, System.Drawing.Imaging.ImageFormat.Gif)

            scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
            scr.InserisciImmagine(NomeFile)
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Figura 1.4: identificazione del terreno da prove CPT eseguite con punta meccanica ")
            scr.InserisciTesto("(J.H. Schmertmann, 1978).")
            scr.ParagrafoChiudi()

        ElseIf gs_punstru = TipoPenetrometroCPT.elettr Then

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("La carta elaborata da Douglas e Holsen (1981), illustrata sulla base di prove ")
            scr.InserisciTesto("C.P.T. eseguite con punta elettrica in numerosi siti USA, costituisce un utile ")
            scr.InserisciTesto("strumento per la valutazione del tipo di terreno, basata sui ")
            scr.InserisciTesto("valori della qc e della fs (Figura 1.3). Si entra sull'asse delle ascisse con:")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("rf = 100 * fs / qc")
            scr.ParagrafoChiudi()

            'salva immagine su disco
            NomeFile = scr.NomeFile & "CPT3.gif"
            immagine1 = CreaImmagineDouglas()
            immagine1.Save(NomeFile, System.Drawing.Imaging.ImageFormat.Gif)

            scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
            scr.InserisciImmagine(NomeFile)
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Figura 1.3: identificazione del terreno da prove CPT eseguite con punta elettrica ")
            scr.InserisciTesto("(Douglas e Holsen, 1981).")
            scr.ParagrafoChiudi()

        ElseIf gs_punstru = TipoPenetrometroCPT.piezoc Then

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("La carta elaborata da Robertson (1986) (Figura 1.3), illustrata sulla base ")
            scr.InserisciTesto("di prove C.P.T. eseguite con piezocono, costituisce ")
            scr.InserisciTesto("un utile strumento per la valutazione del tipo di terreno. Si utilizzano ")
            scr.InserisciTesto("tutti i tre parametri misurati (qc, fs, u) e si entra in figura con: .")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("Bq = (u2 - uo) / (qt - ")
            ' This overload takes a font name and writes "s" in the Symbol font, where it displays
            ' as the Greek sigma. The text around it stays in the default font.
            scr.InserisciTesto("s", "Symbol")
            scr.InserisciTesto("vo)")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("rf = 100 * fs / qc")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("qt = (qc - ")
            scr.InserisciTesto("s", "Symbol")
            scr.InserisciTesto("vo) / ")
            scr.InserisciTesto("s", "Symbol")
            scr.InserisciTesto("'vo")
            scr.ParagrafoChiudi()

            'salva immagine su disco
            NomeFile = scr.NomeFile & "CPT4.gif"
            ' Both piezocone chart builders receive the same 0.75F argument, and each result is
            ' saved under its own numbered GIF suffix.
            immagine1 = CreaImmagineRob86(0.75F)
            immagine1.Save(NomeFile, System.Drawing.Imaging.ImageFormat.Gif)

            scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
            scr.InserisciImmagine(NomeFile)
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Figura 1.3: identificazione del terreno da prove CPTU eseguite con piezocono ")
            scr.InserisciTesto("(P.K. Robertson, 1986).")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("Per tenere conto delle tensioni geostatiche verticali è stata realizzata da Robertson (1990),")
            scr.InserisciTesto(" una carta di classificazione per le prove C.P.T. eseguite con piezocono ")
            scr.InserisciTesto("(Figura 1.4), nella quale si entra con i valori normalizzati: ")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("Rf = (fs * 100) / (qt - ")
            scr.InserisciTesto("s", "Symbol")
            scr.InserisciTesto("vo)")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("Qt = (qt - ")
            scr.InserisciTesto("s", "Symbol")
            scr.InserisciTesto("vo) / ")
            scr.InserisciTesto("s", "Symbol")
            scr.InserisciTesto("'vo")
            scr.ParagrafoChiudi()

            'salva immagine su disco
            NomeFile = scr.NomeFile & "CPT5.gif"
            ' The second piezocone chart is saved as CPT5.gif, so it does not overwrite the first
            ' one, which is already embedded.
            immagine1 = CreaImmagineRob90(0.75F)
            immagine1.Save(NomeFile, System.Drawing.Imaging.ImageFormat.Gif)

            scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
            scr.InserisciImmagine(NomeFile)
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Figura 1.4: identificazione del terreno da prove CPTU eseguite con piezocono ")
            scr.InserisciTesto("(P.K. Robertson, 1990).")
            scr.ParagrafoChiudi()

        End If

    End If

    '***********************************************************************
    '       CHIUSURA RELAZIONE
    '***********************************************************************

    scr.RelazioneChiudi()

End Sub

#End Region

End Module
