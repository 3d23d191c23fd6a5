' Builds chapter 4 of a report, which states the selected design standard and lists its safety
' coefficients. Capitolo_4 adds a title and then a series of paragraphs to the report passed in.
' It reads module-level flags and coefficient variables and only writes them out as text. The
' flags are tested in a fixed order, so only the first true one is described. If no flag is true,
' the chapter holds just the title and two blank paragraphs.
Imports System.Reflection

Partial Module ModuloRelazione

#Region "Cap 4"
    ''' <summary>
    ''' Each New RelEParagrafo(rl) creates a paragraph object bound to rl, and Inserisci fills it.
    ''' Several Inserisci calls on the same element put their text into that one paragraph object,
    ''' as happens with the approach line and its trailing blank. The output order is the call
    ''' order, so moving a line moves it in the report.
    ''' </summary>
    Public Sub Capitolo_4(ByVal rl As MideVan.RelRelazione)

        Dim numparag As Integer = 0
        Dim uMisS As MideVan.UMisConvenzioni = MideVan.UMisConvenzioni.Predefinito
        Dim opzT As MideVan.UMis.OpzTesto = MideVan.UMis.OpzTesto.Predefinito
        Dim element As MideVan.RelEParagrafo
        Dim etitol As MideVan.RelETitolo

        ' stili testo
        Dim stRMaiusc As New MideVan.RelStileTes() With {.CarAltezza = 8}

        ' Built with no properties set, so lines passed this style get whatever defaults
        ' RelStileTes has. The lines that omit it use the Inserisci overload without a style.
        Dim stIntesta As New MideVan.RelStileTes

        ' stile con colore rosso
        Dim stRosso As New MideVan.RelStileTes() With {.CarColore = Drawing.Color.Red}

        ' stile con colore verde
        Dim stVerde As New MideVan.RelStileTes() With {.CarColore = Drawing.Color.Green}


        ' ************ CREAZIONE INTESTAZIONE *******************
        etitol = New MideVan.RelETitolo(" - Normativa selezionata.", 1, rl)
        numparag += 1
        ' Two blank paragraphs separate the title from the body, whichever standard is reported.
        element = New MideVan.RelEParagrafo(rl)
        element.Inserisci(" ")

        element = New MideVan.RelEParagrafo(rl)
        element.Inserisci(" ")

        ' Priority is D.M. 1988, then Eurocodes, then NTC. If several flags are true, only the
        ' first is reported. If none is true, no coefficients are written.
        If Module1_plt.PL5_DM_ok = True Then
            element = New MideVan.RelEParagrafo(rl)
            element.Inserisci("E' stata selezionata la normativa ""D.M.1988"" (11 MARZO 1988: norme tecniche riguardanti le indagini sui terreni e sulle rocce, la stabilità dei pendii naturali e delle scarpate, i criteri generali e le prescrizioni per la progettazione, l'esecuzione e il collaudo delle opere di sostegno delle terre e delle opere di fondazione) con i seguenti coefficenti:")

            element = New MideVan.RelEParagrafo(rl)
            element.Inserisci(" ")

            element = New MideVan.RelEParagrafo(rl)
            ' In this branch the coefficients are fixed literals in the text, not read from
            ' variables, so changing the values used in calculation does not change this output.
            element.Inserisci("- Coefficiente slittamento = 1.30")

            element = New MideVan.RelEParagrafo(rl)
            element.Inserisci("- Coefficiente carico limite = 3.00")

            element = New MideVan.RelEParagrafo(rl)
            element.Inserisci(" ")


        ElseIf PL5_EC_ok = True Then
            element = New MideVan.RelEParagrafo(rl)
            element.Inserisci("E' stata selezionata la normativa ""EUROCODICI"" (EN 1997-1: la norma fornisce gli elementi fondamentali della progettazione di costruzioni e di opere di ingegneria civile, occupandosi dei requisiti per la resistenza, la stabilità, la funzionalità e la durabilità delle strutture) con i seguenti coefficenti:")

            element = New MideVan.RelEParagrafo(rl)
            element.Inserisci(" ")

            element = New MideVan.RelEParagrafo(rl)
            ' The approach name comes from the enum's ToString, so approccio1 prints " - -
            ' approccio1 - - ". Renaming an enum member changes the report text.
            element.Inserisci(" - - " & PL5_appro.ToString & " - - ")
            If PL5_appro = ApprocciEC.approccio1 Then
                ' Only approach 1 adds its combination number, PL5_combi, and it goes into the
                ' same paragraph as the approach name.
                element.Inserisci(String.Format("- combinazione {0}", PL5_combi))
            End If

            ' This blank goes into the approach paragraph, not a new one, since element was not
            ' replaced.
            element.Inserisci(" ")

            element = New MideVan.RelEParagrafo(rl)
            element.Inserisci("Coefficienti proprietà terreno :")

            element = New MideVan.RelEParagrafo(rl)
            ' String.Format uses the current culture for numbers. For example, a value of 1.25
            ' prints "- Coesione = 1.25" under an English culture and "- Coesione = 1,25" under an
            ' Italian one.
            element.Inserisci(String.Format("- Coesione = {0}", PL5_gammac), stIntesta)

            element = New MideVan.RelEParagrafo(rl)
            element.Inserisci(String.Format("- Angolo di attrito = {0}", PL5_gammafi), stIntesta)

            element = New MideVan.RelEParagrafo(rl)
            element.Inserisci(String.Format("- Resistenza al taglio non drenata = {0}", PL5_gammaCu), stIntesta)


            element = New MideVan.RelEParagrafo(rl)
            element.Inserisci("Coefficienti resistenze fondazione :", stIntesta)

            element = New MideVan.RelEParagrafo(rl)
            ' Eurocode output lists only the vertical bearing factor PL5_gammaRv, with no sliding
            ' factor, unlike the NTC branch.
            element.Inserisci(String.Format("- Capacità portante = {0}", PL5_gammaRv), stIntesta)


            element = New MideVan.RelEParagrafo(rl)
            element.Inserisci(" ", stIntesta)

        ElseIf PL5_NTC_ok = True Then
            element = New MideVan.RelEParagrafo(rl)
            element.Inserisci("E' stata selezionata la normativa ""Norme Tecniche per le Costruzioni '08"" (NTC 14/01/08: la norma fornisce gli elementi fondamentali della progettazione di costruzioni e di opere di ingegneria civile, occupandosi dei requisiti per la resistenza, la stabilità, la funzionalità e la durabilità delle strutture) con i seguenti coefficenti:")

            element = New MideVan.RelEParagrafo(rl)
            element.Inserisci(" ")

            element = New MideVan.RelEParagrafo(rl)
            element.Inserisci(" - - " & PL5_NTC_appro.ToString & " - - ")
            ' For approach 1, both combinations are listed: soil factors M1 with resistance
            ' factors R1, then M2 with R2. Any other NTC approach falls to the Else branch.
            If PL5_NTC_appro = ApprocciNTC.approccio1 Then
                ' This text is appended to the approach paragraph, so the line reads like " - -
                ' approccio1 - -  comb. 1 e comb.2".
                element.Inserisci(" comb. 1 e comb.2")
                element = New MideVan.RelEParagrafo(rl)
                element.Inserisci(" ")

                element = New MideVan.RelEParagrafo(rl)
                element.Inserisci("Coefficienti proprietà terreno :")

                element = New MideVan.RelEParagrafo(rl)
                element.Inserisci(String.Format("Combinazione 1 :"), stIntesta)

                element = New MideVan.RelEParagrafo(rl)
                element.Inserisci(String.Format("- Coesione = {0}", PL5_NTC_M1_c), stIntesta)

                element = New MideVan.RelEParagrafo(rl)
                element.Inserisci(String.Format("- Angolo di attrito = {0}", PL5_NTC_M1_phi), stIntesta)

                element = New MideVan.RelEParagrafo(rl)
                element.Inserisci(String.Format("- Resistenza al taglio non drenata = {0}", PL5_NTC_M1_su), stIntesta)

                element = New MideVan.RelEParagrafo(rl)
                element.Inserisci(" ")

                element = New MideVan.RelEParagrafo(rl)
                element.Inserisci("Coefficienti resistenze fondazione :")

                element = New MideVan.RelEParagrafo(rl)
                element.Inserisci(String.Format("- Capacità portante = {0}", PL5_NTC_R1_v), stIntesta)
                ' The bearing factor and the sliding factor each get their own paragraph, in the
                ' order vertical (_v), then horizontal (_h).
                element = New MideVan.RelEParagrafo(rl)
                element.Inserisci(String.Format("- Scorrimento = {0}", PL5_NTC_R1_h), stIntesta)

                element = New MideVan.RelEParagrafo(rl)
                element.Inserisci(" ")

                element = New MideVan.RelEParagrafo(rl)
                ' Combination 2 mirrors the combination 1 block line for line but reads the M2 and
                ' R2 variables.
                element.Inserisci(String.Format("Combinazione 2 :"), stIntesta)

                element = New MideVan.RelEParagrafo(rl)
                element.Inserisci(String.Format("- Coesione = {0}", PL5_NTC_M2_c), stIntesta)

                element = New MideVan.RelEParagrafo(rl)
                element.Inserisci(String.Format("- Angolo di attrito = {0}", PL5_NTC_M2_phi), stIntesta)

                element = New MideVan.RelEParagrafo(rl)
                element.Inserisci(String.Format("- Resistenza al taglio non drenata = {0}", PL5_NTC_M2_su), stIntesta)

                element = New MideVan.RelEParagrafo(rl)
                element.Inserisci(" ")

                element = New MideVan.RelEParagrafo(rl)
                element.Inserisci("Coefficienti resistenze fondazione :")

                element = New MideVan.RelEParagrafo(rl)
                element.Inserisci(String.Format("- Capacità portante = {0}", PL5_NTC_R2_v), stIntesta)
                element = New MideVan.RelEParagrafo(rl)
                element.Inserisci(String.Format("- Scorrimento = {0}", PL5_NTC_R2_h), stIntesta)

                element = New MideVan.RelEParagrafo(rl)
                element.Inserisci(" ")
            Else
                ' Any NTC approach other than approccio1 reports the M1 soil factors together with
                ' the R3 resistance factors.
                element = New MideVan.RelEParagrafo(rl)
                element.Inserisci(" ")

                element = New MideVan.RelEParagrafo(rl)
                element.Inserisci("Coefficienti proprietà terreno :")

                element = New MideVan.RelEParagrafo(rl)
                element.Inserisci(String.Format("- Coesione = {0}", PL5_NTC_M1_c), stIntesta)

                element = New MideVan.RelEParagrafo(rl)
                element.Inserisci(String.Format("- Angolo di attrito = {0}", PL5_NTC_M1_phi), stIntesta)

                element = New MideVan.RelEParagrafo(rl)
                element.Inserisci(String.Format("- Resistenza al taglio non drenata = {0}", PL5_NTC_M1_su), stIntesta)

                element = New MideVan.RelEParagrafo(rl)
                element.Inserisci(" ")

                element = New MideVan.RelEParagrafo(rl)
                element.Inserisci("Coefficienti resistenze fondazione :")

                element = New MideVan.RelEParagrafo(rl)
                element.Inserisci(String.Format("- Capacità portante = {0}", PL5_NTC_R3_v), stIntesta)
                element = New MideVan.RelEParagrafo(rl)
                element.Inserisci(String.Format("- Scorrimento = {0}", PL5_NTC_R3_h), stIntesta)

                element = New MideVan.RelEParagrafo(rl)
                ' The closing blank paragraph ends the chapter in every NTC case, so the next
                ' chapter starts after a gap.
                element.Inserisci(" ")

            End If

        End If
    End Sub
#End Region

End Module
