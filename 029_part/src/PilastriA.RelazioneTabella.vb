Imports MideVan

Partial Public Class PilastriA
    Inherits System.Windows.Forms.Form

#Region "Relazione"

    ''' <summary>
    ''' Builds the whole report. It opens with the case description, the exposed sides and the
    ''' reduction factor. Then, depending on pilA_calcol, it writes either the verification (1: from
    ''' b and a to the resistance minutes) or the section (2: from the minutes to the b and a
    ''' pairs). It closes with the source table reference and the default paragraph style.
    ''' </summary>
    Public Function CreaRelazioneTabella() As MideVan.RelRelazione
        'Sotto funzione per la creazione dell'intera relazione di calcolo

        Dim uMis As UMisConvenzioni
        uMis = UMisConvenzioni.Predefinito

        ' Mul is assigned in both branches of the side test before any comparison below reads it.
        Dim Mul As Double
        Dim uMisOpz As MideVan.UMis.OpzTesto
        uMisOpz = MideVan.UMis.OpzTesto.Predefinito

        ' rel collects the title and every paragraph, since each is created with rel passed in.
        ' The same object is handed back as the function result once the default style is in
        ' place.
        Dim rel As New RelRelazione


        '*******************************************
        'Titolo relazione
        '*******************************************
        Dim tit As New RelETitolo("Metodo tabellare per il calcolo della resistenza al fuoco secondo l'EN 1992-1-2: 2004", 1, rel)
        ' Every paragraph is constructed with rel. par and ins are reassigned for each new line or
        ' run of text rather than kept, so they only ever point at the latest one.
        Dim par As RelEParagrafo
        ' Every styled run below is a fresh New RelTesto, so a style set on one run, such as the
        ' bold minutes, cannot carry into the next Greek letter or subscript.
        Dim ins As RelTesto

        ' This first paragraph follows the level-1 title built just above. The report therefore
        ' opens with the title, a blank line, the case description and another blank line.
        par = New RelEParagrafo(rel)
        ' An empty paragraph serves as a blank line; the same pattern separates the sections
        ' below.
        par.Inserisci("")
        ' The description gets its own paragraph, held between two blank ones.
        par = New RelEParagrafo(rel)
        ' The & operator turns a Nothing operand into an empty string, so a missing description
        ' still prints the label "Descrizione caso: " on its own.
        par.Inserisci("Descrizione caso: " & pilA_descri)
        par = New RelEParagrafo(rel)
        par.Inserisci("")

        ' This sentence is left open. Both branches of the side test append their ending to this
        ' same par before starting a new one, giving either "...su un lato solo." or "...su più di
        ' un lato."
        par = New RelEParagrafo(rel)
        par.Inserisci("Il calcolo in esame riguarda un pilastro in cui l'incendio è applicato su ")
        ' Only a value of exactly 1 takes the one-side text, and 0, 2, 3 or any other count goes
        ' to the Else branch and calls CalcolaMuPilA. For example, pilA_nrlati = 3 prints the
        ' loads here and gets no b and a rows in verification. In section mode it gets rows only
        ' if Mul comes back as exactly 0.2 or 0.5.
        If pilA_nrlati = 1 Then
            par.Inserisci("un lato solo.")
            ' A new paragraph starts here so that the factor sentence sits on its own line after
            ' the side sentence closes.
            par = New RelEParagrafo(rel)
            ' The factor sentence is put together from three pieces in one paragraph: plain text,
            ' the Greek-letter run, then the fixed value.
            par.Inserisci("Il fattore di riduzione ")
            ' The factor's letter goes in its own RelTesto so that only it takes the Simbolo
            ' character type; the rest of the sentence keeps the paragraph's text font.
            ins = New RelTesto("m")
            ins.StileCrea()
            ins.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
            par.Inserisci(ins)
            par.Inserisci(" in caso di incendio è preso pari a 0,7.")
            ' The one-side factor is fixed and no loads are printed for it. Mul still has to be
            ' set here because the section branch tests Mul together with pilA_nrlati.
            Mul = 0.7

        Else
            ' This closes the open side sentence for every count other than 1, so a column
            ' recorded with zero sides also reads "più di un lato."
            par.Inserisci("più di un lato.")
            ' For more than one side the factor comes from CalcolaMuPilA. The loads and their
            ' ratio are printed next, then Mul separately, so the reader sees the value the tables
            ' actually use.
            Mul = CalcolaMuPilA()
#Disable Warning BC42016
            ' Loads, ratio and factor all go into this one paragraph in the order written. Nothing
            ' starts a new paragraph until the blank line after the If.
            par = New RelEParagrafo(rel)
            ' The implicit-conversion warning is switched off only around these concatenations of
            ' numeric load fields into text.
            par.Inserisci("Il carico assiale in situazione di incendio è pari a " & pilA_nfuoco & " daN, ")
            ' "daN" is written as literal text after each number, so pilA_nfuoco and pilA_nresis
            ' are printed as stored, with no unit conversion in this function.
            par.Inserisci("la resistenza assiale a temperatura normale è pari a " & pilA_nresis & " daN. ")
#Enable Warning BC42016
            ' The sentence announcing the ratio is split over two Inserisci calls, and the
            ' trailing space of this fragment separates "precedenti" from "due".
            par.Inserisci("Il fattore di riduzione in caso di incendio è dato dal rapporto tra i precedenti ")
            ' The raw ratio is printed only and feeds no branch; the sections below branch on Mul.
            ' Example: 60000 daN over 120000 daN prints 0.5. Both this ratio and Mul are turned
            ' into text with the current culture, so their decimal separator follows the machine
            ' settings, while the one-side text writes "0,7" literally.
            par.Inserisci("due valori ed è pari a " & pilA_nfuoco / pilA_nresis & ". ")
            ' From here the paragraph states the factor the tables use. Both the ratio and Mul are
            ' shown, and this function computes neither from the other, so the two printed figures
            ' need not match.
            par.Inserisci("Nei calcoli viene utilizzato un fattore ")
            ' This Greek-letter run repeats the one-side branch's pattern, so any change to how
            ' the factor symbol looks has to be made in both places.
            ins = New RelTesto("m")
            ins.StileCrea()
            ins.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
            par.Inserisci(ins)
            ' Example: with Mul = 0.5 this appends " pari a 0.5. ". The printed value is the same
            ' one the verification and section tests compare with 0.2, 0.5 and 0.7.
            par.Inserisci(" pari a " & Mul & ". ")

        End If
        ' This blank line closes the introduction for both side branches. With pilA_calcol neither
        ' 1 nor 2, the report goes on to a second blank line and then the closing table reference.
        par = New RelEParagrafo(rel)
        par.Inserisci("")

        '*******************************************
        'Inizio verifica
        '*******************************************
        If pilA_calcol = 1 Then
            'Il pilastro è stato verificato
            par = New RelEParagrafo(rel)
            ' Verification and section are tested by two separate If blocks. pilA_calcol holds one
            ' value, so at most one of them runs, and a value other than 1 or 2 runs neither.
            par.Inserisci("In base ai valori della dimensione minima della base del pilastro e della distanza ")
            ' After this sentence the dimension rows come first, then a blank line, then the
            ' resistance found, so the inputs are printed before the result.
            par.Inserisci("assiale delle barre principali sono stati calcolati i minuti di resistenza R. ")

            ' Only pilA_nrlati = 2 or 1 prints b and a rows here. Any other side count reaches the
            ' resistance sentence with no dimension rows above it.
            If pilA_nrlati = 2 Then
                ' Mul is compared for exact equality, so only a factor of exactly 0.2, 0.5 or 0.7
                ' selects one of the three tables. Any other value from CalcolaMuPilA prints the
                ' introductory sentence with no b and a rows.
                If Mul = 0.2 Or Mul = 0.5 Or Mul = 0.7 Then

                    ' The three inner tests are separate Ifs rather than ElseIf. Mul holds one
                    ' value at a time, so at most one of the 0.2, 0.5 and 0.7 blocks adds rows.
                    If Mul = 0.2 Then
                        ' Each member name carries the two figures printed for it: b200a31 prints
                        ' b min = 200 mm and a = 31 mm. Renaming a member or changing a printed
                        ' figure must keep the name and the text in step.
                        Select Case pilA_ba_02
                            ' Each case adds two paragraphs: the b row with its subscripted "min",
                            ' then the a row. A pilA_ba_02 value that matches no case adds
                            ' nothing, and control falls through to the blank line before the
                            ' resistance.
                            Case bmin_a_mu02.b200a25
                                par = New RelEParagrafo(rel)
                                ' "min" is a separate RelTesto so that the Pedice style applies to
                                ' the subscript alone and "b" stays in the paragraph's normal
                                ' text. As everywhere in this function, StileCrea is called before
                                ' Stile is touched.
                                par.Inserisci("b")
                                ' Every case in both modes builds its own subscript run, so a
                                ' change to how b min is typeset has to be repeated in each one.
                                ins = New RelTesto("min")
                                ins.StileCrea()
                                ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                                par.Inserisci(ins)
                                par.Inserisci(" = 200 mm")
                                par = New RelEParagrafo(rel)
                                par.Inserisci("a = 25 mm")
                            ' b200a31 matches the first of the two R 90 pairs in the section list
                            ' for Mul 0.2.
                            Case bmin_a_mu02.b200a31
                                par = New RelEParagrafo(rel)
                                par.Inserisci("b")
                                ins = New RelTesto("min")
                                ins.StileCrea()
                                ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                                par.Inserisci(ins)
                                par.Inserisci(" = 200 mm")
                                par = New RelEParagrafo(rel)
                                par.Inserisci("a = 31 mm")
                            ' b300a25 is the second R 90 pair for this factor: the wider column
                            ' with the smaller axis distance, 300 mm against 200 mm and 25 mm
                            ' against 31 mm.
                            Case bmin_a_mu02.b300a25
                                par = New RelEParagrafo(rel)
                                par.Inserisci("b")
                                ins = New RelTesto("min")
                                ins.StileCrea()
                                ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                                par.Inserisci(ins)
                                par.Inserisci(" = 300 mm")
                                par = New RelEParagrafo(rel)
                                par.Inserisci("a = 25 mm")
                            ' b250a40 is the first R 120 pair in the 0.2 section list, and b350a35
                            ' below is its alternative.
                            Case bmin_a_mu02.b250a40
                                par = New RelEParagrafo(rel)
                                par.Inserisci("b")
                                ins = New RelTesto("min")
                                ins.StileCrea()
                                ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                                par.Inserisci(ins)
                                par.Inserisci(" = 250 mm")
                                par = New RelEParagrafo(rel)
                                par.Inserisci("a = 40 mm")
                            ' b350a35 is the wider R 120 alternative, where 100 mm more width
                            ' allows 5 mm less axis distance than b250a40.
                            Case bmin_a_mu02.b350a35
                                par = New RelEParagrafo(rel)
                                par.Inserisci("b")
                                ins = New RelTesto("min")
                                ins.StileCrea()
                                ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                                par.Inserisci(ins)
                                par.Inserisci(" = 350 mm")
                                par = New RelEParagrafo(rel)
                                par.Inserisci("a = 35 mm")
                            ' b350a45 is the single R 180 pair at Mul 0.2. The same figures appear
                            ' as bmin_a_mu05.b350a45, where they belong to R 120, so the enum type
                            ' decides the table and the numbers alone do not.
                            Case bmin_a_mu02.b350a45
                                par = New RelEParagrafo(rel)
                                par.Inserisci("b")
                                ins = New RelTesto("min")
                                ins.StileCrea()
                                ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                                par.Inserisci(ins)
                                par.Inserisci(" = 350 mm")
                                par = New RelEParagrafo(rel)
                                par.Inserisci("a = 45 mm")
                            ' b350a61 is the R 240 pair and has the largest axis distance in this
                            ' table.
                            Case bmin_a_mu02.b350a61
                                par = New RelEParagrafo(rel)
                                par.Inserisci("b")
                                ins = New RelTesto("min")
                                ins.StileCrea()
                                ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                                par.Inserisci(ins)
                                par.Inserisci(" = 350 mm")
                                par = New RelEParagrafo(rel)
                                par.Inserisci("a = 61 mm")
                        End Select
                    End If

                    ' Reached only when the outer test passed and Mul is exactly 0.5. This
                    ' function reads pilA_ba_05 only here, so a value left in pilA_ba_02 or
                    ' pilA_ba_07 has no effect on this branch.
                    If Mul = 0.5 Then
                        Select Case pilA_ba_05
                            ' b200a25 is the R 30 pair for Mul 0.5. It has the same figures as the
                            ' 0.2 R 30 pair but is a separate member of bmin_a_mu05.
                            Case bmin_a_mu05.b200a25
                                par = New RelEParagrafo(rel)
                                par.Inserisci("b")
                                ins = New RelTesto("min")
                                ins.StileCrea()
                                ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                                par.Inserisci(ins)
                                par.Inserisci(" = 200 mm")
                                par = New RelEParagrafo(rel)
                                par.Inserisci("a = 25 mm")
                            ' b200a36 is the first R 60 pair at this factor. At Mul 0.2 the R 60
                            ' pair is 200/25, so at 0.5 the same 200 mm width needs 11 mm more
                            ' axis distance.
                            Case bmin_a_mu05.b200a36
                                par = New RelEParagrafo(rel)
                                par.Inserisci("b")
                                ins = New RelTesto("min")
                                ins.StileCrea()
                                ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                                par.Inserisci(ins)
                                par.Inserisci(" = 200 mm")
                                par = New RelEParagrafo(rel)
                                par.Inserisci("a = 36 mm")
                            ' b300a31 is the second R 60 pair, where 100 mm of extra width buys 5
                            ' mm less axis distance than b200a36.
                            Case bmin_a_mu05.b300a31
                                par = New RelEParagrafo(rel)
                                par.Inserisci("b")
                                ins = New RelTesto("min")
                                ins.StileCrea()
                                ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                                par.Inserisci(ins)
                                par.Inserisci(" = 300 mm")
                                par = New RelEParagrafo(rel)
                                par.Inserisci("a = 31 mm")
                            ' b300a45 here and b400a38 below are the two R 90 pairs the section
                            ' list gives at Mul 0.5.
                            Case bmin_a_mu05.b300a45
                                par = New RelEParagrafo(rel)
                                par.Inserisci("b")
                                ins = New RelTesto("min")
                                ins.StileCrea()
                                ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                                par.Inserisci(ins)
                                par.Inserisci(" = 300 mm")
                                par = New RelEParagrafo(rel)
                                par.Inserisci("a = 45 mm")
                            ' b400a38 is the only pair with b = 400 mm in any of the tables in
                            ' this function.
                            Case bmin_a_mu05.b400a38
                                par = New RelEParagrafo(rel)
                                par.Inserisci("b")
                                ins = New RelTesto("min")
                                ins.StileCrea()
                                ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                                par.Inserisci(ins)
                                par.Inserisci(" = 400 mm")
                                par = New RelEParagrafo(rel)
                                par.Inserisci("a = 38 mm")
                            ' b350a45 opens the R 120 pair for Mul 0.5, and b450a40 is its wider
                            ' alternative.
                            Case bmin_a_mu05.b350a45
                                par = New RelEParagrafo(rel)
                                par.Inserisci("b")
                                ins = New RelTesto("min")
                                ins.StileCrea()
                                ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                                par.Inserisci(ins)
                                par.Inserisci(" = 350 mm")
                                par = New RelEParagrafo(rel)
                                par.Inserisci("a = 45 mm")
                            ' b450a40 also appears in the 0.7 table as bmin_a_mu07_pl.b450a40,
                            ' where the section list ties the same figures to R 90 instead of R
                            ' 120.
                            Case bmin_a_mu05.b450a40
                                par = New RelEParagrafo(rel)
                                par.Inserisci("b")
                                ins = New RelTesto("min")
                                ins.StileCrea()
                                ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                                par.Inserisci(ins)
                                par.Inserisci(" = 450 mm")
                                par = New RelEParagrafo(rel)
                                par.Inserisci("a = 40 mm")
                            ' b350a63 is the single R 180 pair at this factor.
                            Case bmin_a_mu05.b350a63
                                par = New RelEParagrafo(rel)
                                par.Inserisci("b")
                                ins = New RelTesto("min")
                                ins.StileCrea()
                                ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                                par.Inserisci(ins)
                                par.Inserisci(" = 350 mm")
                                par = New RelEParagrafo(rel)
                                par.Inserisci("a = 63 mm")
                            ' b450a75 is the R 240 pair, and 75 mm is the largest axis distance
                            ' printed anywhere in the report.
                            Case bmin_a_mu05.b450a75
                                par = New RelEParagrafo(rel)
                                par.Inserisci("b")
                                ins = New RelTesto("min")
                                ins.StileCrea()
                                ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                                par.Inserisci(ins)
                                par.Inserisci(" = 450 mm")
                                par = New RelEParagrafo(rel)
                                par.Inserisci("a = 75 mm")
                        End Select
                    End If

                    ' Under the enclosing test this block is reached only with pilA_nrlati = 2.
                    ' One-side columns carry the same Mul of 0.7 but go to the ElseIf branch and
                    ' its own enum.
                    If Mul = 0.7 Then
                        Select Case pilA_ba_07
                            ' b200a32 here and b300a27 below are the two R 30 pairs the section
                            ' list gives at Mul 0.7.
                            Case bmin_a_mu07_pl.b200a32
                                par = New RelEParagrafo(rel)
                                par.Inserisci("b")
                                ins = New RelTesto("min")
                                ins.StileCrea()
                                ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                                par.Inserisci(ins)
                                par.Inserisci(" = 200 mm")
                                par = New RelEParagrafo(rel)
                                par.Inserisci("a = 32 mm")
                            ' b300a27 is the wider R 30 alternative, with 5 mm less axis distance
                            ' for 100 mm more width.
                            Case bmin_a_mu07_pl.b300a27
                                par = New RelEParagrafo(rel)
                                par.Inserisci("b")
                                ins = New RelTesto("min")
                                ins.StileCrea()
                                ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                                par.Inserisci(ins)
                                par.Inserisci(" = 300 mm")
                                par = New RelEParagrafo(rel)
                                par.Inserisci("a = 27 mm")
                            ' b250a46 and b350a40 below are the two R 60 combinations at this
                            ' factor.
                            Case bmin_a_mu07_pl.b250a46
                                par = New RelEParagrafo(rel)
                                par.Inserisci("b")
                                ins = New RelTesto("min")
                                ins.StileCrea()
                                ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                                par.Inserisci(ins)
                                par.Inserisci(" = 250 mm")
                                par = New RelEParagrafo(rel)
                                par.Inserisci("a = 46 mm")
                            ' b350a40 is the wider R 60 alternative, 6 mm closer to the surface
                            ' than b250a46.
                            Case bmin_a_mu07_pl.b350a40
                                par = New RelEParagrafo(rel)
                                par.Inserisci("b")
                                ins = New RelTesto("min")
                                ins.StileCrea()
                                ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                                par.Inserisci(ins)
                                par.Inserisci(" = 350 mm")
                                par = New RelEParagrafo(rel)
                                par.Inserisci("a = 40 mm")
                            ' b350a53 is the first R 90 pair at Mul 0.7, and b450a40 below is its
                            ' alternative.
                            Case bmin_a_mu07_pl.b350a53
                                par = New RelEParagrafo(rel)
                                par.Inserisci("b")
                                ins = New RelTesto("min")
                                ins.StileCrea()
                                ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                                par.Inserisci(ins)
                                par.Inserisci(" = 350 mm")
                                par = New RelEParagrafo(rel)
                                par.Inserisci("a = 53 mm")
                            ' b450a40 has the same figures as the 0.5 member of that name, but the
                            ' section list ties them here to R 90.
                            Case bmin_a_mu07_pl.b450a40
                                par = New RelEParagrafo(rel)
                                par.Inserisci("b")
                                ins = New RelTesto("min")
                                ins.StileCrea()
                                ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                                par.Inserisci(ins)
                                par.Inserisci(" = 450 mm")
                                par = New RelEParagrafo(rel)
                                par.Inserisci("a = 40 mm")
                            ' b350a57 and b450a51 below form the R 120 pair at this factor.
                            Case bmin_a_mu07_pl.b350a57
                                par = New RelEParagrafo(rel)
                                par.Inserisci("b")
                                ins = New RelTesto("min")
                                ins.StileCrea()
                                ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                                par.Inserisci(ins)
                                par.Inserisci(" = 350 mm")
                                par = New RelEParagrafo(rel)
                                par.Inserisci("a = 57 mm")
                            ' b450a51 is the wider R 120 alternative, with 6 mm less axis distance
                            ' than b350a57.
                            Case bmin_a_mu07_pl.b450a51
                                par = New RelEParagrafo(rel)
                                par.Inserisci("b")
                                ins = New RelTesto("min")
                                ins.StileCrea()
                                ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                                par.Inserisci(ins)
                                par.Inserisci(" = 450 mm")
                                par = New RelEParagrafo(rel)
                                par.Inserisci("a = 51 mm")
                        End Select
                    End If

                End If

            ElseIf pilA_nrlati = 1 Then
                ' One exposed side reads pilA_ba_1l and its own enum even though Mul is also 0.7,
                ' because the one-side figures differ from the multi-side 0.7 figures.
                Select Case pilA_ba_1l
                    ' The one-side cases use the same two-paragraph b and a layout as the
                    ' multi-side tables. A pilA_ba_1l value that matches no member adds no rows.
                    Case bmin_a_mu07_1l.b155a25
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 155 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 25 mm")
                    ' b175a35 is the R 120 pair in the one-side section list.
                    Case bmin_a_mu07_1l.b175a35
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 175 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 35 mm")
                    ' b230a55 is the R 180 pair for one exposed side.
                    Case bmin_a_mu07_1l.b230a55
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 230 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 55 mm")
                    ' b295a70 is the R 240 pair for one exposed side and the widest one-side
                    ' column.
                    Case bmin_a_mu07_1l.b295a70
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 295 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 70 mm")
                End Select

            End If

            ' This blank line is added whatever happened above. A case with no rows therefore
            ' shows the introductory sentence, a blank line and then the resistance.
            par = New RelEParagrafo(rel)
            par.Inserisci("")

            ' In verification mode this opening is written every time. Its ending depends only on
            ' pilA_rminut and never on which b and a rows were printed above.
            par = New RelEParagrafo(rel)
            par.Inserisci("La resistenza ricavata è di ")
            ' Only the six Resistenza members print a figure. Any other value leaves the sentence
            ' "La resistenza ricavata è di " with nothing after it.
            Select Case pilA_rminut
                ' Each case splits the ending in two: the minutes as a bold RelTesto and the
                ' closing period as plain text, so only the figure stands out. For example, R030
                ' gives "La resistenza ricavata è di " followed by a bold "30 minuti" and then
                ' ".".
                Case Resistenza.R030
                    ins = New RelTesto("30 minuti")
                    ins.StileCrea()
                    ins.Stile.Grassetto = True
                    par.Inserisci(ins)
                    par.Inserisci(".")
                Case Resistenza.R060
                    ins = New RelTesto("60 minuti")
                    ins.StileCrea()
                    ins.Stile.Grassetto = True
                    par.Inserisci(ins)
                    par.Inserisci(".")
                Case Resistenza.R090
                    ins = New RelTesto("90 minuti")
                    ins.StileCrea()
                    ins.Stile.Grassetto = True
                    par.Inserisci(ins)
                    par.Inserisci(".")
                Case Resistenza.R120
                    ins = New RelTesto("120 minuti")
                    ins.StileCrea()
                    ins.Stile.Grassetto = True
                    par.Inserisci(ins)
                    par.Inserisci(".")
                Case Resistenza.R180
                    ins = New RelTesto("180 minuti")
                    ins.StileCrea()
                    ins.Stile.Grassetto = True
                    par.Inserisci(ins)
                    par.Inserisci(".")
                ' R240 is the last case, and the section lists below handle the same six
                ' Resistenza members in the same order.
                Case Resistenza.R240
                    ins = New RelTesto("240 minuti")
                    ins.StileCrea()
                    ins.Stile.Grassetto = True
                    par.Inserisci(ins)
                    par.Inserisci(".")
            End Select
        End If

        '*******************************************
        'Sezione
        '*******************************************
        If pilA_calcol = 2 Then
            'Calcola la sezione
            par = New RelEParagrafo(rel)
            ' In this mode every case first states R, then lists the (b, a) pairs. Mul selects the
            ' multi-side table, and pilA_nrlati = 1 selects the one-side table.
            par.Inserisci("In base ai minuti di resistenza R sono stati calcolati i valori della dimensione ")
            ' No blank line follows this introduction, so the first "R è pari a" paragraph comes
            ' directly under it.
            par.Inserisci("minima della base del pilastro e della distanza assiale delle barre principali.")

            ' The factor blocks are separate Ifs, and the 0.2 and 0.5 ones look only at Mul. With
            ' more than one side and a factor other than exactly 0.2, 0.5 or 0.7, this mode prints
            ' the introduction and no R sentence or pairs.
            If Mul = 0.2 Then
                ' Where a resistance lists two (b, a) pairs, these are alternative combinations
                ' from the table, with the smaller width first. For example, R 90 gives 200 mm
                ' with 31 mm or 300 mm with 25 mm. Every pair listed here also exists as a
                ' bmin_a_mu02 member used by the verification branch, so a change to one list
                ' needs the same change in the other.
                Select Case pilA_rminut
                    Case Resistenza.R030
                        par = New RelEParagrafo(rel)
                        par.Inserisci("R è pari a 30 minuti.")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("I valori ottenuti sono:")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 200 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 25 mm")
                    ' R 60 prints the same 200/25 pair as R 30, so in verification the single
                    ' member b200a25 covers both resistances.
                    Case Resistenza.R060
                        par = New RelEParagrafo(rel)
                        par.Inserisci("R è pari a 60 minuti.")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("I valori ottenuti sono:")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 200 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 25 mm")
                    Case Resistenza.R090
                        par = New RelEParagrafo(rel)
                        par.Inserisci("R è pari a 90 minuti.")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("I valori ottenuti sono:")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 200 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 31 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 300 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 25 mm")
                    ' R 120 lists 250/40 before 350/35, smaller width first, as in the other
                    ' two-pair cases.
                    Case Resistenza.R120
                        par = New RelEParagrafo(rel)
                        par.Inserisci("R è pari a 120 minuti.")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("I valori ottenuti sono:")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 250 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 40 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 350 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 35 mm")
                    ' R 180 and R 240 list one pair each at this factor, so they add four
                    ' paragraphs instead of six.
                    Case Resistenza.R180
                        par = New RelEParagrafo(rel)
                        par.Inserisci("R è pari a 180 minuti.")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("I valori ottenuti sono:")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 350 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 45 mm")
                    ' R 240 gives 350/61. Against R 180 at 350/45, the width stays the same and a
                    ' grows by 16 mm.
                    Case Resistenza.R240
                        par = New RelEParagrafo(rel)
                        par.Inserisci("R è pari a 240 minuti.")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("I valori ottenuti sono:")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 350 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 61 mm")
                End Select
            End If

            ' If the 0.2 block above ran, this test is false, so the two lists never both appear
            ' in one report.
            If Mul = 0.5 Then
                ' These pairs mirror the bmin_a_mu05 members used in verification. For example, R
                ' 60 gives 200/36 or 300/31, matching b200a36 and b300a31.
                Select Case pilA_rminut
                    ' R 30 is the only single-pair case below R 180 at this factor. R 60, R 90 and
                    ' R 120 each list two pairs.
                    Case Resistenza.R030
                        par = New RelEParagrafo(rel)
                        par.Inserisci("R è pari a 30 minuti.")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("I valori ottenuti sono:")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 200 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 25 mm")
                    Case Resistenza.R060
                        par = New RelEParagrafo(rel)
                        par.Inserisci("R è pari a 60 minuti.")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("I valori ottenuti sono:")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 200 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 36 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 300 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 31 mm")
                    ' R 90 gives 300/45 or 400/38, matching bmin_a_mu05.b300a45 and b400a38.
                    Case Resistenza.R090
                        par = New RelEParagrafo(rel)
                        par.Inserisci("R è pari a 90 minuti.")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("I valori ottenuti sono:")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 300 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 45 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 400 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 38 mm")
                    ' R 120 gives 350/45 or 450/40, and the 450 mm option allows 5 mm less axis
                    ' distance.
                    Case Resistenza.R120
                        par = New RelEParagrafo(rel)
                        par.Inserisci("R è pari a 120 minuti.")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("I valori ottenuti sono:")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 350 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 45 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 450 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 40 mm")
                    ' R 180 gives a single 350/63 pair, matching b350a63.
                    Case Resistenza.R180
                        par = New RelEParagrafo(rel)
                        par.Inserisci("R è pari a 180 minuti.")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("I valori ottenuti sono:")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 350 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 63 mm")
                    ' R 240 gives 450/75, the largest axis distance in this table, at the width
                    ' already used by R 120's second pair.
                    Case Resistenza.R240
                        par = New RelEParagrafo(rel)
                        par.Inserisci("R è pari a 240 minuti.")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("I valori ottenuti sono:")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 450 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 75 mm")
                End Select
            End If

            ' A one-side column also leaves Mul at 0.7, so the pilA_nrlati = 2 test keeps it from
            ' getting these rows as well as its own rows from the one-side block below. The 0.2
            ' and 0.5 blocks need no such test, because the one-side branch only ever sets 0.7.
            If Mul = 0.7 And pilA_nrlati = 2 Then
                ' Up to R 120 each resistance lists two combinations, R 180 lists one, and R 240
                ' lists none.
                Select Case pilA_rminut
                    ' At this factor R 30 already lists two pairs, 200/32 and 300/27, where the
                    ' 0.2 and 0.5 lists give a single 200/25.
                    Case Resistenza.R030
                        par = New RelEParagrafo(rel)
                        par.Inserisci("R è pari a 30 minuti.")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("I valori ottenuti sono:")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 200 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 32 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 300 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 27 mm")
                    ' R 60 gives 250/46 or 350/40, matching b250a46 and b350a40 in verification.
                    Case Resistenza.R060
                        par = New RelEParagrafo(rel)
                        par.Inserisci("R è pari a 60 minuti.")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("I valori ottenuti sono:")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 250 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 46 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 350 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 40 mm")
                    ' R 90 gives 350/53 or 450/40, matching b350a53 and b450a40 in verification.
                    Case Resistenza.R090
                        par = New RelEParagrafo(rel)
                        par.Inserisci("R è pari a 90 minuti.")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("I valori ottenuti sono:")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 350 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 53 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 450 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 40 mm")
                    ' R 120 gives 350/57 or 450/51, matching b350a57 and b450a51 in verification.
                    Case Resistenza.R120
                        par = New RelEParagrafo(rel)
                        par.Inserisci("R è pari a 120 minuti.")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("I valori ottenuti sono:")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 350 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 57 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 450 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 51 mm")
                    ' R 180 gives a single 450/70 pair.
                    Case Resistenza.R180
                        par = New RelEParagrafo(rel)
                        par.Inserisci("R è pari a 180 minuti.")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("I valori ottenuti sono:")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 450 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 70 mm")
                    Case Resistenza.R240
                        par = New RelEParagrafo(rel)
                        par.Inserisci("R è pari a 240 minuti.")
                        par = New RelEParagrafo(rel)
                        ' No combination is given for R 240 with this factor, so this case prints
                        ' a sentence saying so instead of b and a rows.
                        par.Inserisci("Non sono rivabili valori.")
                End Select
            End If

            ' This block tests only the side count. With pilA_nrlati = 1, Mul was set to 0.7
            ' above, which fails the 0.2 and 0.5 tests and the two-side 0.7 test, so this is the
            ' only list that prints for one side.
            If pilA_nrlati = 1 Then
                ' The one-side list gives a single pair per resistance. R 30, R 60 and R 90 share
                ' 155/25, which matches bmin_a_mu07_1l.b155a25, the only one-side member those
                ' three map to.
                Select Case pilA_rminut
                    ' R 30, R 60 and R 90 each write an identical 155/25 block, differing only in
                    ' the R sentence.
                    Case Resistenza.R030
                        par = New RelEParagrafo(rel)
                        par.Inserisci("R è pari a 30 minuti.")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("I valori ottenuti sono:")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 155 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 25 mm")
                    Case Resistenza.R060
                        par = New RelEParagrafo(rel)
                        par.Inserisci("R è pari a 60 minuti.")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("I valori ottenuti sono:")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 155 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 25 mm")
                    Case Resistenza.R090
                        par = New RelEParagrafo(rel)
                        par.Inserisci("R è pari a 90 minuti.")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("I valori ottenuti sono:")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 155 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 25 mm")
                    ' R 120 is the first one-side resistance that needs more than 155/25. It gives
                    ' 175/35, 20 mm wider and 10 mm further in.
                    Case Resistenza.R120
                        par = New RelEParagrafo(rel)
                        par.Inserisci("R è pari a 120 minuti.")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("I valori ottenuti sono:")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 175 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 35 mm")
                    ' R 180 gives 230/55, matching bmin_a_mu07_1l.b230a55.
                    Case Resistenza.R180
                        par = New RelEParagrafo(rel)
                        par.Inserisci("R è pari a 180 minuti.")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("I valori ottenuti sono:")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 230 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 55 mm")
                    ' R 240 gives 295/70, matching bmin_a_mu07_1l.b295a70.
                    Case Resistenza.R240
                        par = New RelEParagrafo(rel)
                        par.Inserisci("R è pari a 240 minuti.")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("I valori ottenuti sono:")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("b")
                        ins = New RelTesto("min")
                        ins.StileCrea()
                        ins.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
                        par.Inserisci(ins)
                        par.Inserisci(" = 295 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("a = 70 mm")
                End Select
            End If

        End If

        ' This blank line and the reference below are added after either mode, and also when
        ' pilA_calcol is neither 1 nor 2.
        par = New RelEParagrafo(rel)
        par.Inserisci("")

        par = New RelEParagrafo(rel)
        ' This closing reference is printed in every mode and for either number of exposed sides.
        par.Inserisci("Tali valori sono stati ricavati dalla tabella 5.2a (Cap. 5.3.2) dell'EN 1992-1-2:2004.")

        'Imposto lo stile del paragrafo di default
        Dim stilePar As New RelStilePar

        'Imposto il nome dello stile
        stilePar.Nome = "MideVan Paragrafo"

        ' The default style is registered in rel.Stili and then applied by its Nome, so the name
        ' set above must match the one passed to ParApplicaStile. Both calls run after every
        ' paragraph has been added.
        stilePar.Allineamento = RelStilePar.RelAllTesto.Giustificato
        ' The text style inside the paragraph style sets the character type, font name and height.
        ' The runs built above each set only the one attribute they change (Greco, Pedice or
        ' Grassetto) on their own Stile.
        stilePar.StileTesto.CarTipo = RelStileTes.RelCarTipo.PreDef
        stilePar.StileTesto.CarNome = "Arial"
        stilePar.StileTesto.CarAltezza = 10

        'Inserimento stile paragrafo nella relazione
        rel.Stili.StiParInserisci(stilePar)

        'Inserimento stile paragrafo di default
        rel.ParApplicaStile(stilePar.Nome)

        ' The returned report already holds every paragraph and the registered default style.
        CreaRelazioneTabella = rel

    End Function


#End Region
End Class
