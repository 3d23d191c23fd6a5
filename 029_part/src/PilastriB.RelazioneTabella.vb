Imports System.Math
Imports System.Security
Imports MideVan
Imports MideVan.UMis
Imports MideVan.NorNTC14gen08
Imports MideVan.Calcestruzzo
Imports MideVan.Materiali
Imports MideVan.Morfologie
Imports MideVan.UMisConvenzioni
Imports MideVan.Pilastri
Imports IS_Esterni.ArmaturaCombinazioni
Imports MideVan.ElementiStrut
Imports MideVan.Sezioni
Imports IS_Esterni

Partial Public Class PilastriB
    Inherits System.Windows.Forms.Form

#Region "Dati membri privati"
#End Region
#Region "Costruttori"
#End Region
#Region "Proprietà condivise"
#End Region
#Region "Proprietà"
#End Region
#Region "Dati membri pubblici"
#End Region
#Region "Funzioni e  subroutine private"
#End Region
#Region "Funzioni e  subroutine friend"
    ''' <summary>
    ''' Builds the fire-resistance report for the column and returns it with the base paragraph
    ''' style applied. pilB_calcol sets the direction of the lookup. With 1, the report prints the
    ''' b_min / a pair held in one of the pilB_ba_* fields and then the minutes held in pilB_rminut.
    ''' With 2, it prints pilB_rminut first and then every b_min / a pair listed for it. Any other
    ''' value still produces the data, ω and n sections, but no lookup result. The lookup result is
    ''' read from stored fields and is not derived here, so those fields must already agree with
    ''' each other before the call.
    ''' </summary>
    Public Function CreaRelazioneTabella() As MideVan.RelRelazione
        Dim convMIS As UMisConvenzioni = UMisConvenzioni.Predefinito
        Dim ottMIS As UMis.OpzTesto = UMis.OpzTesto.Predefinito
        Dim iter As Integer = 1
        ' relTestoCK1 is the one variable used for every styled run in the method: each subscript,
        ' superscript, ω and the bold minutes text. Each run follows the same steps: assign a New
        ' RelTesto, call StileCrea, set one style property, then call Inserisci. A fresh object is
        ' made for each run, so reassigning the variable for the next symbol does not restyle runs
        ' already passed to a paragraph.
        Dim relTestoCK1 As RelTesto
        ' Paragraphs reach the report only through the rel passed to their constructors, and
        ' nothing adds them later. The order of the New calls below is therefore the order of the
        ' printed text.
        Dim rel As New MideVan.RelRelazione
        Dim relELenco As RelELista
        ' The title is created in its own declaration, right after rel exists, so it comes before
        ' the blank and description paragraphs below. It is passed the value 1 and rel. Its text
        ' names the same standard that the source note at the end of the report cites.
        Dim relETitolo As New RelETitolo("Metodo tabellare per il calcolo della resistenza al fuoco secondo l'EN 1992-1-2: 2004", 1, rel)
        ' relEParagrafo is one variable reused for every paragraph. Assigning New
        ' RelEParagrafo(rel) starts the next paragraph, and every Inserisci after that goes to the
        ' new one. Text meant for a given paragraph must therefore be inserted before the next
        ' New, because the variable no longer points at the earlier paragraph.
        Dim relEParagrafo As RelEParagrafo
        ' An empty Inserisci produces a blank paragraph. The report uses these only as vertical
        ' spacing, so adding or removing one changes layout, not content.
        relEParagrafo = New RelEParagrafo(rel)
        ' This first blank paragraph separates the title from the description line.
        relEParagrafo.Inserisci("")
        ' The description gets a paragraph of its own. Inserting it into the blank paragraph above
        ' would remove the empty line between the title and the description.
        relEParagrafo = New RelEParagrafo(rel)
        ' The description is appended after a fixed label, in its own paragraph.
        relEParagrafo.Inserisci("Descrizione caso: " + pilB_descri)

        ' This blank paragraph separates the description from the sentence that states which
        ' element is calculated.
        relEParagrafo = New RelEParagrafo(rel)
        relEParagrafo.Inserisci("")

        relEParagrafo = New RelEParagrafo(rel)
        ' The element type is fixed text and reads no field, so every report built here describes
        ' a column, whatever the stored data.
        relEParagrafo.Inserisci("Il calcolo in esame riguarda un pilastro.")


        ' The concrete class and the steel sentence below are both inserted into this one
        ' paragraph, so the materials statement prints as a single block.
        relEParagrafo = New RelEParagrafo(rel)
        ' Worked case: pilB_cls_ec = C25_30 and pilB_acc_ec = C produce one paragraph from four
        ' Inserisci calls on this object. It reads "Il tipo di calcestruzzo utilizzato è: C25/30.
        ' Il tipo di acciaio utilizzato è: B450C."
        relEParagrafo.Inserisci("Il tipo di calcestruzzo utilizzato è: ")
        ' Only the listed classes print a name. Any other class leaves the sentence ending at "è:
        ' " with nothing after it. Each case writes the class with a slash and supplies the
        ' closing period, e.g. C25_30 prints "C25/30.".
        Select Case pilB_cls_ec

            ' Case Is = tests pilB_cls_ec for equality with the named member, and the parentheses
            ' leave the value unchanged. Select Case runs only the first case that matches, so at
            ' most one class name is written.
            Case Is = (MideVan.NorNTC14gen08.ClasseCLS.C8_10)
                relEParagrafo.Inserisci("C8/10.")

            Case Is = (MideVan.NorNTC14gen08.ClasseCLS.C12_15)
                relEParagrafo.Inserisci("C12/15.")

            Case Is = (MideVan.NorNTC14gen08.ClasseCLS.C16_20)
                relEParagrafo.Inserisci("C16/20.")

            Case Is = (MideVan.NorNTC14gen08.ClasseCLS.C20_25)
                relEParagrafo.Inserisci("C20/25.")

            Case Is = (MideVan.NorNTC14gen08.ClasseCLS.C25_30)
                relEParagrafo.Inserisci("C25/30.")

            Case Is = (MideVan.NorNTC14gen08.ClasseCLS.C28_35)
                relEParagrafo.Inserisci("C28/35.")

            Case Is = (MideVan.NorNTC14gen08.ClasseCLS.C32_40)
                relEParagrafo.Inserisci("C32/40.")

            Case Is = (MideVan.NorNTC14gen08.ClasseCLS.C35_45)
                relEParagrafo.Inserisci("C35/45.")

            Case Is = (MideVan.NorNTC14gen08.ClasseCLS.C40_50)
                relEParagrafo.Inserisci("C40/50.")

            Case Is = (MideVan.NorNTC14gen08.ClasseCLS.C45_55)
                relEParagrafo.Inserisci("C45/55.")

            Case Is = (MideVan.NorNTC14gen08.ClasseCLS.C50_60)
                relEParagrafo.Inserisci("C50/60.")

            Case Is = (MideVan.NorNTC14gen08.ClasseCLS.C55_67)
                relEParagrafo.Inserisci("C55/67.")

            Case Is = (MideVan.NorNTC14gen08.ClasseCLS.C60_75)
                relEParagrafo.Inserisci("C60/75.")

            Case Is = (MideVan.NorNTC14gen08.ClasseCLS.C70_85)
                relEParagrafo.Inserisci("C70/85.")

            Case Is = (MideVan.NorNTC14gen08.ClasseCLS.C80_95)
                relEParagrafo.Inserisci("C80/95.")

            ' C90_105 is the last class with a case. Each printed name is the member name with the
            ' underscore replaced by a slash, so a new class needs its own case written the same
            ' way, closing period included.
            Case Is = (MideVan.NorNTC14gen08.ClasseCLS.C90_105)
                relEParagrafo.Inserisci("C90/105.")


        End Select

        ' The leading space separates this sentence from the concrete class written just before it
        ' in the same paragraph. The steel letter is appended directly, so ClasseBar.C gives
        ' "B450C.". Only A and C are handled; any other class leaves "B450" with no letter and no
        ' period.
        relEParagrafo.Inserisci(" Il tipo di acciaio utilizzato è: B450")

        Select Case pilB_acc_ec

            Case Is = (MideVan.NorNTC14gen08.ClasseBar.A)
                relEParagrafo.Inserisci("A.")

            Case Is = (MideVan.NorNTC14gen08.ClasseBar.C)
                relEParagrafo.Inserisci("C.")
        End Select

        ' This blank paragraph separates the materials statement from the data block.
        relEParagrafo = New RelEParagrafo(rel)
        relEParagrafo.Inserisci("")

        relEParagrafo = New RelEParagrafo(rel)
        ' "Dati:" is an ordinary paragraph, not a RelETitolo. It therefore receives the same base
        ' style as the data lines below when ParApplicaStile runs at the end.
        relEParagrafo.Inserisci("Dati:")

        ' Each symbol is built from runs: the base letter as plain text, then a separate RelTesto
        ' for the subscript or superscript. On every run, StileCrea is called before Stile is set,
        ' and new runs should keep that order. Here "A", a subscript "s", the value and a
        ' superscript "2" read As = … cm².
        relEParagrafo = New RelEParagrafo(rel)
        ' Each data item opens its own paragraph. The data block therefore prints four lines in
        ' this order: As, fyd, Ac, fcd.
        relEParagrafo.Inserisci("A")
        relTestoCK1 = New RelTesto("s")
        relTestoCK1.StileCrea()
        relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        relEParagrafo.Inserisci(relTestoCK1)
        ' CType follows the current culture and adds no group separators. A fractional area such
        ' as 12.5 prints as "12,5" under an Italian culture.
        relEParagrafo.Inserisci(" = " + CType(pilB_acc_as, String) + " cm")
        ' The superscript run comes right after the plain " cm", so the unit reads cm² with no
        ' gap. The description inserted next starts with its own space so that it does not run
        ' into the exponent.
        relTestoCK1 = New RelTesto("2") : relTestoCK1.StileCrea() : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Apice : relEParagrafo.Inserisci(relTestoCK1)
        relEParagrafo.Inserisci(" area di acciaio")


        ' The fyd line repeats the As pattern: plain "f", then "yd" as a subscript run, then the
        ' value and the unit.
        relEParagrafo = New RelEParagrafo(rel)
        relEParagrafo.Inserisci("f")
        relTestoCK1 = New RelTesto("yd")
        relTestoCK1.StileCrea()
        relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        relEParagrafo.Inserisci(relTestoCK1)
        ' fyd is recomputed here from the steel class with a factor of 1.15, not read from a
        ' stored field. The ω and n printed later come from Calcola_omega and Calcola_n, so the
        ' report is consistent only if those use the same fyd. N0 rounds to whole daN/cm² and adds
        ' group separators: 3913.04 prints as "3,913" under an English culture and as "3.913"
        ' under an Italian one.
        relEParagrafo.Inserisci(" = " + String.Format("{0:N0}", BarFyd(BarFyk(pilB_acc_ec), 1.15)))
        ' The unit is split around the exponent. " daN/cm" is plain text and the 2 is the
        ' superscript run on the next line. Unlike the area lines, no description follows the unit
        ' on the strength lines.
        relEParagrafo.Inserisci(" daN/cm")
        relTestoCK1 = New RelTesto("2") : relTestoCK1.StileCrea() : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Apice : relEParagrafo.Inserisci(relTestoCK1)

        relEParagrafo = New RelEParagrafo(rel)

        ' The concrete area line mirrors the steel area line. pilB_cls_ac is printed as stored,
        ' without rounding, so 900 prints "900".
        relEParagrafo.Inserisci("A")
        relTestoCK1 = New RelTesto("c")
        relTestoCK1.StileCrea()
        relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        relEParagrafo.Inserisci(relTestoCK1)
        ' Same run pattern as As: plain "A", subscript "c", the value with current-culture
        ' formatting, then a superscript "2" for cm².
        relEParagrafo.Inserisci(" = " + CType(pilB_cls_ac, String) + " cm")
        relTestoCK1 = New RelTesto("2") : relTestoCK1.StileCrea() : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Apice : relEParagrafo.Inserisci(relTestoCK1)
        ' This description ends the Ac line. The next paragraph, fcd, carries no description, like
        ' fyd.
        relEParagrafo.Inserisci(" area di calcestruzzo")

        relEParagrafo = New RelEParagrafo(rel)
        ' Plain "f" and a subscript "cd". As with fyd, the value printed next is computed in this
        ' method from pilB_cls_ec through ClsFck and then ClsFcd. No stored design-strength field
        ' is read.
        relEParagrafo.Inserisci("f")
        relTestoCK1 = New RelTesto("cd")
        relTestoCK1.StileCrea()
        relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        relEParagrafo.Inserisci(relTestoCK1)
        ' No factor is passed, so fcd follows ClsFcd's own default. The same consistency with
        ' Calcola_omega and Calcola_n applies. With N0, a value of 141.67 prints as "142".
        relEParagrafo.Inserisci(" = " + String.Format("{0:N0}", ClsFcd(ClsFck(pilB_cls_ec))))
        ' The unit is split the same way as on the fyd line: " daN/cm" in plain text, then a
        ' superscript 2.
        relEParagrafo.Inserisci(" daN/cm")
        relTestoCK1 = New RelTesto("2") : relTestoCK1.StileCrea() : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Apice : relEParagrafo.Inserisci(relTestoCK1)

        ' Mode 1: the column width and axis distance are given and the resistance follows. The
        ' pair is read from the one pilB_ba_* field that matches the anchor pair (n, ω). The other
        ' eleven fields are ignored, so a value stored in the wrong field never reaches the
        ' report.
        If pilB_calcol = 1 Then

            ' Mode 1 opens one paragraph here. Every n and ω branch below appends to it instead of
            ' creating a new one, which is why the closing description after the n chain lands on
            ' the same line.
            relEParagrafo = New RelEParagrafo(rel)

            ' The b_min symbol is built as in the mode 2 pairs further down: plain "b" followed by
            ' a subscript "min" run.
            relEParagrafo.Inserisci("b")
            relTestoCK1 = New RelTesto("min")
            relTestoCK1.StileCrea()
            relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
            relEParagrafo.Inserisci(relTestoCK1)
            ' The label and the selected pair share one paragraph, which the text inserted after
            ' the n branches closes. If no case matches, the label is followed directly by that
            ' closing text with no value between.
            relEParagrafo.Inserisci(" / a = ")


            ' These are exact Double comparisons. pilB_nutili must hold one of the anchor values
            ' 0.15, 0.3, 0.5 or 0.7 exactly as these literals produce them. A computed load level
            ' such as 0.43 matches no branch and no pair is printed. The same rule applies to
            ' pilB_omegau against 0.1, 0.5 and 1.
            If pilB_nutili = 0.15 Then

                ' The ω branches compare against 0.1, 0.5 and 1. As Doubles, 1 and 1.0 are the
                ' same value, so the mixed spelling across the file selects the same branch.
                If (pilB_omegau = 0.1) Then
                    ' Each member name encodes the pair, e.g. b150a25 is b = 150 mm and a = 25 mm.
                    ' The printed text must stay in step with the name, since nothing else checks
                    ' it.
                    Select Case pilB_ba_015_01

                        ' The eleven cases for n 0.15, ω 0.1 are the same pairs mode 2 prints for
                        ' this n and ω from R30 to R240. Mode 2 gives 150/25 for R30, 150/30 or
                        ' 200/25 for R60, 200/40 or 250/25 for R90, 250/50 or 350/25 for R120,
                        ' 400/50 or 500/25 for R180, and 500/60 or 550/25 for R240. A pair changed
                        ' in one mode and not the other makes the two reports state different
                        ' tables.
                        Case Is = bmin_a_n015_omega01.b150a25
                            relEParagrafo.Inserisci("150 mm / 25 mm")

                        ' b150a30 and b200a25 are the two R60 alternatives in mode 2. The mode 1
                        ' conclusion prints pilB_rminut, so for either of these pairs it states 60
                        ' minuti only if that field holds R060.
                        Case Is = bmin_a_n015_omega01.b150a30
                            relEParagrafo.Inserisci("150 mm / 30 mm")

                        Case Is = bmin_a_n015_omega01.b200a25
                            relEParagrafo.Inserisci("200 mm / 25 mm")

                        ' b200a40 pairs with b250a25 as the two R90 alternatives in the mode 2
                        ' table for this n and ω.
                        Case Is = bmin_a_n015_omega01.b200a40
                            relEParagrafo.Inserisci("200 mm / 40 mm")

                        Case Is = bmin_a_n015_omega01.b250a25
                            relEParagrafo.Inserisci("250 mm / 25 mm")

                        ' b250a50 and b350a25 are the two R120 alternatives in mode 2 for n 0.15,
                        ' ω 0.1.
                        Case Is = bmin_a_n015_omega01.b250a50
                            relEParagrafo.Inserisci("250 mm / 50 mm")

                        Case Is = bmin_a_n015_omega01.b350a25
                            relEParagrafo.Inserisci("350 mm / 25 mm")

                        ' b400a50 and b500a25 are the R180 alternatives. The narrower column needs
                        ' twice the axis distance of the wider one.
                        Case Is = bmin_a_n015_omega01.b400a50
                            relEParagrafo.Inserisci("400 mm / 50 mm")

                        Case Is = bmin_a_n015_omega01.b500a25
                            relEParagrafo.Inserisci("500 mm / 25 mm")

                        ' b500a60 and b550a25 are the R240 alternatives. 550/25 is the widest pair
                        ' in this list.
                        Case Is = bmin_a_n015_omega01.b500a60
                            relEParagrafo.Inserisci("500 mm / 60 mm")

                        Case Is = bmin_a_n015_omega01.b550a25
                            relEParagrafo.Inserisci("550 mm / 25 mm")


                    End Select


                ElseIf (pilB_omegau = 0.5) Then

                    ' n 0.15, ω 0.5: nine pairs, from 150/25 up to 500/25.
                    Select Case pilB_ba_015_05

                        ' The nine cases match mode 2 for n 0.15, ω 0.5. Mode 2 gives 150/25 for
                        ' both R30 and R60, 150/35 or 200/25 for R90, 200/45 or 300/25 for R120,
                        ' 300/45 or 450/25 for R180, and 450/45 or 500/25 for R240. Because 150/25
                        ' covers two durations, a stored b150a25 alone does not fix the minutes.
                        ' The conclusion states whatever pilB_rminut holds.
                        Case Is = bmin_a_n015_omega05.b150a25
                            relEParagrafo.Inserisci("150 mm / 25 mm")

                        Case Is = bmin_a_n015_omega05.b150a35
                            relEParagrafo.Inserisci("150 mm / 35 mm")

                        Case Is = bmin_a_n015_omega05.b200a25
                            relEParagrafo.Inserisci("200 mm / 25 mm")

                        Case Is = bmin_a_n015_omega05.b200a45
                            relEParagrafo.Inserisci("200 mm / 45 mm")

                        Case Is = bmin_a_n015_omega05.b300a25
                            relEParagrafo.Inserisci("300 mm / 25 mm")

                        Case Is = bmin_a_n015_omega05.b300a45
                            relEParagrafo.Inserisci("300 mm / 45 mm")

                        Case Is = bmin_a_n015_omega05.b450a25
                            relEParagrafo.Inserisci("450 mm / 25 mm")

                        Case Is = bmin_a_n015_omega05.b450a45
                            relEParagrafo.Inserisci("450 mm / 45 mm")

                        Case Is = bmin_a_n015_omega05.b500a25
                            relEParagrafo.Inserisci("500 mm / 25 mm")

                    End Select
                ElseIf (pilB_omegau = 1) Then
                    ' n 0.15, ω 1: eight pairs, from 150/25 up to 500/25.
                    Select Case pilB_ba_015_10

                        ' The eight cases match mode 2 for n 0.15, ω 1. Mode 2 gives 150/25 for
                        ' R30 and R60, 200/25 for R90, 200/40 or 250/25 for R120, 300/35 or 400/25
                        ' for R180, and 400/45 or 500/25 for R240. As with ω 0.5, b150a25 stands
                        ' for two durations.
                        Case Is = bmin_a_n015_omega10.b150a25
                            relEParagrafo.Inserisci("150 mm / 25 mm")

                        Case Is = bmin_a_n015_omega10.b200a25
                            relEParagrafo.Inserisci("200 mm / 25 mm")

                        Case Is = bmin_a_n015_omega10.b200a40
                            relEParagrafo.Inserisci("200 mm / 40 mm")

                        Case Is = bmin_a_n015_omega10.b250a25
                            relEParagrafo.Inserisci("250 mm / 25 mm")

                        Case Is = bmin_a_n015_omega10.b300a35
                            relEParagrafo.Inserisci("300 mm / 35 mm")

                        Case Is = bmin_a_n015_omega10.b400a25
                            relEParagrafo.Inserisci("400 mm / 25 mm")

                        Case Is = bmin_a_n015_omega10.b400a45
                            relEParagrafo.Inserisci("400 mm / 45 mm")

                        Case Is = bmin_a_n015_omega10.b500a25
                            relEParagrafo.Inserisci("500 mm / 25 mm")

                    End Select

                End If
            ElseIf pilB_nutili = 0.3 Then

                ' Under n 0.3 the ω tests are the same three exact comparisons used under n 0.15.
                ' An ω such as 0.25 fails all three, so none of the lists below is read and only
                ' the label and the closing text print.
                If (pilB_omegau = 0.1) Then

                    ' Mode 1 lists pairs for n 0.3, ω 0.1, from 150/25 up to 600/25. The minutes
                    ' themselves come from pilB_rminut.
                    Select Case pilB_ba_030_01

                        ' The ten cases match mode 2 for n 0.3, ω 0.1. Mode 2 gives 150/25 for
                        ' R30, 200/40 or 300/25 for R60, 300/40 or 400/25 for R90, 400/50 or
                        ' 550/25 for R120, 500/60 or 550/25 for R180, and 550/40 or 600/25 for
                        ' R240. b550a25 is the wider option for both R120 and R180.
                        Case Is = bmin_a_n030_omega01.b150a25
                            relEParagrafo.Inserisci("150 mm / 25 mm")

                        Case Is = bmin_a_n030_omega01.b200a40
                            relEParagrafo.Inserisci("200 mm / 40 mm")

                        Case Is = bmin_a_n030_omega01.b300a25
                            relEParagrafo.Inserisci("300 mm / 25 mm")

                        Case Is = bmin_a_n030_omega01.b300a40
                            relEParagrafo.Inserisci("300 mm / 40 mm")

                        Case Is = bmin_a_n030_omega01.b400a25
                            relEParagrafo.Inserisci("400 mm / 25 mm")

                        Case Is = bmin_a_n030_omega01.b400a50
                            relEParagrafo.Inserisci("400 mm / 50 mm")

                        Case Is = bmin_a_n030_omega01.b500a60
                            relEParagrafo.Inserisci("500 mm / 60 mm")

                        Case Is = bmin_a_n030_omega01.b550a25
                            relEParagrafo.Inserisci("550 mm / 25 mm")

                        Case Is = bmin_a_n030_omega01.b550a40
                            relEParagrafo.Inserisci("550 mm / 40 mm")

                        Case Is = bmin_a_n030_omega01.b600a25
                            relEParagrafo.Inserisci("600 mm / 25 mm")


                    End Select

                ElseIf (pilB_omegau = 0.5) Then
                    ' n 0.3, ω 0.5: ten pairs, from 150/25 up to 600/25.
                    Select Case pilB_ba_030_05

                        ' The ten cases match mode 2 for n 0.3, ω 0.5. Mode 2 gives 150/25 for
                        ' R30, 150/35 or 200/25 for R60, 200/45 or 300/25 for R90, 300/45 or
                        ' 550/25 for R120, 450/50 or 600/25 for R180, and 550/55 or 600/25 for
                        ' R240. b600a25 is the wider option for both R180 and R240.
                        Case Is = bmin_a_n030_omega05.b150a25
                            relEParagrafo.Inserisci("150 mm / 25 mm")

                        Case Is = bmin_a_n030_omega05.b150a35
                            relEParagrafo.Inserisci("150 mm / 35 mm")

                        Case Is = bmin_a_n030_omega05.b200a25
                            relEParagrafo.Inserisci("200 mm / 25 mm")

                        Case Is = bmin_a_n030_omega05.b200a45
                            relEParagrafo.Inserisci("200 mm / 45 mm")

                        Case Is = bmin_a_n030_omega05.b300a25
                            relEParagrafo.Inserisci("300 mm / 25 mm")

                        Case Is = bmin_a_n030_omega05.b300a45
                            relEParagrafo.Inserisci("300 mm / 45 mm")

                        Case Is = bmin_a_n030_omega05.b450a50
                            relEParagrafo.Inserisci("450 mm / 50 mm")

                        Case Is = bmin_a_n030_omega05.b550a25
                            relEParagrafo.Inserisci("550 mm / 25 mm")

                        Case Is = bmin_a_n030_omega05.b550a55
                            relEParagrafo.Inserisci("550 mm / 55 mm")

                        Case Is = bmin_a_n030_omega05.b600a25
                            relEParagrafo.Inserisci("600 mm / 25 mm")

                    End Select
                ElseIf (pilB_omegau = 1.0) Then
                    ' n 0.3, ω 1: eleven pairs, including 600/30 as the widest.
                    Select Case pilB_ba_030_10

                        ' The eleven cases match mode 2 for n 0.3, ω 1. Mode 2 gives 150/25 for
                        ' R30, 150/30 or 200/25 for R60, 200/40 or 300/25 for R90, 250/50 or
                        ' 400/25 for R120, 450/50 or 550/25 for R180, and 500/40 or 600/30 for
                        ' R240.
                        Case Is = bmin_a_n030_omega10.b150a25
                            relEParagrafo.Inserisci("150 mm / 25 mm")

                        Case Is = bmin_a_n030_omega10.b150a30
                            relEParagrafo.Inserisci("150 mm / 30 mm")

                        Case Is = bmin_a_n030_omega10.b200a25
                            relEParagrafo.Inserisci("200 mm / 25 mm")

                        Case Is = bmin_a_n030_omega10.b200a40
                            relEParagrafo.Inserisci("200 mm / 40 mm")

                        Case Is = bmin_a_n030_omega10.b250a50
                            relEParagrafo.Inserisci("250 mm / 50 mm")

                        Case Is = bmin_a_n030_omega10.b300a25
                            relEParagrafo.Inserisci("300 mm / 25 mm")

                        Case Is = bmin_a_n030_omega10.b400a25
                            relEParagrafo.Inserisci("400 mm / 25 mm")

                        Case Is = bmin_a_n030_omega10.b450a50
                            relEParagrafo.Inserisci("450 mm / 50 mm")

                        Case Is = bmin_a_n030_omega10.b500a40
                            relEParagrafo.Inserisci("500 mm / 40 mm")

                        Case Is = bmin_a_n030_omega10.b550a25
                            relEParagrafo.Inserisci("550 mm / 25 mm")

                        Case Is = bmin_a_n030_omega10.b600a30
                            relEParagrafo.Inserisci("600 mm / 30 mm")


                    End Select
                End If
            ElseIf pilB_nutili = 0.5 Then
                ' The n 0.5 branch reads the pilB_ba_050_* fields and uses the same three exact ω
                ' comparisons as the other load levels.
                If (pilB_omegau = 0.1) Then


                    ' n 0.5, ω 0.1: no 150 mm pair. The list starts at 200/30.
                    Select Case pilB_ba_050_01

                        ' The nine cases match mode 2 for n 0.5, ω 0.1. Mode 2 gives 200/30 or
                        ' 250/25 for R30, 300/40 or 500/25 for R60, 500/50 or 550/25 for R90,
                        ' 550/25 alone for R120, 550/60 or 600/30 for R180, and 600/75 alone for
                        ' R240. b550a25 therefore serves both R90 and R120.
                        Case Is = bmin_a_n050_omega01.b200a30
                            relEParagrafo.Inserisci("200 mm / 30 mm")


                        Case Is = bmin_a_n050_omega01.b250a25
                            relEParagrafo.Inserisci("250 mm / 25 mm")


                        Case Is = bmin_a_n050_omega01.b300a40
                            relEParagrafo.Inserisci("300 mm / 40 mm")


                        Case Is = bmin_a_n050_omega01.b500a25
                            relEParagrafo.Inserisci("500 mm / 25 mm")

                        Case Is = bmin_a_n050_omega01.b500a50
                            relEParagrafo.Inserisci("500 mm / 50 mm")


                        Case Is = bmin_a_n050_omega01.b550a25
                            relEParagrafo.Inserisci("550 mm / 25 mm")


                        Case Is = bmin_a_n050_omega01.b550a60
                            relEParagrafo.Inserisci("550 mm / 60 mm")


                        Case Is = bmin_a_n050_omega01.b600a30
                            relEParagrafo.Inserisci("600 mm / 30 mm")


                        Case Is = bmin_a_n050_omega01.b600a75
                            relEParagrafo.Inserisci("600 mm / 75 mm")

                    End Select
                ElseIf (pilB_omegau = 0.5) Then

                    ' n 0.5, ω 0.5: ten pairs, three of them at 600 mm.
                    Select Case pilB_ba_050_05

                        ' The ten cases match mode 2 for n 0.5, ω 0.5. Mode 2 gives 150/25 for
                        ' R30, 250/35 or 350/25 for R60, 300/45 or 550/25 for R90, 450/50 or
                        ' 600/25 for R120, 500/60 or 600/50 for R180, and 600/70 alone for R240.
                        Case Is = bmin_a_n050_omega05.b150a25
                            relEParagrafo.Inserisci("150 mm / 25 mm")


                        Case Is = bmin_a_n050_omega05.b250a35
                            relEParagrafo.Inserisci("250 mm / 35 mm")


                        Case Is = bmin_a_n050_omega05.b300a45
                            relEParagrafo.Inserisci("300 mm / 45 mm")


                        Case Is = bmin_a_n050_omega05.b350a25
                            relEParagrafo.Inserisci("350 mm / 25 mm")


                        Case Is = bmin_a_n050_omega05.b450a50
                            relEParagrafo.Inserisci("450 mm / 50 mm")


                        Case Is = bmin_a_n050_omega05.b500a60
                            relEParagrafo.Inserisci("500 mm / 60 mm")

                        Case Is = bmin_a_n050_omega05.b550a25
                            relEParagrafo.Inserisci("550 mm / 25 mm")


                        Case Is = bmin_a_n050_omega05.b600a25
                            relEParagrafo.Inserisci("600 mm / 25 mm")

                        Case Is = bmin_a_n050_omega05.b600a50
                            relEParagrafo.Inserisci("600 mm / 50 mm")


                        Case Is = bmin_a_n050_omega05.b600a70
                            relEParagrafo.Inserisci("600 mm / 70 mm")


                    End Select

                ElseIf (pilB_omegau = 1.0) Then
                    ' n 0.5, ω 1: eight pairs, ending at 600/30.
                    Select Case pilB_ba_050_10

                        ' For n 0.5, ω 1, mode 2 prints the following, and each of these pairs has
                        ' a case here: 150/25 for R30, 200/40 or 400/25 for R60, 250/40 or 550/25
                        ' for R90, 450/45 or 600/30 for R120, and 500/60 as the first R180
                        ' alternative.
                        Case Is = bmin_a_n050_omega10.b150a25
                            relEParagrafo.Inserisci("150 mm / 25 mm")


                        Case Is = bmin_a_n050_omega10.b200a40
                            relEParagrafo.Inserisci("200 mm / 40 mm")


                        Case Is = bmin_a_n050_omega10.b250a40
                            relEParagrafo.Inserisci("250 mm / 40 mm")


                        Case Is = bmin_a_n050_omega10.b400a25
                            relEParagrafo.Inserisci("400 mm / 25 mm")


                        Case Is = bmin_a_n050_omega10.b450a45
                            relEParagrafo.Inserisci("450 mm / 45 mm")


                        Case Is = bmin_a_n050_omega10.b500a60
                            relEParagrafo.Inserisci("500 mm / 60 mm")


                        Case Is = bmin_a_n050_omega10.b550a25
                            relEParagrafo.Inserisci("550 mm / 25 mm")


                        Case Is = bmin_a_n050_omega10.b600a30
                            relEParagrafo.Inserisci("600 mm / 30 mm")


                    End Select
                End If
            ElseIf pilB_nutili = 0.7 Then

                ' n 0.7 is the highest anchor. It is the only load level whose mode 1 lists
                ' contain a bmag600 member.
                If (pilB_omegau = 0.1) Then


                    ' n 0.7, ω 0.1: starts at 300/30 and includes bmag600.
                    Select Case pilB_ba_070_01

                        ' The eight cases match mode 2 for n 0.7, ω 0.1. Mode 2 gives 300/30 or
                        ' 350/25 for R30, 500/25 alone for R60, 550/40 or 600/25 for R90, and
                        ' 550/60 or 600/45 for R120. R180 and R240 both give only b_min > 600 mm,
                        ' which bmag600 stands for here.
                        Case Is = bmin_a_n070_omega01.b300a30
                            relEParagrafo.Inserisci("300 mm / 30 mm")


                        Case Is = bmin_a_n070_omega01.b350a25
                            relEParagrafo.Inserisci("350 mm / 25 mm")


                        Case Is = bmin_a_n070_omega01.b500a25
                            relEParagrafo.Inserisci("500 mm / 25 mm")


                        Case Is = bmin_a_n070_omega01.b550a40
                            relEParagrafo.Inserisci("550 mm / 40 mm")


                        Case Is = bmin_a_n070_omega01.b550a60
                            relEParagrafo.Inserisci("550 mm / 60 mm")


                        Case Is = bmin_a_n070_omega01.b600a25
                            relEParagrafo.Inserisci("600 mm / 25 mm")


                        Case Is = bmin_a_n070_omega01.b600a45
                            relEParagrafo.Inserisci("600 mm / 45 mm")


                        ' bmag600 prints only "> 600 mm", with no a value. Mode 2 likewise prints
                        ' only b_min > 600 mm where its table reaches this width.
                        Case Is = bmin_a_n070_omega01.bmag600
                            relEParagrafo.Inserisci("> 600 mm")


                    End Select
                ElseIf (pilB_omegau = 0.5) Then

                    ' n 0.7, ω 0.5: starts at 200/30 and includes bmag600.
                    Select Case pilB_ba_070_05

                        ' The ten cases match mode 2 for n 0.7, ω 0.5. Mode 2 gives 200/30 or
                        ' 250/25 for R30, 350/40 or 550/25 for R60, 500/50 or 600/40 for R90,
                        ' 500/60 or 600/50 for R120, and 600/75 alone for R180. Only R240 gives
                        ' b_min > 600 mm.
                        Case Is = bmin_a_n070_omega05.b200a30
                            relEParagrafo.Inserisci("200 mm / 30 mm")


                        Case Is = bmin_a_n070_omega05.b250a25
                            relEParagrafo.Inserisci("250 mm / 25 mm")


                        Case Is = bmin_a_n070_omega05.b350a40
                            relEParagrafo.Inserisci("350 mm / 40 mm")


                        Case Is = bmin_a_n070_omega05.b500a50
                            relEParagrafo.Inserisci("500 mm / 50 mm")


                        Case Is = bmin_a_n070_omega05.b500a60
                            relEParagrafo.Inserisci("500 mm / 60 mm")


                        Case Is = bmin_a_n070_omega05.b550a25
                            relEParagrafo.Inserisci("550 mm / 25 mm")


                        Case Is = bmin_a_n070_omega05.b600a40
                            relEParagrafo.Inserisci("600 mm / 40 mm")


                        Case Is = bmin_a_n070_omega05.b600a50
                            relEParagrafo.Inserisci("600 mm / 50 mm")


                        Case Is = bmin_a_n070_omega05.b600a75
                            relEParagrafo.Inserisci("600 mm / 75 mm")


                        Case Is = bmin_a_n070_omega05.bmag600
                            relEParagrafo.Inserisci("> 600 mm")


                    End Select
                ElseIf (pilB_omegau = 1) Then
                    ' n 0.7, ω 1: starts at 200/30, and its bmag600 text carries a leading space.
                    Select Case pilB_ba_070_10

                        ' The eight cases match mode 2 for n 0.7, ω 1. Mode 2 gives 200/30 or
                        ' 300/25 for R30, 300/50 or 600/30 for R60, 500/50 or 600/45 for R90, and
                        ' 600/60 alone for R120. R180 and R240 both give b_min > 600 mm.
                        Case Is = bmin_a_n070_omega10.b200a30
                            relEParagrafo.Inserisci("200 mm / 30 mm")


                        Case Is = bmin_a_n070_omega10.b300a25
                            relEParagrafo.Inserisci("300 mm / 25 mm")

                        Case Is = bmin_a_n070_omega10.b300a50
                            relEParagrafo.Inserisci("300 mm / 50 mm")


                        Case Is = bmin_a_n070_omega10.b500a50
                            relEParagrafo.Inserisci("500 mm / 50 mm")


                        Case Is = bmin_a_n070_omega10.b600a30
                            relEParagrafo.Inserisci("600 mm / 30 mm")


                        Case Is = bmin_a_n070_omega10.b600a45
                            relEParagrafo.Inserisci("600 mm / 45 mm")


                        Case Is = bmin_a_n070_omega10.b600a60
                            relEParagrafo.Inserisci("600 mm / 60 mm")


                        Case Is = bmin_a_n070_omega10.bmag600
                            ' Appended after the " / a = " label, this text leaves two spaces
                            ' before ">" on the printed line, while the ω 0.1 and ω 0.5 cases
                            ' leave one.
                            relEParagrafo.Inserisci(" > 600 mm")


                    End Select
                End If
            End If
            ' This is appended to the paragraph opened for b_min / a whichever branch ran,
            ' including when no case matched.
            relEParagrafo.Inserisci(" dimensione minima pilastro / copriferro delle barre principali di ancoraggio")
        ElseIf pilB_calcol = 2 Then

            ' In mode 2 the minutes appear as an input statement straight after the data block,
            ' before N0Ed,fi. The pairs derived from them are printed only later, under the
            ' conclusion sentence.
            relEParagrafo = New RelEParagrafo(rel)
            ' In mode 2, pilB_rminut is stated here and then drives the b_min / a lookup further
            ' down. A value outside the six cases leaves this paragraph empty.
            Select Case pilB_rminut

                ' Mode 2 states the minutes as "R = 30 minuti Resistenza al fuoco", while the mode
                ' 1 conclusion prints only "30 minuti" in bold. The two wordings live in separate
                ' Select blocks, so a change of wording has to be made in both.
                Case Is = Resistenza.R030
                    relEParagrafo.Inserisci("R = 30 minuti Resistenza al fuoco")


                Case Is = Resistenza.R060
                    relEParagrafo.Inserisci("R = 60 minuti Resistenza al fuoco")


                Case Is = Resistenza.R090
                    relEParagrafo.Inserisci("R = 90 minuti Resistenza al fuoco")


                Case Is = Resistenza.R120
                    relEParagrafo.Inserisci("R = 120 minuti Resistenza al fuoco")


                Case Is = Resistenza.R180
                    relEParagrafo.Inserisci("R = 180 minuti Resistenza al fuoco")


                Case Is = Resistenza.R240
                    relEParagrafo.Inserisci("R = 240 minuti Resistenza al fuoco")


            End Select


        End If

        ' N0Ed,fi is printed for any value of pilB_calcol. In mode 1 it follows the b_min / a
        ' line, in mode 2 the R line, and with any other mode value it follows fcd directly.
        relEParagrafo = New RelEParagrafo(rel)
        relEParagrafo.Inserisci("N")
        ' The whole "0Ed,fi" is a single subscript run after the plain "N".
        relTestoCK1 = New RelTesto("0Ed,fi")
        relTestoCK1.StileCrea()
        relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        relEParagrafo.Inserisci(relTestoCK1)
        ' The axial load is printed with CType, not N0. Unlike fyd and fcd it gets no group
        ' separators, so 125000 prints as "125000".
        relEParagrafo.Inserisci(" = " + CType(pilB_nfuoco, String) + " daN, carico assiale in situazione di incendio")

        ' This blank paragraph separates the data block from the ω section.
        relEParagrafo = New RelEParagrafo(rel)
        relEParagrafo.Inserisci("")

        relEParagrafo = New RelEParagrafo(rel)
        ' The symbol is inserted as a separate run with the Lettera character type. Only these ω
        ' runs set CarTipo; the sub- and superscripts set Posizione instead.
        relEParagrafo.Inserisci("Il rapporto meccanico di armatura ")
        relTestoCK1 = New RelTesto("w") : relTestoCK1.StileCrea() : relTestoCK1.Stile.CarTipo = RelStileTes.RelCarTipo.Greco : relEParagrafo.Inserisci(relTestoCK1)
        ' The sentence continues in the same paragraph after the ω run, and the formula starts a
        ' new paragraph.
        relEParagrafo.Inserisci(" è dato dalla seguente formula:")

        relEParagrafo = New RelEParagrafo(rel)
        ' The formula paragraph mixes three kinds of runs: the Greek ω, plain pieces such as " =
        ' A" and " f", and the subscripts s, yd, c and cd. It ends with the numeric result and a
        ' period.
        relTestoCK1 = New RelTesto("w") : relTestoCK1.StileCrea() : relTestoCK1.Stile.CarTipo = RelStileTes.RelCarTipo.Greco : relEParagrafo.Inserisci(relTestoCK1)
        relEParagrafo.Inserisci(" = A") : relTestoCK1 = New RelTesto("s") : relTestoCK1.StileCrea() : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
        relEParagrafo.Inserisci(" f") : relTestoCK1 = New RelTesto("yd") : relTestoCK1.StileCrea() : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
        ' " / A" starts the second half of the ratio. That half uses the same plain-plus-subscript
        ' pattern as As fyd, and no brackets are printed around it.
        relEParagrafo.Inserisci(" / A")
        relTestoCK1 = New RelTesto("c") : relTestoCK1.StileCrea() : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
        relEParagrafo.Inserisci(" f") : relTestoCK1 = New RelTesto("cd") : relTestoCK1.StileCrea() : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
        ' The printed ω comes from Calcola_omega with two decimals. A worked case of the printed
        ' formula: As = 10 cm², fyd = 3913, Ac = 900 cm², fcd = 142 gives 39130 / 127800 ≈ 0.31.
        ' The tables are selected by pilB_omegau, not by this figure.
        relEParagrafo.Inserisci(" = " + String.Format("{0:N2}", Calcola_omega()) + ".")
        relEParagrafo = New RelEParagrafo(rel)
        ' This paragraph and the one before it print two ω values next to each other: the computed
        ' ratio and the anchor. The method does not relate them, so a computed 0.31 can appear
        ' beside an anchor of 0.5.
        relEParagrafo.Inserisci("Il valore di ")
        relTestoCK1 = New RelTesto("w") : relTestoCK1.StileCrea() : relTestoCK1.Stile.CarTipo = RelStileTes.RelCarTipo.Greco : relEParagrafo.Inserisci(relTestoCK1)
        ' This is the anchor value that selected the tables. CType follows the current culture and
        ' drops trailing zeros, so 1.0 prints "1" and 0.5 prints "0,5" under an Italian culture.
        relEParagrafo.Inserisci(" di ancoraggio utilizzato nei calcoli è pari a: " + CType(pilB_omegau, String) + ".")
        relEParagrafo = New RelEParagrafo(rel)
        relEParagrafo.Inserisci("")

        relEParagrafo = New RelEParagrafo(rel)
        ' The introductory sentence ends in a colon and a trailing space but is a paragraph of its
        ' own. The formula begins in the next paragraph.
        relEParagrafo.Inserisci("Il livello di carico a temperatura normale è dato dalla seguente espressione: ")

        relEParagrafo = New RelEParagrafo(rel)
        ' This prints n = N0Ed,fi / (0,7 (Ac fcd + As fyd)). The "0,7" is literal text with a
        ' comma decimal, whatever the culture. Worked case: N = 50000 daN, Ac fcd = 127800 and As
        ' fyd = 39130 give 0.7 × 166930 = 116851, so n ≈ 0.43.
        relEParagrafo.Inserisci("n = N") : relTestoCK1 = New RelTesto("0Ed,fi") : relTestoCK1.StileCrea() : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
        ' " / (0,7 ( A" opens two brackets that the last insertion closes with " ))". Any run
        ' added between them therefore lands inside the 0,7 factor.
        relEParagrafo.Inserisci(" / (0,7 ( A") : relTestoCK1 = New RelTesto("c") : relTestoCK1.StileCrea() : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
        relEParagrafo.Inserisci(" f") : relTestoCK1 = New RelTesto("cd") : relTestoCK1.StileCrea() : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)

        ' " + A" adds the steel term As fyd to Ac fcd inside the inner bracket, completing the sum
        ' that the 0,7 factor multiplies.
        relEParagrafo.Inserisci(" + A") : relTestoCK1 = New RelTesto("s") : relTestoCK1.StileCrea() : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
        relEParagrafo.Inserisci(" f") : relTestoCK1 = New RelTesto("yd") : relTestoCK1.StileCrea() : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
        ' The value comes from Calcola_n, formatted with two decimals, e.g. 0.428 as "0.43" or
        ' "0,43" depending on culture.
        relEParagrafo.Inserisci(" )) = " + String.Format("{0:N2}", Calcola_n()) + ".")

        relEParagrafo = New RelEParagrafo(rel)
        ' pilB_nutili, not the Calcola_n result above, is what selected the branch in both modes.
        ' The report therefore states the two separately.
        relEParagrafo.Inserisci("Il valore di ancoraggio di n utilizzato nei calcoli è pari a: " + CType(pilB_nutili, String) + ".")

        relEParagrafo = New RelEParagrafo(rel)
        ' This blank paragraph separates the load level section from the conclusion.
        relEParagrafo.Inserisci("")

        ' The conclusion repeats the mode split made for the data section. Both If chains must
        ' test pilB_calcol in the same way, or the stated result and the conclusion describe
        ' different lookups.
        If pilB_calcol = 1 Then
            ' The mode 1 conclusion is two sentence halves in one paragraph, followed by a second
            ' paragraph that states the result.
            relEParagrafo = New RelEParagrafo(rel)
            ' The trailing space keeps this text apart from the next Inserisci, which continues
            ' the same paragraph.
            relEParagrafo.Inserisci("In base ai valori della dimensione minima della base del pilastro e della distanza ")
            ' The trailing space after "R." ends this paragraph. The result is written in the next
            ' paragraph, not appended here.
            relEParagrafo.Inserisci("assiale delle barre principali sono stati calcolati i minuti di resistenza R. ")

            ' The result paragraph has a fixed opening phrase, then the bold minutes run, then a
            ' plain period.
            relEParagrafo = New RelEParagrafo(rel)
            relEParagrafo.Inserisci("La resistenza ricavata è di ")
            ' Any value added to Resistenza needs a case here. The next line styles and inserts
            ' relTestoCK1 as it stands after this Select, whatever it was last assigned.
            Select Case pilB_rminut

                ' Each case only creates the run with its text. Styling and insertion happen once,
                ' after the Select. With pilB_rminut = R120 the paragraph reads "La resistenza
                ' ricavata è di 120 minuti." with "120 minuti" in bold.
                Case Is = Resistenza.R030
                    relTestoCK1 = New RelTesto("30 minuti")

                Case Is = Resistenza.R060
                    relTestoCK1 = New RelTesto("60 minuti")

                Case Is = Resistenza.R090
                    relTestoCK1 = New RelTesto("90 minuti")

                Case Is = Resistenza.R120
                    relTestoCK1 = New RelTesto("120 minuti")

                Case Is = Resistenza.R180
                    relTestoCK1 = New RelTesto("180 minuti")

                Case Is = Resistenza.R240
                    relTestoCK1 = New RelTesto("240 minuti")

            End Select
            ' Only the minutes run is made bold. The closing period is inserted as a separate
            ' plain run so that it stays in normal weight.
            relTestoCK1.StileCrea() : relTestoCK1.Stile.Grassetto = True : relEParagrafo.Inserisci(relTestoCK1) : relEParagrafo.Inserisci(".")


        ElseIf pilB_calcol = 2 Then

            ' The mode 2 conclusion sentence is followed by the b_min / a paragraphs chosen by n,
            ' ω and R.
            relEParagrafo = New RelEParagrafo(rel)
            ' The leading space on the next string keeps the two halves of this sentence apart,
            ' since both go into one paragraph.
            relEParagrafo.Inserisci("In base ai minuti di resistenza R sono stati calcolati i valori della dimensione minima")
            relEParagrafo.Inserisci(" della base del pilastro e della distanza assiale delle barre principali:")


            ' Mode 2 tables are nested by n, then ω, then R. Within one R, the first pair is the
            ' narrower column with the larger axis distance. The pair after "oppure" is the wider
            ' column with a smaller a. A single pair is printed where the case lists only one.
            If pilB_nutili = 0.15 Then

                ' Mode 2 uses the same exact n and ω comparisons as mode 1, with pilB_rminut as
                ' the third key instead of a pilB_ba_* field. If n or ω matches no anchor, no pair
                ' is printed and the report goes from the sentence above straight to the source
                ' note.
                If (pilB_omegau = 0.1) Then

                    ' n 0.15, ω 0.1: R30 gives 150/25. From R60 to R240, every case gives two
                    ' pairs, rising to 500/60 or 550/25 at R240.
                    Select Case pilB_rminut

                        Case Is = Resistenza.R030
                            ' Each case begins by opening a new paragraph, so the first b_min line
                            ' never joins the sentence paragraph above.
                            relEParagrafo = New RelEParagrafo(rel)
                            ' Each pair prints b_min and a as two separate paragraphs. The b_min
                            ' paragraph uses the same subscript run as the mode 1 label.
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            ' The value text carries its own leading space and equals sign after
                            ' the subscript run, giving the runs "b", "min", " = 150 mm".
                            relEParagrafo.Inserisci(" = 150 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            ' The a line is plain text in its own paragraph, with no subscript, so
                            ' a pair always takes two lines.
                            relEParagrafo.Inserisci("a = 25 mm")


                        ' A two-pair case writes five paragraphs in order: b, a, "oppure", b, a.
                        ' This R60 case prints 150/30 then 200/25, stored in mode 1 as b150a30 and
                        ' b200a25 for the same n and ω.
                        Case Is = Resistenza.R060
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 150 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 30 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            ' Each "oppure" is its own paragraph, placed between the two b_min / a
                            ' pairs it separates.
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 200 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        ' R90 gives 200/40 or 250/25, the mode 1 members b200a40 and b250a25.
                        Case Is = Resistenza.R090
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 200 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 40 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 250 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        ' R120 gives 250/50 or 350/25, matching b250a50 and b350a25 in the mode 1
                        ' list.
                        Case Is = Resistenza.R120
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 250 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 50 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 350 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        ' R180 gives 400/50 or 500/25, matching b400a50 and b500a25.
                        Case Is = Resistenza.R180
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 400 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 50 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 500 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")

                        ' R240 gives 500/60 or 550/25. 550/25 is also the widest member of the
                        ' mode 1 list for n 0.15, ω 0.1.
                        Case Is = Resistenza.R240
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 500 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 60 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 550 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                    End Select

                ElseIf (pilB_omegau = 0.5) Then

                    ' n 0.15, ω 0.5: R30 and R60 both give the single pair 150/25. Two pairs start
                    ' at R90 and reach 450/45 or 500/25 at R240.
                    Select Case pilB_rminut

                        ' R30 and R60 print the same single pair, so the pair alone does not show
                        ' which duration applied. The R line printed earlier in mode 2 states it.
                        Case Is = Resistenza.R030
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 150 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        Case Is = Resistenza.R060
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 150 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")

                        ' R90 is the first two-pair case for this ω: 150/35 or 200/25, the mode 1
                        ' members b150a35 and b200a25.
                        Case Is = Resistenza.R090
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 150 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 35 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 200 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        ' R120 gives 200/45 or 300/25, matching b200a45 and b300a25.
                        Case Is = Resistenza.R120
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 200 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 45 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 300 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        ' R180 gives 300/45 or 450/25, matching b300a45 and b450a25.
                        Case Is = Resistenza.R180
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 300 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 45 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 450 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")

                        ' R240 gives 450/45 or 500/25, matching b450a45 and b500a25. Both widths
                        ' are the largest of this ω.
                        Case Is = Resistenza.R240
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 450 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 45 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 500 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")

                    End Select

                ElseIf (pilB_omegau = 1) Then

                    ' n 0.15, ω 1: R30, R60 and R90 give one pair each. Two pairs start at R120
                    ' and reach 400/45 or 500/25 at R240.
                    Select Case pilB_rminut

                        ' R30, R60 and R90 print one pair each: 150/25 for the first two, then
                        ' 200/25 at R90, with a still 25 mm.
                        Case Is = Resistenza.R030
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 150 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        Case Is = Resistenza.R060
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 150 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        Case Is = Resistenza.R090
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 200 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        ' R120 is the first two-pair case for ω 1: 200/40 or 250/25, the mode 1
                        ' members b200a40 and b250a25.
                        Case Is = Resistenza.R120
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 200 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 40 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 250 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")

                        ' R180 gives 300/35 or 400/25, matching b300a35 and b400a25.
                        Case Is = Resistenza.R180
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 300 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 35 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 400 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        ' R240 gives 400/45 or 500/25, matching b400a45 and b500a25.
                        Case Is = Resistenza.R240
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 400 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 45 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 500 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")

                    End Select

                End If
            ElseIf pilB_nutili = 0.3 Then

                ' n 0.3 in mode 2, tested with the same three ω comparisons as n 0.15.
                If (pilB_omegau = 0.1) Then

                    ' n 0.3, ω 0.1: one pair at R30, two pairs for every later R. R240 gives
                    ' 550/40 or 600/25.
                    Select Case pilB_rminut

                        Case Is = Resistenza.R030
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 150 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        ' R60 gives 200/40 or 300/25, stored as b200a40 and b300a25 in the mode 1
                        ' list for n 0.3, ω 0.1.
                        Case Is = Resistenza.R060
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 200 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 40 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 300 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        ' R90 gives 300/40 or 400/25, matching b300a40 and b400a25.
                        Case Is = Resistenza.R090
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 300 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 40 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 400 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        ' R120 gives 400/50 or 550/25. 550/25 is also the wider option at R180
                        ' below, so the single mode 1 member b550a25 covers both durations.
                        Case Is = Resistenza.R120
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 400 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 50 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 550 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")

                        ' R180 gives 500/60 or 550/25, matching b500a60 and b550a25.
                        Case Is = Resistenza.R180
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 500 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 60 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 550 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        Case Is = Resistenza.R240
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 550 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 40 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 600 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                    End Select

                ElseIf (pilB_omegau = 0.5) Then

                    ' n 0.3, ω 0.5: one pair at R30, two for every later R. R240 gives 550/55 or
                    ' 600/25.
                    Select Case pilB_rminut

                        Case Is = Resistenza.R030
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 150 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        ' R60 gives 150/35 or 200/25, stored as b150a35 and b200a25 in the mode 1
                        ' list for n 0.3, ω 0.5.
                        Case Is = Resistenza.R060
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 150 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 35 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 200 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        ' R90 gives 200/45 or 300/25, matching b200a45 and b300a25.
                        Case Is = Resistenza.R090
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 200 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 45 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 300 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        ' R120 gives 300/45 or 550/25, matching b300a45 and b550a25.
                        Case Is = Resistenza.R120
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 300 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 45 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 550 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        ' R180 gives 450/50 or 600/25. 600/25 is also the wider option at R240, so
                        ' b600a25 in mode 1 stands for both.
                        Case Is = Resistenza.R180
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 450 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 50 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 600 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")

                        Case Is = Resistenza.R240
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 550 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 55 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 600 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")

                    End Select

                ElseIf (pilB_omegau = 1) Then

                    ' n 0.3, ω 1: one pair at R30, two for every later R. At R240 the wider
                    ' alternative is 600/30, so the second a is not always 25 mm.
                    Select Case pilB_rminut

                        Case Is = Resistenza.R030
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 150 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        ' R60 gives 150/30 or 200/25, stored as b150a30 and b200a25 in the mode 1
                        ' list for n 0.3, ω 1.
                        Case Is = Resistenza.R060
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 150 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 30 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 200 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        ' R90 gives 200/40 or 300/25, matching b200a40 and b300a25.
                        Case Is = Resistenza.R090
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 200 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 40 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 300 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        ' R120 gives 250/50 or 400/25, matching b250a50 and b400a25.
                        Case Is = Resistenza.R120
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 250 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 50 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 400 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")

                        ' R180 gives 450/50 or 550/25, matching b450a50 and b550a25.
                        Case Is = Resistenza.R180
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 450 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 50 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 550 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        ' R240 gives 500/40 or 600/30, matching b500a40 and b600a30.
                        Case Is = Resistenza.R240
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 500 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 40 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 600 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            ' The wider alternative here keeps a = 30 mm, not 25 mm.
                            relEParagrafo.Inserisci("a = 30 mm")

                    End Select

                End If
            ElseIf pilB_nutili = 0.5 Then
                If (pilB_omegau = 0.1) Then

                    ' n 0.5, ω 0.1: R30 already needs two pairs. R120 gives only 550/25, and R240
                    ' gives the single pair 600/75.
                    Select Case pilB_rminut

                        ' R30 prints two pairs, 200/30 or 250/25, stored as b200a30 and b250a25 in
                        ' the n 0.5, ω 0.1 list. No 150 mm column is offered at this ω.
                        Case Is = Resistenza.R030
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 200 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 30 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 250 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        ' R60 gives 300/40 or 500/25, matching b300a40 and b500a25.
                        Case Is = Resistenza.R060
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 300 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 40 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 500 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        ' R90 gives 500/50 or 550/25, matching b500a50 and b550a25.
                        Case Is = Resistenza.R090
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 500 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 50 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 550 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")

                        ' R120 prints only 550/25, the same pair as the wider R90 option. Mode 1's
                        ' b550a25 therefore covers R90 and R120.
                        Case Is = Resistenza.R120
                            relEParagrafo = New RelEParagrafo(rel)
                            ' A single pair, although R90 above lists two.
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 550 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")

                        ' R180 gives 550/60 or 600/30, matching b550a60 and b600a30.
                        Case Is = Resistenza.R180
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 550 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 60 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 600 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 30 mm")


                        Case Is = Resistenza.R240
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 600 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            ' The only pair here is at the widest listed column, so no "oppure"
                            ' follows.
                            relEParagrafo.Inserisci("a = 75 mm")

                    End Select

                ElseIf (pilB_omegau = 0.5) Then


                    ' n 0.5, ω 0.5: one pair at R30 and at R240 (600/70). Two pairs for R60 to
                    ' R180.
                    Select Case pilB_rminut

                        Case Is = Resistenza.R030
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 150 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        ' R60 gives 250/35 or 350/25, stored as b250a35 and b350a25 in the n 0.5,
                        ' ω 0.5 list.
                        Case Is = Resistenza.R060
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 250 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 35 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 350 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")

                        ' R90 gives 300/45 or 550/25, matching b300a45 and b550a25.
                        Case Is = Resistenza.R090
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 300 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 45 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 550 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        ' R120 gives 450/50 or 600/25, matching b450a50 and b600a25.
                        Case Is = Resistenza.R120
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 450 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 50 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 600 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        ' R180 gives 500/60 or 600/50. Unlike the R60 to R120 cases of this ω,
                        ' neither option has a = 25 mm.
                        Case Is = Resistenza.R180
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 500 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 60 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 600 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 50 mm")


                        ' R240 prints the single pair 600/70, stored as b600a70, the largest a in
                        ' the n 0.5, ω 0.5 list.
                        Case Is = Resistenza.R240
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 600 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 70 mm")

                    End Select

                ElseIf (pilB_omegau = 1) Then


                    ' n 0.5, ω 1: one pair at R30 and at R240 (600/60). Two pairs for R60 to R180.
                    Select Case pilB_rminut

                        Case Is = Resistenza.R030
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 150 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        ' R60 gives 200/40 or 400/25, stored as b200a40 and b400a25 in the n 0.5,
                        ' ω 1 list.
                        Case Is = Resistenza.R060
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 200 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 40 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 400 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")

                        ' R90 gives 250/40 or 550/25, matching b250a40 and b550a25.
                        Case Is = Resistenza.R090
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 250 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 40 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 550 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        ' R120 gives 450/45 or 600/30, matching b450a45 and b600a30.
                        Case Is = Resistenza.R120
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 450 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 45 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 600 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 30 mm")


                        ' R180 gives 500/60 or 600/45. 500/60 appears in the mode 1 list for n
                        ' 0.5, ω 1 as b500a60.
                        Case Is = Resistenza.R180
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 500 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 60 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 600 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 45 mm")


                        ' R240 prints the single pair 600/60 with no "oppure".
                        Case Is = Resistenza.R240
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 600 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 60 mm")

                    End Select

                End If
            ElseIf pilB_nutili = 0.7 Then

                ' n 0.7 in mode 2 is the only load level where some R cases print b_min > 600 mm
                ' with no a line.
                If (pilB_omegau = 0.1) Then


                    ' n 0.7, ω 0.1: R60 has a single pair 500/25. R180 and R240 print only b_min >
                    ' 600 mm with no a paragraph.
                    Select Case pilB_rminut

                        ' R30 gives 300/30 or 350/25, stored as b300a30 and b350a25 in the n 0.7,
                        ' ω 0.1 list.
                        Case Is = Resistenza.R030
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 300 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 30 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 350 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        ' R60 prints one pair, 500/25, although R30 and R90 on either side print
                        ' two.
                        Case Is = Resistenza.R060
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 500 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        ' R90 gives 550/40 or 600/25, matching b550a40 and b600a25.
                        Case Is = Resistenza.R090
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 550 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 40 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 600 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        ' R120 gives 550/60 or 600/45, matching b550a60 and b600a45. It is the
                        ' last case of this ω with an a value.
                        Case Is = Resistenza.R120
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 550 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 60 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)

                            relEParagrafo.Inserisci(" = 600 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 45 mm")


                        Case Is = Resistenza.R180
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            ' No a paragraph follows, since no cover is printed for widths beyond
                            ' 600 mm. R240 below prints the same.
                            relEParagrafo.Inserisci(" > 600 mm")

                        Case Is = Resistenza.R240
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" > 600 mm")

                    End Select

                ElseIf (pilB_omegau = 0.5) Then


                    ' n 0.7, ω 0.5: two pairs from R30 to R120. R180 gives 600/75 alone, and R240
                    ' prints only b_min > 600 mm.
                    Select Case pilB_rminut

                        ' R30 gives 200/30 or 250/25, stored as b200a30 and b250a25 in the n 0.7,
                        ' ω 0.5 list.
                        Case Is = Resistenza.R030
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 200 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 30 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 250 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        ' R60 gives 350/40 or 550/25, matching b350a40 and b550a25.
                        Case Is = Resistenza.R060
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 350 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 40 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 550 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        ' R90 gives 500/50 or 600/40, matching b500a50 and b600a40.
                        Case Is = Resistenza.R090
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 500 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 50 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 600 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 40 mm")


                        ' R120 gives 500/60 or 600/50, matching b500a60 and b600a50, as the usual
                        ' five paragraphs.
                        Case Is = Resistenza.R120
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 500 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 60 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 600 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 50 mm")
                        Case Is = Resistenza.R180
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 600 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            ' A single pair at 600 mm; the next R prints only b_min > 600 mm.
                            relEParagrafo.Inserisci("a = 75 mm")

                        ' R240 prints b_min > 600 mm, which bmag600 stands for in the mode 1 list
                        ' for this n and ω.
                        Case Is = Resistenza.R240
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" > 600 mm")

                    End Select

                ElseIf (pilB_omegau = 1) Then


                    ' n 0.7, ω 1: two pairs from R30 to R90. R120 gives one pair at 600 mm, and
                    ' R180 and R240 print only b_min > 600 mm.
                    Select Case pilB_rminut

                        ' R30 gives 200/30 or 300/25, stored as b200a30 and b300a25 in the n 0.7,
                        ' ω 1 list.
                        Case Is = Resistenza.R030
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 200 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 30 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 300 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 25 mm")


                        ' R60 gives 300/50 or 600/30, matching b300a50 and b600a30.
                        Case Is = Resistenza.R060
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 300 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 50 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 600 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            ' The wider alternative keeps a = 30 mm at 600 mm.
                            relEParagrafo.Inserisci("a = 30 mm")


                        ' R90 gives 500/50 or 600/45, matching b500a50 and b600a45.
                        Case Is = Resistenza.R090
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 500 mm")
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 50 mm")


                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("oppure")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 600 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 45 mm")


                        ' R120 prints the single pair 600/60, stored as b600a60. It is the last
                        ' case of this ω that prints an a value.
                        Case Is = Resistenza.R120
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" = 600 mm")

                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("a = 60 mm")


                        ' R180 prints only b_min > 600 mm, as R240 does below.
                        Case Is = Resistenza.R180
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            relEParagrafo.Inserisci(" > 600 mm")


                        Case Is = Resistenza.R240
                            relEParagrafo = New RelEParagrafo(rel)
                            relEParagrafo.Inserisci("b") : relTestoCK1 = New RelTesto("min") : relTestoCK1.StileCrea : relTestoCK1.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : relEParagrafo.Inserisci(relTestoCK1)
                            ' As with ω 0.1 and 0.5 at this load level, R240 ends with b_min > 600
                            ' mm and no a.
                            relEParagrafo.Inserisci(" > 600 mm")

                    End Select

                End If
            End If
        End If


        ' The source note closes every report in both modes. It is printed even when no lookup
        ' result was printed.
        relEParagrafo = New RelEParagrafo(rel)
        ' This blank paragraph comes after whatever the mode branches wrote last, or after the
        ' load level section when pilB_calcol matched neither mode.
        relEParagrafo.Inserisci("")
        ' The source note is a normal paragraph, so the base style reaches it together with the
        ' rest of the report.
        relEParagrafo = New RelEParagrafo(rel)
        ' This cites table 5.2a for the values hard-coded in both modes. A change to one copy of a
        ' pair should be checked against the other mode.
        relEParagrafo.Inserisci("Tali valori sono stati ricavati dalla tabella 5.2a (5.3.3) dell'EN 1992-1-2:2004.")
        ' The base style is built last and applied to the whole report. Arial 10 justified is set
        ' here and nowhere else in this method.
        Dim relStileParBase As New RelStilePar
        ' This name is the key passed to ParApplicaStile below, so the two must stay identical.
        relStileParBase.Nome = "MideVan Paragrafo"
        ' Justified alignment applies to every paragraph that ParApplicaStile reaches, including
        ' short lines such as "oppure" and the a values.
        relStileParBase.Allineamento = RelStilePar.RelAllTesto.Giustificato
        ' PreDef is the base character type. The ω runs set Greco on their own run styles, created
        ' by StileCrea.
        relStileParBase.StileTesto.CarTipo = RelStileTes.RelCarTipo.PreDef
        ' Arial at height 10 is the base for all text. The sub- and superscript runs set only
        ' Posizione on their styles, and the bold minutes run sets only Grassetto, so none of them
        ' names a font.
        relStileParBase.StileTesto.CarNome = "Arial"
        relStileParBase.StileTesto.CarAltezza = 10
        ' The style must be registered in rel.Stili before ParApplicaStile is called, because that
        ' call receives only the style's name.
        rel.Stili.StiParInserisci(relStileParBase)
        ' This runs after every paragraph has been created, so the style reaches every paragraph
        ' that exists in rel at this point.
        rel.ParApplicaStile(relStileParBase.Nome)
        ' rel is returned with its paragraphs in creation order and the base style already
        ' applied. The method keeps no other reference to it.
        Return rel
    End Function
#End Region
#Region "Funzioni e  subroutine Protected"
#End Region
#Region "Sub/Funzioni eventi"
#End Region
End Class
