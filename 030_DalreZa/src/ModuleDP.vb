' Keeps the dynamic-penetrometer survey in three parallel shared arrays, gs_zdp (elevation),
' gs_ndp (blow count) and gs_uc, counted by gs_numdp. The insert and delete helpers shift all
' three together so that one index always describes one point. CalcNdpQuota reads those arrays to
' interpolate a blow count at any elevation. TrovaDP pairs that count with the layer found at the
' same elevation and turns missing data into exceptions, and DpDr feeds the result into
' logarithmic relative-density formulas chosen by lithology, uc, device type gs_pundp and the
' first water table. CreaRelazioneDp then writes the whole report through an IScrittore, reading
' site, water-table and precomputed result arrays that must already be filled for the gs_numris
' elevations in gs_risz.
Imports System.Math
Module ModuleDP

    ''' <summary>
    ''' Removes the survey point at index ind by moving every later entry one slot toward the front.
    ''' The count is lowered first, so the loop's upper bound gs_numdp - 1 is the last surviving
    ''' index. Example: with 4 points and ind = 1 the count becomes 3, slot 1 takes old slot 2 and
    ''' slot 2 takes old slot 3. Old slot 3 keeps its values but now lies outside the count. With
    ''' ind equal to the last index the loop body never runs and only the count shrinks. Nothing
    ''' checks ind or the count, so the caller must pass a valid index.
    ''' </summary>
    Public Sub EliminaSondaggioDp(ByVal ind As Integer)
        'elimina il sondaggio di indice ind
        gs_numdp -= 1
        ' Elevation, blow count and uc are moved with the same index in one loop so that each
        ' point's three readings stay together; moving only one array would pair a blow count with
        ' the wrong elevation. Copying runs upward from ind, so each source slot is read before it
        ' is overwritten.
        For i As Integer = ind To gs_numdp - 1
            gs_zdp(i) = gs_zdp(i + 1)
            gs_ndp(i) = gs_ndp(i + 1)
            gs_uc(i) = gs_uc(i + 1)
        Next i
    End Sub

    ''' <summary>
    ''' Inserts a new point at index ind as a copy of the point currently there, then moves the
    ''' copy's elevation so it sits just above the original. The count is raised first, so the
    ''' arrays must already have room for one more entry; writing past their bounds throws
    ''' IndexOutOfRangeException. After the call the original point is at ind + 1 and every later
    ''' point has moved one slot back.
    ''' </summary>
    Public Sub AggiungiSondaggioDp(ByVal ind As Integer)
        'inserisce un nuovo sondaggio, copia quello in posizione ind
        gs_numdp += 1
        ' Copying runs from the end down to ind + 1 so each slot is read before it is overwritten;
        ' running upward would repeat the value at ind across the whole tail. When the loop ends,
        ' slots ind and ind + 1 hold identical values.
        For i As Integer = gs_numdp - 1 To ind + 1 Step -1
            gs_zdp(i) = gs_zdp(i - 1)
            gs_ndp(i) = gs_ndp(i - 1)
            gs_uc(i) = gs_uc(i - 1)
        Next i
        ' At the front there is no point above, so the new first point is placed 3 m above its
        ' copy. Example: if the first elevation was 0.0, the new point at index 0 gets 3.0 and the
        ' old one, now at index 1, keeps 0.0. This keeps elevations decreasing with index, which
        ' CalcNdpQuota relies on.
        If ind = 0 Then
            gs_zdp(ind) += 3.0
        Else
            ' Elsewhere the new point takes the midpoint between its copy and the point above it.
            ' Example: elevations {0, -1, -2} with ind = 1 become {0, -1, -1, -2} after the shift,
            ' then slot 1 gets 0.5 * (-1 + 0) = -0.5, giving {0, -0.5, -1, -2}.
            gs_zdp(ind) = 0.5 * (gs_zdp(ind) + gs_zdp(ind - 1))
        End If
        ' The new point keeps the blow count and uc it received during the shift, so it starts
        ' with the same readings as the point it was copied from.
        gs_ndp(ind) = gs_ndp(ind)
        gs_uc(ind) = gs_uc(ind)
    End Sub

    ''' <summary>
    ''' Finds the blow count Ndp and value uc at elevation z by linear interpolation between the two
    ''' survey points that bracket it. The search assumes gs_zdp decreases with index, so index 0 is
    ''' the highest point; the insert helper keeps that order. Every early exit leaves Ndp and uc
    ''' untouched. When there are no points, or z lies outside the surveyed range, the caller
    ''' therefore gets back the values it passed in.
    ''' </summary>
    Public Sub CalcNdpQuota(ByVal z As Double, ByRef Ndp As Integer, ByRef uc As Integer)
        ' calcola il numero di colpi determinato in corrispondenza di una quota generica
        Dim i As Integer
        ' With no survey points there is nothing to interpolate, so the outputs keep their
        ' incoming values.
        If gs_numdp <= 0 Then Exit Sub
        ' A z above the first (highest) point lies outside the survey and nothing is assigned. No
        ' tolerance is applied here, unlike the equality tests below.
        If gs_zdp(0) < z Then Exit Sub
        ' The scan stops at the first i whose elevation is at or above z and whose successor is at
        ' or below it. If z lies below the last point, no case matches and the loop ends without
        ' assigning anything.
        For i = 0 To gs_numdp - 1
            ' The 1e-6 tolerance treats nearly equal elevations as equal, so a z that comes from
            ' rounded input still matches its survey point exactly.
            If gs_zdp(i) >= z Or Abs(gs_zdp(i) - z) < 0.000001 Then
                ' AndAlso keeps gs_zdp(i + 1) from being read when i is the last index. When this
                ' test holds, z lies between points i and i + 1, ends included.
                If i < gs_numdp - 1 AndAlso gs_zdp(i + 1) <= z Then
                    'z è compresa tra due sondaggi successivi
                    Ndp = CInt(gs_ndp(i) + (z - gs_zdp(i)) * (gs_ndp(i + 1) - gs_ndp(i)) / (gs_zdp(i + 1) - gs_zdp(i)))
                    ' Like Ndp on the line above, uc uses the fraction (z - zdp(i)) / (zdp(i+1) -
                    ' zdp(i)) along the interval. Example: elevations 0 and -0.3 with Ndp 10 and
                    ' 16 at z = -0.1 give 10 + (-0.1 * 6) / -0.3 = 12. CInt rounds to the nearest
                    ' integer and sends halves to the even neighbour, so 12.5 becomes 12 and 13.5
                    ' becomes 14. When z equals gs_zdp(i), the fraction is zero and point i's own
                    ' readings are returned.
                    uc = CInt(gs_uc(i) + (z - gs_zdp(i)) * (gs_uc(i + 1) - gs_uc(i)) / (gs_zdp(i + 1) - gs_zdp(i)))
                    ' The first bracketing interval wins. Returning here stops later points from
                    ' overwriting the result.
                    Exit Sub
                ElseIf i = gs_numdp - 1 And Abs(gs_zdp(i) - z) < 0.000001 Then
                    'z è uguale all'ultimo Ndp
                    Ndp = gs_ndp(i)
                    ' z matches the last point, which has no successor to interpolate with, so its
                    ' readings are copied directly.
                    uc = gs_uc(i)
                    Exit Sub
                End If
            End If
        Next i
    End Sub

    'trova Ndp e Uc
    Public Sub TrovaDP(ByVal z As Double, ByRef ps As Integer, ByRef Ndp As Double, ByRef uc As Integer)
        ' Looks up both the layer and the blow count at z, and raises an exception instead of
        ' returning incomplete data. ps receives the index of the layer that contains z, and
        ' StratoQuota signals "no layer" with a negative value. That case becomes an exception
        ' whose message carries the elevation, so the user sees where the layer data runs out.
        ps = StratoQuota(z)
        If ps < 0 Then Throw New Exception("Nessuno strato alla quota: " & z & " m")
        ' Ndp is Double here, but CalcNdpQuota takes an Integer ByRef, so Visual Basic passes a
        ' converted temporary and copies it back. The value that returns is therefore a whole
        ' number. If CalcNdpQuota assigns nothing, Ndp comes back with the value the caller passed
        ' in.
        CalcNdpQuota(z, Ndp, uc)
        ' A zero or negative Ndp means z was outside the survey (DpDr starts its variable at 0) or
        ' the recorded count was zero. Either way it is rejected here, which also guarantees DpDr
        ' a positive argument for Log10.
        If Ndp <= 0 Then Throw New Exception("Nessun Ndp alla quota: " & z & " m")
    End Sub

    ''' <summary>
    ''' Returns relative density Dr as an integer percentage at elevation z, for sandy layers only.
    ''' TrovaDP supplies the layer, blow count and uc, throwing when any is missing. The layer's
    ''' lithology decides whether the method applies at all; uc, the device type gs_pundp and the
    ''' first water table then choose one of five logarithmic formulas. Cases that no formula covers
    ''' return 0, and a negative result is clamped to 0.
    ''' </summary>
    Public Function DpDr(ByVal z As Double) As Integer
        'Calcola il valore della densità relativa Dr
        'requisiti: Litologia sabbiosa, si utilizza la correlazione presente in letteratura
        Dim ndp As Double           'numero di colpi sonda
        Dim lito As Litologia    'litologia dello strato alla quota
        Dim retdef As Integer       'strato alla quota
        Dim retspt As Integer       'uc alla quota
        Dim Dr As Integer           'valore in %
        ' ndp starts at 0, so when no survey point brackets z, TrovaDP sees a non-positive count
        ' and throws. No density is returned for an unsurveyed elevation.
        TrovaDP(z, retdef, ndp, retspt) 'trova Ndp e Uc

        ' The layer index from TrovaDP selects the layer's entry in gs_punret, which
        ' RetinoClassificazione2 turns into a Litologia value. This step must follow TrovaDP
        ' because retdef is set only there.
        lito = RetinoClassificazione2(gs_punret(retdef))
        ' Nine sand-bearing lithologies accept the correlation. Every other lithology reaches the
        ' Throw in the Else of this If.
        If lito = Litologia.SabbiaFine Or lito = Litologia.SabbiaMedia Or lito = Litologia.SabbiaGrossa _
            Or lito = Litologia.LimoSabbioso Or lito = Litologia.ArgillaSabbiosa Or lito = Litologia.SabbiaArgillosa _
            Or lito = Litologia.SabbiaConFinePlastico Or lito = Litologia.SabbiaGhiaia Or lito = Litologia.SabbiaLimosa Then
            'litologia con materiale sabbioso
            If retspt <= 3 Then
                'formula valida per le sabbie sia parzialemnte satura che satura
                If gs_numfal = 0 Or gs_ysfald(0) < z Then
                    'non ho acqua
                    If gs_pundp = TipoDP.dpl Then
                        ' Dry DPL uses Dr = (0.15 + 0.26 log10 Ndp) x 100. Example: Ndp = 10 gives
                        ' (0.15 + 0.26) x 100 = 41. The whole uc <= 3 group treats a point as dry
                        ' when there is no water table or when the top of the first one,
                        ' gs_ysfald(0), lies below z. Device types other than DPL and DPH leave Dr
                        ' at its default 0.
                        Dr = CInt((0.15 + 0.26 * Log10(ndp)) * 100)
                    ElseIf gs_pundp = TipoDP.dph Then
                        ' Dry DPH uses Dr = (0.1 + 0.435 log10 Ndp) x 100. Example: Ndp = 10 gives
                        ' 53.5, which CInt rounds to the even neighbour 54; Ndp = 100 gives 97.
                        Dr = CInt((0.1 + 0.435 * Log10(ndp)) * 100)
                    End If
                Else
                    'ho acqua
                    If gs_pundp = TipoDP.dpl Then
                        ' With water at or above z, the DPL coefficients change. Example: Ndp = 10
                        ' gives (0.21 + 0.23) x 100 = 44, and Ndp = 1 gives 21 because log10 1 is
                        ' 0.
                        Dr = CInt((0.21 + 0.23 * Log10(ndp)) * 100)
                    ElseIf gs_pundp = TipoDP.dph Then
                        ' Wet DPH. Example: Ndp = 10 gives (0.23 + 0.38) x 100 = 61, and Ndp = 100
                        ' gives (0.23 + 0.76) x 100 = 99.
                        Dr = CInt((0.23 + 0.38 * Log10(ndp)) * 100)
                    End If
                End If
            ElseIf retspt >= 6 And gs_pundp = TipoDP.dph Then
                'formula valida per sabbie sature
                If gs_numfal = 0 OrElse gs_ysfald(0) < z Then
                    ' This formula applies only to DPH with uc of 6 or more, and only when the
                    ' same dry test as above holds; otherwise Dr stays 0. Example: Ndp = 10 gives
                    ' (-0.14 + 0.55) x 100 = 41, while Ndp = 1 gives -14, which the clamp below
                    ' raises to 0. uc values of 4 or 5, and uc of 6 or more with another device,
                    ' go to the Else and give 0.
                    Dr = CInt((-0.14 + 0.55 * Log10(ndp)) * 100)
                End If
            Else
                'questa formula non è prevista da eurocodice
                Dr = 0
            End If
        Else
            ' A non-sandy layer stops the calculation, and the exception naming the elevation
            ' propagates to the caller.
            Throw New Exception("Quota: " & z & " m Metodo applicabile solo alle sabbie!")
        End If
        ' Low blow counts can make the formulas negative: log10 of 1 is 0, and the saturated-sand
        ' formula starts at -0.14. The result is therefore raised to 0. No upper limit is applied,
        ' so very large counts give values above 100.
        If Dr < 0 Then Dr = 0
        Return Dr
    End Function

    ''' <summary>
    ''' Builds the complete D.P. report through the writer scr, in document order. The sequence is:
    ''' header image, title and introduction, device figure, stratigraphy and stress tables,
    ''' water-table notes, device characteristics, raw survey table, results. For the dpsh, meardi,
    ''' medleg and utente devices, the results are the multi-method correlation tables read from the
    ''' gs_risspt_* arrays. For every other device, only the Dr column in gs_risdp_dr is written.
    ''' Apart from the stress columns, nothing here computes values; it formats arrays prepared
    ''' beforehand.
    ''' </summary>
    Public Sub CreaRelazioneDp(ByVal scr As IScrittore)
        ' Running counter for the "Tabella 1.n" captions. It starts at 0 and rises once per
        ' captioned table, so an optional table shifts the numbers of every later one.
        Dim numtab As Integer
        ' The report is opened before any content and closed by RelazioneChiudi as the very last
        ' step; all writer calls in between land inside it.
        scr.RelazioneApri("Relazione Prova D.P.")

        ' Each picture is first saved to a file named from scr.NomeFile(False) plus a fixed
        ' suffix, then inserted by path. The file must therefore exist before InserisciImmagine
        ' runs. The same nomef variable is reused for every picture, so each name is used right
        ' after it is built.
        Dim nomef As String = scr.NomeFile(False) & "_intestazione.jpg"
        SalvaDisegnoIntestazione(nomef, 650)
        ' Pictures go in their own centred paragraph, separate from the justified text paragraphs.
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        scr.InserisciImmagine(nomef)
        scr.ParagrafoChiudi()

        ' A paragraph holding only an empty string serves as vertical spacing; the same pattern
        ' recurs throughout the report.
        scr.ParagrafoApri()
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        scr.TitoloApri(IScrittore.LivelloTitolo.Livello1)
        scr.InserisciTesto("Relazione di calcolo per la prova penetrometrica dinamica continua (D.P.)")
        scr.TitoloChiudi()

        ' The introduction is built from several InserisciTesto calls inside one paragraph, so the
        ' date, place, firm and client values flow into a single sentence.
        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("In data ")
        ' ToLongDateString formats by the current culture, so the date wording follows the
        ' machine's regional settings.
        scr.InserisciTesto(gs_dataes.ToLongDateString)
        scr.InserisciTesto(", in località ")
        scr.InserisciTesto(gs_luoges)
        scr.InserisciTesto(", l'impresa ")
        scr.InserisciTesto(gs_nomimp)
        scr.InserisciTesto(" per conto del committente ")
        scr.InserisciTesto(gs_nomcom)
        scr.InserisciTesto(", ha eseguito una prova penetrometrica dinamica continua D.P. ")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        ' Figure numbers are fixed text ("1.1", "1.2") and are not counted like the tables, so
        ' adding a figure means editing these strings by hand.
        scr.InserisciTesto("Il dispositivo utilizzato per eseguire il sondaggio ha caratteristiche rappresentate dal ")
        scr.InserisciTesto("modello in Figura 1.1")
        scr.ParagrafoChiudi()
        nomef = scr.NomeFile(False) & "DP.jpg"
        Dim immag As Image
        ' DPimmagine returns the device picture in memory. It is saved under the "DP.jpg" name
        ' before being inserted, like the other figures.
        immag = DPimmagine()
        immag.Save(nomef)
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        scr.InserisciImmagine(nomef)
        scr.ParagrafoChiudi()
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Figura 1.1: Schema dell'attrezzatura tipo per la prova Penetrometrica Dinamica Continua (D.P.).")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri()
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        scr.TitoloApri(IScrittore.LivelloTitolo.Livello2)
        scr.InserisciTesto("Stratigrafia")
        scr.TitoloChiudi()

        ' The layer count in the sentence is gs_nrostr, the same value that bounds the row loop of
        ' Table 1.1, so the text and the table agree.
        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("La stratigrafia del sito è caratterizzata da ")
        scr.InserisciTesto(gs_nrostr.ToString)
        scr.InserisciTesto(" strati aventi le litologie raffigurate nelle immagini sottostanti (Figura 1.2 e Tabella 1.1).")
        scr.ParagrafoChiudi()

        nomef = scr.NomeFile(False) & "_img1.jpg"
        ' SalvaImmaginePrincipale writes the stratigraphy drawing that the following caption
        ' labels as Figure 1.2.
        SalvaImmaginePrincipale(nomef)
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        scr.InserisciImmagine(nomef)
        scr.ParagrafoChiudi()
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Figura 1.2: Stratigrafia del sito.")
        scr.ParagrafoChiudi()

        'tabella
        scr.TabellaApri(1, 80, IScrittore.Allineamento.Centrato)
        ' Header row of the stratigraphy table. Every header cell uses the same red bold style,
        ' set once and reused across cells.
        scr.TabellaApriRiga()
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        ' stile is created here and reused by every later table. Each section calls Resetta and
        ' sets red bold again before its header, so settings such as the font name do not carry
        ' over from an earlier table.
        Dim stile As New IScrittore.TipoTesto
        stile.Resetta()
        stile.Colore = Color.Red
        stile.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("Quote [m]", stile)
        scr.TabellaChiudiCella()
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Descrizione litologica", stile)
        scr.TabellaChiudiCella()
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        ' The Symbol font renders the letter g as the Greek gamma, so the unit-weight header shows
        ' the symbol without a special character.
        stile.NomeFont = "Symbol"
        scr.InserisciTesto("g", stile)
        ' Reset right after the gamma so the unit text, and the OCR header after it, return to the
        ' normal font while staying red and bold.
        stile.Resetta()
        stile.Colore = Color.Red
        stile.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto(" " & umis_pesv_scritta, stile)
        scr.TabellaChiudiCella()
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("OCR", stile)
        scr.TabellaChiudiCella()
        scr.TabellaChiudiRiga()

        ' One row per layer, from 0 to gs_nrostr - 1. With no layers, only the header row is
        ' written.
        For i As Integer = 0 To gs_nrostr - 1
            scr.TabellaApriRiga()
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            ' N2 gives two decimals with culture group separators; for example, 1234.5 becomes
            ' "1,234.50" under an English culture.
            scr.InserisciTesto(String.Format("{0:N2}", gs_quosup(i)))
            scr.TabellaChiudiCella()
            scr.TabellaApriCella()
            scr.InserisciTesto(gs_litolo(i))
            scr.TabellaChiudiCella()
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            ' Unit weight is multiplied by umis_pesv_moltipl so the number matches the unit label
            ' umis_pesv_scritta printed in the header.
            scr.InserisciTesto(String.Format("{0:N4}", gs_gamma(i) * umis_pesv_moltipl))
            scr.TabellaChiudiCella()
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N2}", gs_OCR(i)))
            scr.TabellaChiudiCella()
            scr.TabellaChiudiRiga()
        Next
        scr.TabellaChiudi()
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        ' The counter becomes 1 here, while the caption below is the fixed text "1.1"; the two
        ' agree because this is always the first table.
        numtab += 1
        scr.InserisciTesto("Tabella 1.1: Stratigrafia del sito.")
        scr.ParagrafoChiudi()

        ' The lead-in sentence mentions effective stress and pore pressure only when there is at
        ' least one water table, matching the extra columns added below.
        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("La tabella seguente riporta l'andamento della tensione totale")
        If gs_numfal > 0 Then scr.InserisciTesto(", della tensione efficace e della pressione idrostatica")
        scr.InserisciTesto(".")
        scr.ParagrafoChiudi()

        ' Two extra columns appear when water is present, so a larger value (50 instead of 25) is
        ' passed to TabellaApri in that case.
        Dim maxcol As Integer
        If gs_numfal > 0 Then
            maxcol = 50
        Else
            maxcol = 25
        End If
        scr.TabellaApri(1, maxcol, IScrittore.Allineamento.Centrato)
        scr.TabellaApriRiga()
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        stile.Resetta()
        stile.Colore = Color.Red
        stile.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("Quote [m]", stile)
        scr.TabellaChiudiCella()
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Tensione totale " & umis_tens_scritta, stile)
        scr.TabellaChiudiCella()
        ' These two header cells, and the two value cells in the row loop, depend on the same
        ' gs_numfal > 0 test. Changing one without the other would misalign the columns.
        If gs_numfal > 0 Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            stile.Resetta()
            stile.Colore = Color.Red
            stile.Stile = IScrittore.StileTesto.Grassetto
            scr.InserisciTesto("Tensione efficace " & umis_tens_scritta, stile)
            scr.TabellaChiudiCella()
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            stile.Resetta()
            stile.Colore = Color.Red
            stile.Stile = IScrittore.StileTesto.Grassetto
            scr.InserisciTesto("Pressione neutra " & umis_tens_scritta, stile)
            scr.TabellaChiudiCella()
        End If
        scr.TabellaChiudiRiga()
        ' Rows follow the result elevations in gs_risz, the same gs_numris points used by every
        ' results table later, not the survey points.
        For i As Integer = 0 To gs_numris - 1
            scr.TabellaApriRiga()
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N2}", gs_risz(i)))
            scr.TabellaChiudiCella()
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            ' CalcTensTot gives the total stress at the elevation, and multiplying by
            ' umis_tens_moltkPa puts it in the unit named by umis_tens_scritta. val is reused for
            ' the two optional columns.
            Dim val As Double = CalcTensTot(gs_risz(i)) * umis_tens_moltkPa
            scr.InserisciTesto(String.Format("{0:N2}", val))
            scr.TabellaChiudiCella()
            If gs_numfal > 0 Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                ' Effective and neutral pressure are scaled by the same factor, so all three
                ' columns share the unit in the header.
                val = CalcTensEff(gs_risz(i)) * umis_tens_moltkPa
                scr.InserisciTesto(String.Format("{0:N2}", val))
                scr.TabellaChiudiCella()
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                val = CalcPressNeutra(gs_risz(i)) * umis_tens_moltkPa
                scr.InserisciTesto(String.Format("{0:N2}", val))
                scr.TabellaChiudiCella()
            End If
            scr.TabellaChiudiRiga()
        Next
        scr.TabellaChiudi()
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        ' Captions from here on follow numtab. It is 2 at this point, so this caption reads
        ' "Tabella 1.2".
        numtab += 1
        scr.InserisciTesto("Tabella 1." & numtab & ": Andamento pressioni.")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri()
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        ' Three wordings are chosen by the number of water tables: a fixed sentence for none, a
        ' sentence with top and bottom elevations for exactly one, and a table for two or more.
        If gs_numfal = 0 Then
            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("Nella stratigrafia non sono presenti falde.")
            scr.ParagrafoChiudi()
        ElseIf gs_numfal = 1 Then
            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("E' presente una falda tra la quota ")
            ' Top elevation gs_ysfald(0) and bottom gs_yifald(0) are formatted with two decimals
            ' inside a single String.Format.
            scr.InserisciTesto(String.Format("{0:N2} m e la quota {1:N2} m.", gs_ysfald(0), gs_yifald(0)))
            scr.ParagrafoChiudi()
            ' A piezometer elevation of 0 is read as "no piezometer", so the sentence about it is
            ' skipped.
            If gs_zpiez(0) <> 0 Then
                scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
                scr.InserisciTesto("E' presente un piezometro alla quota ")
                scr.InserisciTesto(String.Format("{0:N2} m e rivela un'altezza dell'acqua {1:N2} m.", gs_zpiez(0), gs_hpiez(0)))
                scr.ParagrafoChiudi()
            End If
        ElseIf gs_numfal > 1 Then
            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("Nella seguente tabella sono indicate le caratteristiche delle ")
            scr.InserisciTesto(gs_numfal.ToString)
            scr.InserisciTesto(" falde presenti.")
            scr.ParagrafoChiudi()
            ' A table caption is emitted here only in this branch. With several water tables,
            ' every later caption number is therefore one higher than with zero or one.
            scr.TabellaApri(1, 60, IScrittore.Allineamento.Centrato)
            scr.TabellaApriRiga()
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            stile.Resetta()
            stile.Colore = Color.Red
            stile.Stile = IScrittore.StileTesto.Grassetto
            scr.InserisciTesto("Quota sup. [m]", stile)
            scr.TabellaChiudiCella()
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Quota inf. [m]", stile)
            scr.TabellaChiudiCella()
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Quota piez. [m]", stile)
            scr.TabellaChiudiCella()
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Altezza piez. [m]", stile)
            scr.TabellaChiudiCella()
            scr.TabellaChiudiRiga()
            ' One row per water table, with top, bottom, piezometer elevation and piezometer
            ' height.
            For i As Integer = 0 To gs_numfal - 1
                scr.TabellaApriRiga()
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto(String.Format("{0:N2}", gs_ysfald(i)))
                scr.TabellaChiudiCella()
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto(String.Format("{0:N2}", gs_yifald(i)))
                scr.TabellaChiudiCella()
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                ' Both piezometer cells show "-" when gs_zpiez(i) is 0, the same "no piezometer"
                ' convention used in the single-water-table sentence.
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
            scr.TabellaChiudi()
            scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
            numtab += 1
            scr.InserisciTesto("Tabella 1." & numtab & ": Falde e piezometri installati.")
            scr.ParagrafoChiudi()
        End If

        'caratteristiche della prova
        scr.TitoloApri(IScrittore.LivelloTitolo.Livello2)
        scr.InserisciTesto("Dati prova")
        scr.TitoloChiudi()
        ' The device type gs_pundp selects one fixed list of characteristics. The list is written
        ' inside this paragraph, which is closed only after the If. A type that matches none of
        ' the six branches leaves the sentence ending after "di tipo " with no list.
        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("L'operatore ")
        scr.InserisciTesto(gs_nomope)
        scr.InserisciTesto(" ha infisso per battitura un penetrometro di tipo ")
        ' The first five device branches print literal nominal values; none of them reads stored
        ' data, so changing a specification means editing these strings.
        If gs_pundp = TipoDP.dph Then
            scr.InserisciTesto("DPH le cui caratteristiche sono:")
            scr.ElencoPuntatoApri()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Massa cono: 50±0,5 kg")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Altezza di caduta: 50±1 cm")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Massa: 18 kg")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Area base punta conica: 15 cm2")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Diametro base punta conica: 4,37±0,03 cm")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Lunghezza cilindro: 4,37±0,1 cm")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Altezza cono: 2,19±0,01 cm")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Massa aste: 6 kg/m")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Diametro aste: 3,2 cm")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoChiudi()
        ElseIf gs_pundp = TipoDP.dpl Then
            scr.InserisciTesto("DPL le cui caratteristiche sono:")
            scr.ElencoPuntatoApri()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Massa cono: 10±0,01 kg")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Altezza di caduta: 500±1 mm")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Massa: 6 kg")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Area base punta conica: 10 cm2")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Diametro base punta conica: 3,57±0,03 cm")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Lunghezza cilindro: 3,57±0,1 cm")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Altezza cono: 1,79±0,1 cm")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Massa aste: 3 kg/m")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Diametro aste: 2,2 cm")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoChiudi()
        ElseIf gs_pundp = TipoDP.dpsh Then
            scr.InserisciTesto("DPSH le cui caratteristiche sono:")
            scr.ElencoPuntatoApri()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Massa cono: 63,5±0,05 kg")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Altezza di caduta: 50÷75 mm")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Massa: 18÷30 mm")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Area base punta conica: 16÷20 cm2")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Diametro base punta conica: 4,5÷5,05 cm")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Lunghezza cilindro: 5,1÷9 cm")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Altezza cono: 2,25÷2,53 mm")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Massa aste: 6÷8 kg/m")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Diametro aste: 3,2÷3,5 cm")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoChiudi()
        ElseIf gs_pundp = TipoDP.meardi Then
            scr.InserisciTesto("AGI-Meardi le cui caratteristiche sono:")
            scr.ElencoPuntatoApri()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Massa cono: 73 kg")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Altezza di caduta: 75 cm")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Area base punta conica: 20,27 cm2")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Diametro base punta conica: 5,08 cm")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Lunghezza cilindro: 2,91 cm")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Altezza cono: 4,4 cm")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Massa aste: 4,6±0,5 kg/m")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Diametro aste: 3,7 cm")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoChiudi()
        ElseIf gs_pundp = TipoDP.medleg Then
            scr.InserisciTesto("Medio leggero 30-20 le cui caratteristiche sono:")
            scr.ElencoPuntatoApri()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Massa cono: 30 kg")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Altezza di caduta: 20 cm")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Area base punta conica: 10 cm2")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Diametro base punta conica: 3,57 cm")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Lunghezza cilindro: 8 cm")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Altezza cono: 3,1 cm")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Massa aste: 2,4 kg/m")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Diametro aste: 2 cm")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoChiudi()
        ElseIf gs_pundp = TipoDP.utente Then
            ' The user-defined device prints its own name and its gs_dp_* values. Concatenation
            ' uses each value's default string form, so decimals follow the current culture.
            scr.InserisciTesto(gs_dp_nommag & " le cui caratteristiche sono:")
            scr.ElencoPuntatoApri()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Peso del maglio: " & gs_dp_pesmag & " kg")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Altezza di caduta: " & gs_dp_caduta & " cm")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Massa: " & gs_dp_massa & " kg")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Area base punta conica: " & gs_dp_areaba & " cm2")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Lunghezza cilindro: " & gs_dp_luncil & " cm")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Altezza cono: " & gs_dp_altcon & " cm")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Massa aste: " & gs_dp_masast & " kg/m")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Diametro aste: " & gs_dp_diaast & " cm")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Passo di avanzameno: " & gs_dp_passo & " cm")
            scr.ElencoPuntatoChiudiElemento()
            scr.ElencoPuntatoChiudi()
        End If
        ' Closes the paragraph opened before the device sentence, after whichever bulleted list
        ' was written.
        scr.ParagrafoChiudi()

        ' The stated number of soundings is gs_numdp, the same count that bounds the rows of the
        ' survey table that follows.
        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("Sono stati eseguiti ")
        scr.InserisciTesto(gs_numdp.ToString)
        scr.InserisciTesto(" sondaggi nel terreno, i cui risultati, relativi al numero di colpi Ndp per la penetrazione ")
        scr.InserisciTesto("di ciascun tratto, sono riportati nella tabella sottostante.")
        scr.ParagrafoChiudi()

        'tabella prova
        scr.TabellaApri(1, 25, IScrittore.Allineamento.Centrato)
        scr.TabellaApriRiga()
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        stile.Resetta()
        stile.Colore = Color.Red
        stile.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("Quota [m]", stile)
        scr.TabellaChiudiCella()
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Ndp", stile)
        scr.TabellaChiudiCella()
        ' The Uc column is written only for dpsh, meardi and medleg. The header test here and the
        ' row test below must stay identical, or values would fall under the wrong headings.
        If gs_pundp = TipoDP.dpsh Or gs_pundp = TipoDP.meardi Or gs_pundp = TipoDP.medleg Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Uc", stile)
            scr.TabellaChiudiCella()
        End If
        scr.TabellaChiudiRiga()
        ' Survey points are listed in array order, which is the decreasing-elevation order kept by
        ' the insert and delete helpers.
        For i As Integer = 0 To gs_numdp - 1
            scr.TabellaApriRiga()
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N2}", gs_zdp(i)))
            scr.TabellaChiudiCella()
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            ' Blow counts and uc are formatted with N0, with no decimals.
            scr.InserisciTesto(String.Format("{0:N0}", gs_ndp(i)))
            scr.TabellaChiudiCella()
            If gs_pundp = TipoDP.dpsh Or gs_pundp = TipoDP.meardi Or gs_pundp = TipoDP.medleg Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto(String.Format("{0:N0}", gs_uc(i)))
                scr.TabellaChiudiCella()
            End If
        Next
        scr.TabellaChiudi()
        ' With zero or one water table, this caption is "Tabella 1.3"; with several, it is
        ' "Tabella 1.4".
        numtab += 1
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Tabella 1." & numtab & ": dati del sondaggio.")
        scr.ParagrafoChiudi()

        scr.TitoloApri(IScrittore.LivelloTitolo.Livello2)
        scr.InserisciTesto("Risultati")
        scr.TitoloChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        ' Introduces the results part; which sections follow depends on the device type and on the
        ' method flags.
        scr.InserisciTesto("Di seguito sono riportati i parametri del terreno ricavati dai calcoli eseguiti.")
        scr.ParagrafoChiudi()

        'densità relativa Dr
        If gs_pundp = TipoDP.dpsh Or gs_pundp = TipoDP.meardi Or gs_pundp = TipoDP.medleg Or gs_pundp = TipoDP.utente Then
            scr.TitoloApri(IScrittore.LivelloTitolo.Livello3)
            scr.InserisciTesto("DENSITA' RELATIVA Dr")
            scr.TitoloChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("La densità relativa è stata calcolata con:")
            scr.ParagrafoChiudi()

            scr.ElencoPuntatoApri()
            ' Each gs_spt_dr_* flag adds a bullet here and, below, a header cell plus one value
            ' cell per row. A method therefore appears in all three places or in none.
            If gs_spt_dr_skempt Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Skempton (1986)")
                scr.ElencoPuntatoChiudiElemento()
            End If
            If gs_spt_dr_gibhol Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Gibbs e Holts (1957)")
                scr.ElencoPuntatoChiudiElemento()
            End If
            If gs_spt_dr_meyerh Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Meyerhof (1957)")
                scr.ElencoPuntatoChiudiElemento()
            End If
            If gs_spt_dr_bazara Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Bazaraa (1967)")
                scr.ElencoPuntatoChiudiElemento()
            End If
            If gs_spt_dr_scmeze Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Schultze & Mezembach (1961))")
                scr.ElencoPuntatoChiudiElemento()
            End If
            scr.ElencoPuntatoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            'tabella con risultati
            scr.TabellaApri(1, 80, IScrittore.Allineamento.Centrato)
            scr.TabellaApriRiga()
            scr.TabellaApriCella(8, IScrittore.Allineamento.Centrato)
            stile.Resetta()
            stile.Colore = Color.Red
            stile.Stile = IScrittore.StileTesto.Grassetto
            scr.InserisciTesto("DENSITA' RELATIVA [%]", stile)
            scr.TabellaChiudiCella()
            scr.TabellaApriRiga()
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            stile.Resetta()
            stile.Colore = Color.Red
            stile.Stile = IScrittore.StileTesto.Grassetto
            scr.InserisciTesto("Quota [m]", stile)
            scr.TabellaChiudiCella()
            ' Header cells follow the same order and the same flags as the value cells in the row
            ' loop, and the Media column always comes last.
            If gs_spt_dr_skempt Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("Skempton", stile)
                scr.TabellaChiudiCella()
            End If
            If gs_spt_dr_gibhol Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("Gibs & Holts", stile)
                scr.TabellaChiudiCella()
            End If
            If gs_spt_dr_meyerh Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("Meyerhof", stile)
                scr.TabellaChiudiCella()
            End If
            If gs_spt_dr_bazara Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("Bazaraa", stile)
                scr.TabellaChiudiCella()
            End If
            If gs_spt_dr_scmeze Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("Schultze & Mezembach", stile)
                scr.TabellaChiudiCella()
            End If
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Media", stile)
            scr.TabellaChiudiCella()
            scr.TabellaChiudiRiga()
            ' One row per result elevation. Each enabled method prints its precomputed value for
            ' that row from its own gs_risspt_dr_* array.
            For i As Integer = 0 To gs_numris - 1
                scr.TabellaApriRiga()
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto(String.Format("{0:N2}", gs_risz(i)))
                scr.TabellaChiudiCella()
                If gs_spt_dr_skempt Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_dr_skempt(i)))
                    scr.TabellaChiudiCella()
                End If
                If gs_spt_dr_gibhol Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_dr_gibhol(i)))
                    scr.TabellaChiudiCella()
                End If
                If gs_spt_dr_meyerh Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_dr_meyerh(i)))
                    scr.TabellaChiudiCella()
                End If
                If gs_spt_dr_bazara Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_dr_bazara(i)))
                    scr.TabellaChiudiCella()
                End If
                If gs_spt_dr_scmeze Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_dr_scmeze(i)))
                    scr.TabellaChiudiCella()
                End If
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                ' The mean column is written whatever flags are set, so gs_risspt_dr_medio must
                ' hold a value for every row.
                scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_dr_medio(i)))
                scr.TabellaChiudiCella()
                scr.TabellaChiudiRiga()
            Next
            scr.TabellaChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()
            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            ' The Dr chart is saved with the arguments 600 and 900 before insertion. The caption
            ' is written after the chart, so it sits below both the table and the chart.
            nomef = scr.NomeFile(False) & "_imgDrSPT.jpg"
            SalvaDisegnoDpDr(nomef, 600, 900)
            scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
            scr.InserisciImmagine(nomef)
            scr.ParagrafoChiudi()

            numtab += 1
            scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Tabella 1." & numtab & ": risultati del calcolo per la Densità relativa.")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            'angolo di resistenza al taglio
            scr.TitoloApri(IScrittore.LivelloTitolo.Livello3)
            scr.InserisciTesto("ANGOLO DI RESISTENZA AL TAGLIO Fi")
            scr.TitoloChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("L'angolo di resitenza al taglio è stato calcolato con:")
            scr.ParagrafoChiudi()

            scr.ElencoPuntatoApri()
            ' Thirteen friction-angle methods are listed, each behind its own flag. Their results
            ' are split across two tables: the first seven methods go in Table 1 and the remaining
            ' six in Table 2.
            If gs_spt_fi_shifukrbs Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Shioi e Fukuni R.B.S. (1982) - [RBS]")
                scr.ElencoPuntatoChiudiElemento()
            End If
            If gs_spt_fi_shifukjnr Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Shioi e Fukuni J.N.R. (1982) - [JNR]")
                scr.ElencoPuntatoChiudiElemento()
            End If
            If gs_spt_fi_peckhan Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Peck, Hansen e Thorburn (1974) - [PHT]")
                scr.ElencoPuntatoChiudiElemento()
            End If
            If gs_spt_fi_owaiwa Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Owasaki e Iwasaki - [O&I]")
                scr.ElencoPuntatoChiudiElemento()
            End If
            If gs_spt_fi_sowers Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Sowers (1961) - [SOW]")
                scr.ElencoPuntatoChiudiElemento()
            End If
            If gs_spt_fi_meyer1 Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Meyerhof (1965) (<5% limo) - [M<5]")
                scr.ElencoPuntatoChiudiElemento()
            End If
            If gs_spt_fi_meyer2 Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Meyerhof (1965) (>5% limo) - [M>5]")
                scr.ElencoPuntatoChiudiElemento()
            End If
            If gs_spt_fi_demello Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("De Mello (1971) - [DEM]")
                scr.ElencoPuntatoChiudiElemento()
            End If
            If gs_spt_fi_mitchel Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Mitchell (1978) - [MIT]")
                scr.ElencoPuntatoChiudiElemento()
            End If
            If gs_spt_fi_hatuch Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Hatanaka e Uchida (1996) - [H&U]")
                scr.ElencoPuntatoChiudiElemento()
            End If
            If gs_spt_fi_schmer75 Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Schmertmann (1975) - [S75]")
                scr.ElencoPuntatoChiudiElemento()
            End If
            If gs_spt_fi_schmer78 Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Schmertmann (1978) - [S78]")
                scr.ElencoPuntatoChiudiElemento()
            End If
            If gs_spt_fi_malcev Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Malcev (1964) - [MAL]")
                scr.ElencoPuntatoChiudiElemento()
            End If


            scr.ElencoPuntatoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            ' Table 1 holds the first seven methods and has no Media column; the mean appears only
            ' in Table 2.
            scr.TabellaApri(1, 70, IScrittore.Allineamento.Centrato)
            scr.TabellaApriRiga()
            ' The fixed 8 equals the widest this table can get: Quota plus seven methods.
            scr.TabellaApriCella(8, IScrittore.Allineamento.Centrato)
            stile.Resetta()
            stile.Colore = Color.Red
            stile.Stile = IScrittore.StileTesto.Grassetto
            scr.InserisciTesto("ANGOLO DI RESITENZA AL TAGLIO [°] - Tabella 1 -", stile)
            scr.TabellaChiudiCella()
            scr.TabellaApriRiga()
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            stile.Resetta()
            stile.Colore = Color.Red
            stile.Stile = IScrittore.StileTesto.Grassetto
            scr.InserisciTesto("Quota [m]", stile)
            scr.TabellaChiudiCella()
            If gs_spt_fi_shifukrbs Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("RBS", stile)
                scr.TabellaChiudiCella()
            End If
            If gs_spt_fi_shifukjnr Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("JNR", stile)
                scr.TabellaChiudiCella()
            End If
            If gs_spt_fi_peckhan Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("PHT", stile)
                scr.TabellaChiudiCella()
            End If
            If gs_spt_fi_owaiwa Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("O&I", stile)
                scr.TabellaChiudiCella()
            End If
            If gs_spt_fi_sowers Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("SOW", stile)
                scr.TabellaChiudiCella()
            End If
            If gs_spt_fi_meyer1 Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("M<5", stile)
                scr.TabellaChiudiCella()
            End If
            If gs_spt_fi_meyer2 Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("M>5", stile)
                scr.TabellaChiudiCella()
            End If
            scr.TabellaChiudiRiga()

            ' Cells follow the same order and flags as the header above. Angles are rounded to
            ' whole degrees with N0.
            For i As Integer = 0 To gs_numris - 1
                scr.TabellaApriRiga()
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto(String.Format("{0:N2}", gs_risz(i)))
                scr.TabellaChiudiCella()
                If gs_spt_fi_shifukrbs Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_fi_shifukrbs(i)))
                    scr.TabellaChiudiCella()
                End If
                If gs_spt_fi_shifukjnr Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_fi_shifukjnr(i)))
                    scr.TabellaChiudiCella()
                End If
                If gs_spt_fi_peckhan Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_fi_peckhan(i)))
                    scr.TabellaChiudiCella()
                End If
                If gs_spt_fi_owaiwa Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_fi_owaiwa(i)))
                    scr.TabellaChiudiCella()
                End If
                If gs_spt_fi_sowers Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_fi_sowers(i)))
                    scr.TabellaChiudiCella()
                End If
                If gs_spt_fi_meyer1 Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_fi_meyer1(i)))
                    scr.TabellaChiudiCella()
                End If
                If gs_spt_fi_meyer2 Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_fi_meyer2(i)))
                    scr.TabellaChiudiCella()
                End If
                scr.TabellaChiudiRiga()
            Next
            scr.TabellaChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            ' Table 2 holds the remaining six methods plus the Media column, which is printed even
            ' when none of those six flags is set.
            scr.TabellaApri(1, 70, IScrittore.Allineamento.Centrato)
            scr.TabellaApriRiga()
            ' The fixed 8 matches Quota, six methods and Media all present.
            scr.TabellaApriCella(8, IScrittore.Allineamento.Centrato)
            stile.Resetta()
            stile.Colore = Color.Red
            stile.Stile = IScrittore.StileTesto.Grassetto
            scr.InserisciTesto("ANGOLO DI RESITENZA AL TAGLIO [°] - Tabella 2 -", stile)
            scr.TabellaChiudiCella()
            scr.TabellaApriRiga()
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            stile.Resetta()
            stile.Colore = Color.Red
            stile.Stile = IScrittore.StileTesto.Grassetto
            scr.InserisciTesto("Quota [m]", stile)
            scr.TabellaChiudiCella()
            If gs_spt_fi_demello Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("DEM", stile)
                scr.TabellaChiudiCella()
            End If
            If gs_spt_fi_mitchel Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("MIT", stile)
                scr.TabellaChiudiCella()
            End If
            If gs_spt_fi_hatuch Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("H&U", stile)
                scr.TabellaChiudiCella()
            End If
            If gs_spt_fi_schmer75 Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("S75", stile)
                scr.TabellaChiudiCella()
            End If
            If gs_spt_fi_schmer78 Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("S78", stile)
                scr.TabellaChiudiCella()
            End If
            If gs_spt_fi_malcev Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("MAL", stile)
                scr.TabellaChiudiCella()
            End If
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Media", stile)
            scr.TabellaChiudiCella()
            scr.TabellaChiudiRiga()

            For i As Integer = 0 To gs_numris - 1
                scr.TabellaApriRiga()
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto(String.Format("{0:N2}", gs_risz(i)))
                scr.TabellaChiudiCella()
                If gs_spt_fi_demello Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_fi_demello(i)))
                    scr.TabellaChiudiCella()
                End If
                If gs_spt_fi_mitchel Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_fi_mitchel(i)))
                    scr.TabellaChiudiCella()
                End If
                If gs_spt_fi_hatuch Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_fi_hatuch(i)))
                    scr.TabellaChiudiCella()
                End If
                If gs_spt_fi_schmer75 Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_fi_schmer75(i)))
                    scr.TabellaChiudiCella()
                End If
                If gs_spt_fi_schmer78 Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_fi_schmer78(i)))
                    scr.TabellaChiudiCella()
                End If
                If gs_spt_fi_malcev Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_fi_malcev(i)))
                    scr.TabellaChiudiCella()
                End If
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                ' The mean spans all thirteen methods' results as stored in gs_risspt_fi_medio,
                ' but it is shown only in this second table.
                scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_fi_medio(i)))
                scr.TabellaChiudiCella()
                scr.TabellaChiudiRiga()
            Next
            scr.TabellaChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            ' Two charts follow the two tables, one per method group, and a single caption then
            ' covers both.
            nomef = scr.NomeFile(False) & "_imgFi1SPT.jpg"
            SalvaDisegnoSptFi_1(nomef, 600, 900)
            scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
            scr.InserisciImmagine(nomef)
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            nomef = scr.NomeFile(False) & "_imgFi2SPT.jpg"
            SalvaDisegnoSptFi_2(nomef, 600, 900)
            scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
            scr.InserisciImmagine(nomef)
            scr.ParagrafoChiudi()

            ' The friction-angle results share one caption number even though they span two tables
            ' and two charts.
            numtab += 1
            scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Tabella 1." & numtab & ": risultati del calcolo per l'Angolo di Resistenza al taglio.")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            'modulo elastico
            'tabella con risultati
            scr.TitoloApri(IScrittore.LivelloTitolo.Livello3)
            scr.InserisciTesto("MODULO ELASTICO E")
            scr.TitoloChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("Il modulo elastico è stato calcolato con:")
            scr.ParagrafoChiudi()

            ' The bullet order here (Burland, Stroud, Jamiolkowski, D'Apollonia, ...) differs from
            ' the column order of the tables below; only the flags link them.
            scr.ElencoPuntatoApri()
            If gs_spt_e_burbur Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Burland e Burbidge (1985)")
                scr.ElencoPuntatoChiudiElemento()
            End If
            If gs_spt_e_stroud Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Stroud (1989)")
                scr.ElencoPuntatoChiudiElemento()
            End If
            If gs_spt_e_jamiol Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Jamiolkowski (1988)")
                scr.ElencoPuntatoChiudiElemento()
            End If
            If gs_spt_e_dapoll Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("D'Apollonia (1970)")
                scr.ElencoPuntatoChiudiElemento()
            End If
            If gs_spt_e_schmer Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Schmertmann (1978)")
                scr.ElencoPuntatoChiudiElemento()
            End If
            If gs_spt_e_scmenz Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Schultze & Mezembach ()")
                scr.ElencoPuntatoChiudiElemento()
            End If
            If gs_spt_e_tornag Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Tornaghi ()")
                scr.ElencoPuntatoChiudiElemento()
            End If
            If gs_spt_e_webb Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Webb ()")
                scr.ElencoPuntatoChiudiElemento()
            End If
            scr.ElencoPuntatoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            ' Table 1 holds five methods in the order Burland, Jamiolkowski, Stroud, Tornaghi,
            ' Schmertmann, without a mean. Table 2 holds D'Apollonia, Schultze & Mezembach, Webb
            ' and the mean.
            scr.TabellaApri(1, 60, IScrittore.Allineamento.Centrato)
            scr.TabellaApriRiga()
            ' Here 6 is passed: Quota plus the five methods of this first table, which has no mean
            ' column.
            scr.TabellaApriCella(6, IScrittore.Allineamento.Centrato)
            stile.Resetta()
            stile.Colore = Color.Red
            stile.Stile = IScrittore.StileTesto.Grassetto
            scr.InserisciTesto("MODULO ELASTICO " & umis_tens_scritta & " - Tabella 1 -", stile)
            scr.TabellaChiudiCella()
            scr.TabellaApriRiga()
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            stile.Resetta()
            stile.Colore = Color.Red
            stile.Stile = IScrittore.StileTesto.Grassetto
            scr.InserisciTesto("Quota [m]", stile)
            scr.TabellaChiudiCella()
            If gs_spt_e_burbur Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("Burland & Burbridge", stile)
                scr.TabellaChiudiCella()
            End If
            If gs_spt_e_jamiol Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("Jamiolkoski", stile)
                scr.TabellaChiudiCella()
            End If
            If gs_spt_e_stroud Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("Stroud", stile)
                scr.TabellaChiudiCella()
            End If
            If gs_spt_e_tornag Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("Tornaghi", stile)
                scr.TabellaChiudiCella()
            End If
            If gs_spt_e_schmer Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("Schmertmann", stile)
                scr.TabellaChiudiCella()
            End If
            scr.TabellaChiudiRiga()

            For i As Integer = 0 To gs_numris - 1
                scr.TabellaApriRiga()
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto(String.Format("{0:N2}", gs_risz(i)))
                scr.TabellaChiudiCella()
                If gs_spt_e_burbur Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    ' Burland & Burbidge and Stroud report a range, so their cell shows "min -
                    ' max" built from two separate arrays.
                    scr.InserisciTesto(String.Format("{0:N0} - {1:N0}", gs_risspt_emin_burbur(i),
                            gs_risspt_emax_burbur(i)))
                    scr.TabellaChiudiCella()
                End If
                If gs_spt_e_jamiol Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_e_jamiol(i)))
                    scr.TabellaChiudiCella()
                End If
                If gs_spt_e_stroud Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N0} - {1:N0}", gs_risspt_emin_stroud(i),
                            gs_risspt_emax_stroud(i)))
                    scr.TabellaChiudiCella()
                End If
                If gs_spt_e_tornag Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_e_tornag(i)))
                    scr.TabellaChiudiCella()
                End If
                If gs_spt_e_schmer Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_e_schmer(i)))
                    scr.TabellaChiudiCella()
                End If
                scr.TabellaChiudiRiga()
            Next
            scr.TabellaChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            scr.TabellaApri(1, 60, IScrittore.Allineamento.Centrato)
            scr.TabellaApriRiga()
            ' Here 5 is passed: Quota, three methods and Media.
            scr.TabellaApriCella(5, IScrittore.Allineamento.Centrato)
            stile.Resetta()
            stile.Colore = Color.Red
            stile.Stile = IScrittore.StileTesto.Grassetto
            scr.InserisciTesto("MODULO ELASTICO " & umis_tens_scritta & " - Tabella 2 -", stile)
            scr.TabellaChiudiCella()
            scr.TabellaApriRiga()
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            stile.Resetta()
            stile.Colore = Color.Red
            stile.Stile = IScrittore.StileTesto.Grassetto
            scr.InserisciTesto("Quota [m]", stile)
            scr.TabellaChiudiCella()
            If gs_spt_e_dapoll Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("D'Apollonia", stile)
                scr.TabellaChiudiCella()
            End If
            If gs_spt_e_scmenz Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("Schultze & Mezembach", stile)
                scr.TabellaChiudiCella()
            End If
            If gs_spt_e_webb Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("Webb", stile)
                scr.TabellaChiudiCella()
            End If
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Media", stile)
            scr.TabellaChiudiCella()
            scr.TabellaChiudiRiga()
            For i As Integer = 0 To gs_numris - 1
                scr.TabellaApriRiga()
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto(String.Format("{0:N2}", gs_risz(i)))
                scr.TabellaChiudiCella()
                If gs_spt_e_dapoll Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_e_dapoll(i)))
                    scr.TabellaChiudiCella()
                End If
                If gs_spt_e_scmenz Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_e_scmenz(i)))
                    scr.TabellaChiudiCella()
                End If
                If gs_spt_e_webb Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_e_webb(i)))
                    scr.TabellaChiudiCella()
                End If
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                ' As in the other sections, the mean modulus is written regardless of flags.
                scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_e_medio(i)))
                scr.TabellaChiudiCella()
                scr.TabellaChiudiRiga()
            Next
            scr.TabellaChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            nomef = scr.NomeFile(False) & "_imgESPT.jpg"
            ' The elastic-modulus chart is saved with the arguments 700 and 900 before it is
            ' inserted.
            SalvaDisegnoSptE(nomef, 700, 900)
            scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
            scr.InserisciImmagine(nomef)
            scr.ParagrafoChiudi()

            numtab += 1
            scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Tabella 1." & numtab & ": risultati del calcolo per il Modulo Elastico.")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            'modulo di taglio
            scr.TitoloApri(IScrittore.LivelloTitolo.Livello3)
            scr.InserisciTesto("MODULO DI TAGLIO G")
            scr.TitoloChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("Il modulo di taglio è stato calcolato con:")
            scr.ParagrafoChiudi()

            scr.ElencoPuntatoApri()
            ' Three shear-modulus methods are listed, each behind its flag; one table follows,
            ' with the mean in the last column.
            If gs_spt_g_othagoto Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Otha e Goto (1978)")
                scr.ElencoPuntatoChiudiElemento()
            End If
            If gs_spt_g_ohsaiwas Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Ohsaki & Iwasaki")
                scr.ElencoPuntatoChiudiElemento()
            End If
            If gs_spt_g_crespvan Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Crespellani & Vannucchi")
                scr.ElencoPuntatoChiudiElemento()
            End If
            scr.ElencoPuntatoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            scr.TabellaApri(1, 60, IScrittore.Allineamento.Centrato)
            scr.TabellaApriRiga()
            ' Here 5 is passed: Quota, the three methods and Media.
            scr.TabellaApriCella(5, IScrittore.Allineamento.Centrato)
            stile.Resetta()
            stile.Colore = Color.Red
            stile.Stile = IScrittore.StileTesto.Grassetto
            scr.InserisciTesto("MODULO DI TAGLIO " & umis_tens_scritta, stile)
            scr.TabellaChiudiCella()
            scr.TabellaApriRiga()
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            stile.Resetta()
            stile.Colore = Color.Red
            stile.Stile = IScrittore.StileTesto.Grassetto
            scr.InserisciTesto("Quota [m]", stile)
            scr.TabellaChiudiCella()
            If gs_spt_g_othagoto Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("Otha & Goto", stile)
                scr.TabellaChiudiCella()
            End If
            If gs_spt_g_ohsaiwas Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("Ohsaki & Iwasaki", stile)
                scr.TabellaChiudiCella()
            End If
            If gs_spt_g_crespvan Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("Crespellani & Vannucchi", stile)
                scr.TabellaChiudiCella()
            End If
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Media", stile)
            scr.TabellaChiudiCella()
            scr.TabellaChiudiRiga()
            For i As Integer = 0 To gs_numris - 1
                scr.TabellaApriRiga()
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto(String.Format("{0:N2}", gs_risz(i)))
                scr.TabellaChiudiCella()
                If gs_spt_g_othagoto Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_g_othagoto(i)))
                    scr.TabellaChiudiCella()
                End If
                If gs_spt_g_ohsaiwas Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_g_ohsaiwas(i)))
                    scr.TabellaChiudiCella()
                End If
                If gs_spt_g_crespvan Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_g_crespvan(i)))
                    scr.TabellaChiudiCella()
                End If
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                ' Like the other sections, the mean cell is written regardless of flags.
                scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_g_medio(i)))
                scr.TabellaChiudiCella()
                scr.TabellaChiudiRiga()
            Next
            scr.TabellaChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            nomef = scr.NomeFile(False) & "_imgGSPT.jpg"
            SalvaDisegnoSptG(nomef, 450, 900)
            scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
            scr.InserisciImmagine(nomef)
            scr.ParagrafoChiudi()

            numtab += 1
            scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Tabella 1." & numtab & ": risultati del calcolo per il Modulo di Taglio.")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            'coesione non drenata
            If gs_spt_siargilla(0) = False And gs_spt_siargilla(1) = False And gs_spt_siargilla(2) = False And gs_spt_siargilla(3) = False Then
                'non ho litologia argillosa, quindi non faccio i calcoli
            Else
                ' The undrained-cohesion section appears only when at least one of the four
                ' gs_spt_siargilla entries is True. With all four False, the section is skipped
                ' and uses no caption number, so later captions stay one lower.
                scr.TitoloApri(IScrittore.LivelloTitolo.Livello3)
                scr.InserisciTesto("COESIONE NON DRENATA Cu")
                scr.TitoloChiudi()

                scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
                scr.InserisciTesto("La coesione non drenata è stata calcolata con:")
                scr.ParagrafoChiudi()

                scr.ElencoPuntatoApri()
                If gs_spt_cu_dm7 Then
                    scr.ElencoPuntatoApriElemento()
                    scr.InserisciTesto("Design Manual For Soil Mechanics")
                    scr.ElencoPuntatoChiudiElemento()
                End If
                If gs_spt_cu_sanglerat Then
                    scr.ElencoPuntatoApriElemento()
                    scr.InserisciTesto("Sanglerat")
                    scr.ElencoPuntatoChiudiElemento()
                End If
                If gs_spt_cu_shioifu Then
                    scr.ElencoPuntatoApriElemento()
                    scr.InserisciTesto("Shioi & Fukui (1982)")
                    scr.ElencoPuntatoChiudiElemento()
                End If
                If gs_spt_cu_terpeck Then
                    scr.ElencoPuntatoApriElemento()
                    scr.InserisciTesto("Terzaghi & Peck (1948)")
                    scr.ElencoPuntatoChiudiElemento()
                End If
                scr.ElencoPuntatoChiudi()

                scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
                scr.InserisciTesto("")
                scr.ParagrafoChiudi()

                scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
                scr.InserisciTesto("")
                scr.ParagrafoChiudi()

                ' The same four-entry test also guards the table, the chart and the caption.
                If gs_spt_siargilla(0) = False And gs_spt_siargilla(1) = False And gs_spt_siargilla(2) = False And gs_spt_siargilla(3) = False Then
                    'non ho litologia argillosa, quindi non faccio i calcoli
                Else
                    scr.TabellaApri(1, 70, IScrittore.Allineamento.Centrato)
                    scr.TabellaApriRiga()
                    ' Here 6 is passed: Quota, the four cohesion methods and Media.
                    scr.TabellaApriCella(6, IScrittore.Allineamento.Centrato)
                    stile.Resetta()
                    stile.Colore = Color.Red
                    stile.Stile = IScrittore.StileTesto.Grassetto
                    scr.InserisciTesto("COESIONE NON DRENATA " & umis_tens_scritta, stile)
                    scr.TabellaChiudiCella()
                    scr.TabellaApriRiga()
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    stile.Resetta()
                    stile.Colore = Color.Red
                    stile.Stile = IScrittore.StileTesto.Grassetto
                    scr.InserisciTesto("Quota [m]", stile)
                    scr.TabellaChiudiCella()
                    ' Columns run Terzaghi & Peck, DM-7, Sanglerat, Shioi & Fukui, while the
                    ' bullet list above starts with the Design Manual; only the flags tie the two
                    ' together.
                    If gs_spt_cu_terpeck Then
                        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                        scr.InserisciTesto("Terzaghi & Peck", stile)
                        scr.TabellaChiudiCella()
                    End If
                    If gs_spt_cu_dm7 Then
                        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                        scr.InserisciTesto("DM - 7", stile)
                        scr.TabellaChiudiCella()
                    End If
                    If gs_spt_cu_sanglerat Then
                        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                        scr.InserisciTesto("Sanglerat", stile)
                        scr.TabellaChiudiCella()
                    End If
                    If gs_spt_cu_shioifu Then
                        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                        scr.InserisciTesto("Shioi & Fukuni", stile)
                        scr.TabellaChiudiCella()
                    End If
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto("Media", stile)
                    scr.TabellaChiudiCella()
                    scr.TabellaChiudiRiga()
                    For i As Integer = 0 To gs_numris - 1
                        scr.TabellaApriRiga()
                        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                        scr.InserisciTesto(String.Format("{0:N2}", gs_risz(i)))
                        scr.TabellaChiudiCella()
                        If gs_spt_cu_terpeck Then
                            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                            ' Cohesion values keep two decimals (N2), unlike the whole-number
                            ' formatting of the moduli.
                            scr.InserisciTesto(String.Format("{0:N2}", gs_risspt_cu_terpeck(i)))
                            scr.TabellaChiudiCella()
                        End If
                        If gs_spt_cu_dm7 Then
                            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                            scr.InserisciTesto(String.Format("{0:N2}", gs_risspt_cu_dm7(i)))
                            scr.TabellaChiudiCella()
                        End If
                        If gs_spt_cu_sanglerat Then
                            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                            scr.InserisciTesto(String.Format("{0:N2}", gs_risspt_cu_sanglerat(i)))
                            scr.TabellaChiudiCella()
                        End If
                        If gs_spt_cu_shioifu Then
                            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                            scr.InserisciTesto(String.Format("{0:N2}", gs_risspt_cu_shioifu(i)))
                            scr.TabellaChiudiCella()
                        End If
                        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                        scr.InserisciTesto(String.Format("{0:N2}", gs_risspt_cu_medio(i)))
                        scr.TabellaChiudiCella()
                        scr.TabellaChiudiRiga()
                    Next
                    scr.TabellaChiudi()

                    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
                    scr.InserisciTesto("")
                    scr.ParagrafoChiudi()

                    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
                    scr.InserisciTesto("")
                    scr.ParagrafoChiudi()

                    nomef = scr.NomeFile(False) & "_imgCuSPT.jpg"
                    SalvaDisegnoSptCu(nomef, 500, 900)
                    scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
                    scr.InserisciImmagine(nomef)
                    scr.ParagrafoChiudi()

                    numtab += 1
                    scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto("Tabella 1." & numtab & ": risultati del calcolo per la Coesione non Drenata.")
                    scr.ParagrafoChiudi()

                    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
                    scr.InserisciTesto("")
                    scr.ParagrafoChiudi()

                    scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
                    scr.InserisciTesto("")
                    scr.ParagrafoChiudi()
                End If
            End If

            ' The oedometric-modulus section is written whenever this results branch runs, with no
            ' overall flag; only its two method columns depend on flags.
            scr.TitoloApri(IScrittore.LivelloTitolo.Livello3)
            scr.InserisciTesto("MODULO DI DEFORMAZIONE EDOMETRICO M")
            scr.TitoloChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("Il modulo di deformazione edometrico è stato calcolato con:")
            scr.ParagrafoChiudi()

            scr.ElencoPuntatoApri()
            If gs_spt_m_farrent Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Farrent (1963)")
                scr.ElencoPuntatoChiudiElemento()
            End If
            If gs_spt_m_menzmal Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Menzebach & Malcev")
                scr.ElencoPuntatoChiudiElemento()
            End If
            scr.ElencoPuntatoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            scr.TabellaApri(1, 40, IScrittore.Allineamento.Centrato)
            scr.TabellaApriRiga()
            ' Here 4 is passed: Quota, two methods and Media.
            scr.TabellaApriCella(4, IScrittore.Allineamento.Centrato)
            stile.Resetta()
            stile.Colore = Color.Red
            stile.Stile = IScrittore.StileTesto.Grassetto
            scr.InserisciTesto("MODULO DI DEFORMAZIONE EDOMETRICO " & umis_tens_scritta, stile)
            scr.TabellaChiudiCella()
            scr.TabellaApriRiga()
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            stile.Resetta()
            stile.Colore = Color.Red
            stile.Stile = IScrittore.StileTesto.Grassetto
            scr.InserisciTesto("Quota [m]", stile)
            scr.TabellaChiudiCella()
            If gs_spt_m_farrent Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("Farrent", stile)
                scr.TabellaChiudiCella()
            End If
            If gs_spt_m_menzmal Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("Menzebach & Malcev", stile)
                scr.TabellaChiudiCella()
            End If
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Media", stile)
            scr.TabellaChiudiCella()
            scr.TabellaChiudiRiga()
            ' Rows show Farrent, Menzebach & Malcev and the mean, each rounded with N0.
            For i As Integer = 0 To gs_numris - 1
                scr.TabellaApriRiga()
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto(String.Format("{0:N2}", gs_risz(i)))
                scr.TabellaChiudiCella()
                If gs_spt_m_farrent Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_m_farrent(i)))
                    scr.TabellaChiudiCella()
                End If
                If gs_spt_m_menzmal Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_m_menzmal(i)))
                    scr.TabellaChiudiCella()
                End If
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_m_medio(i)))
                scr.TabellaChiudiCella()
                scr.TabellaChiudiRiga()
            Next
            scr.TabellaChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            nomef = scr.NomeFile(False) & "_imgMSPT.jpg"
            SalvaDisegnoSptM(nomef, 400, 900)
            scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
            scr.InserisciImmagine(nomef)
            scr.ParagrafoChiudi()

            numtab += 1
            scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Tabella 1." & numtab & ": risultati del calcolo per il Modulo di deformazione Edometrico.")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            'elastico non drenato
            If gs_spt_eu_stroud Then
                ' The whole undrained-modulus section depends on gs_spt_eu_stroud, its only
                ' method. When that flag is False, no list, table, chart or caption is written,
                ' and no caption number is used.
                scr.TitoloApri(IScrittore.LivelloTitolo.Livello3)
                scr.InserisciTesto("MODULO ELASTICO NON DRENATO Eu")
                scr.TitoloChiudi()

                scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
                scr.InserisciTesto("Il modulo elastico non drenato è stato calcolato con:")
                scr.ParagrafoChiudi()

                scr.ElencoPuntatoApri()
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Stroud (1989)")
                scr.ElencoPuntatoChiudiElemento()
                scr.ElencoPuntatoChiudi()

                scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
                scr.InserisciTesto("")
                scr.ParagrafoChiudi()

                scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
                scr.InserisciTesto("")
                scr.ParagrafoChiudi()

                scr.TabellaApri(1, 30, IScrittore.Allineamento.Centrato)
                scr.TabellaApriRiga()
                ' Here 2 is passed: Quota and the single Stroud column, with no mean.
                scr.TabellaApriCella(2, IScrittore.Allineamento.Centrato)
                stile.Resetta()
                stile.Colore = Color.Red
                stile.Stile = IScrittore.StileTesto.Grassetto
                ' This heading names MPa directly instead of umis_tens_scritta, so it does not
                ' follow the chosen stress unit.
                scr.InserisciTesto("MODULO ELASTICO NON DRENATO [MPa]", stile)
                scr.TabellaChiudiCella()
                scr.TabellaApriRiga()
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                stile.Resetta()
                stile.Colore = Color.Red
                stile.Stile = IScrittore.StileTesto.Grassetto
                scr.InserisciTesto("Quota [m]", stile)
                scr.TabellaChiudiCella()
                If gs_spt_eu_stroud Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto("Stroud", stile)
                    scr.TabellaChiudiCella()
                End If
                scr.TabellaChiudiRiga()

                For i As Integer = 0 To gs_numris - 1
                    scr.TabellaApriRiga()
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N2}", gs_risz(i)))
                    scr.TabellaChiudiCella()
                    If gs_spt_eu_stroud Then
                        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                        ' Stroud gives a range, printed as "min - max" from gs_risspt_eumin_stroud
                        ' and gs_risspt_eumax_stroud.
                        scr.InserisciTesto(String.Format("{0:N0} - {1:N0}", gs_risspt_eumin_stroud(i),
                               gs_risspt_eumax_stroud(i)))
                        scr.TabellaChiudiCella()
                    End If
                    scr.TabellaChiudiRiga()
                Next
                scr.TabellaChiudi()

                scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
                scr.InserisciTesto("")
                scr.ParagrafoChiudi()

                scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
                scr.InserisciTesto("")
                scr.ParagrafoChiudi()

                nomef = scr.NomeFile(False) & "_imgEuSPT.jpg"
                SalvaDisegnoSptEu(nomef, 300, 900)
                scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
                scr.InserisciImmagine(nomef)
                scr.ParagrafoChiudi()

                numtab += 1
                scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("Tabella 1." & numtab & ": risultati del calcolo per il Modulo Elastico non Drenato.")
                scr.ParagrafoChiudi()

                scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
                scr.InserisciTesto("")
                scr.ParagrafoChiudi()

                scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
                scr.InserisciTesto("")
                scr.ParagrafoChiudi()
            End If

            'Velocità onde di taglio
            If gs_spt_vs_ohtgot Or gs_spt_vs_yosmot Then
                ' The shear-wave velocity section is written if either of its two methods is
                ' enabled.
                scr.TitoloApri(IScrittore.LivelloTitolo.Livello3)
                scr.InserisciTesto("VELOCITA' ONDE DI TAGLIO Vs")
                scr.TitoloChiudi()

                scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
                scr.InserisciTesto("La velocità delle onde di taglio è stata calcolata con:")
                scr.ParagrafoChiudi()

                scr.ElencoPuntatoApri()
                ' posit counts the table's columns: 1 for Quota, one per enabled method, and a
                ' final 1 for Media. Example: both methods on gives 1 + 1 + 1 + 1 = 4, and only
                ' Ohta & Goto gives 3. It is then passed to the title cell, unlike the fixed
                ' numbers in the earlier sections.
                Dim posit As Integer = 1
                If gs_spt_vs_ohtgot Then
                    scr.ElencoPuntatoApriElemento()
                    scr.InserisciTesto("Ohta & Goto (1978)")
                    scr.ElencoPuntatoChiudiElemento()
                    posit = posit + 1
                End If
                If gs_spt_vs_yosmot Then
                    scr.ElencoPuntatoApriElemento()
                    scr.InserisciTesto("Yoshida & Motonori (1988)")
                    scr.ElencoPuntatoChiudiElemento()
                    posit = posit + 1
                End If
                ' This last increment accounts for the Media column, which is always present.
                posit = posit + 1
                scr.ElencoPuntatoChiudi()

                scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
                scr.InserisciTesto("")
                scr.ParagrafoChiudi()

                scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
                scr.InserisciTesto("")
                scr.ParagrafoChiudi()

                scr.TabellaApri(1, 60, IScrittore.Allineamento.Centrato)
                scr.TabellaApriRiga()
                scr.TabellaApriCella(posit, IScrittore.Allineamento.Centrato)
                stile.Resetta()
                stile.Colore = Color.Red
                stile.Stile = IScrittore.StileTesto.Grassetto
                scr.InserisciTesto("VELOCITA' ONDE DI TAGLIO [m/s]", stile)
                scr.TabellaChiudiCella()
                scr.TabellaApriRiga()
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                stile.Resetta()
                stile.Colore = Color.Red
                stile.Stile = IScrittore.StileTesto.Grassetto
                scr.InserisciTesto("Quota [m]", stile)
                scr.TabellaChiudiCella()
                If gs_spt_vs_ohtgot Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto("Ohta & Goto", stile)
                    scr.TabellaChiudiCella()
                End If
                If gs_spt_vs_yosmot Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto("Yoshida & Motonori", stile)
                    scr.TabellaChiudiCella()
                End If
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("Media", stile)
                scr.TabellaChiudiCella()
                scr.TabellaChiudiRiga()

                For i As Integer = 0 To gs_numris - 1
                    scr.TabellaApriRiga()
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N2}", gs_risz(i)))
                    scr.TabellaChiudiCella()
                    If gs_spt_vs_ohtgot Then
                        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                        ' Velocities keep two decimals (N2), as does the mean below.
                        scr.InserisciTesto(String.Format("{0:N2}", gs_risspt_vs_ohtgot(i)))
                        scr.TabellaChiudiCella()
                    End If
                    If gs_spt_vs_yosmot Then
                        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                        scr.InserisciTesto(String.Format("{0:N2}", gs_risspt_vs_yosmot(i)))
                        scr.TabellaChiudiCella()
                    End If
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N2}", gs_risspt_vs_medio(i)))
                    scr.TabellaChiudiCella()
                    scr.TabellaChiudiRiga()
                Next
                scr.TabellaChiudi()

                scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
                scr.InserisciTesto("")
                scr.ParagrafoChiudi()

                scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
                scr.InserisciTesto("")
                scr.ParagrafoChiudi()

                nomef = scr.NomeFile(False) & "_imgVsDP.jpg"
                ' The velocity chart is saved with the arguments 600 and 900 under the "_imgVsDP"
                ' name before insertion.
                SalvaDisegnoSptVs2(nomef, 600, 900)
                scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
                scr.InserisciImmagine(nomef)
                scr.ParagrafoChiudi()

                numtab += 1
                scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("Tabella 1." & numtab & ": risultati del calcolo per la velocità delle onde di taglio.")
                scr.ParagrafoChiudi()

                scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
                scr.InserisciTesto("")
                scr.ParagrafoChiudi()

                scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
                scr.InserisciTesto("")
                scr.ParagrafoChiudi()
            End If
        Else
            'densità relativa Dr
            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            ' For every other device type, only relative density is reported, read from
            ' gs_risdp_dr for each result elevation. A single two-column table, a chart and a
            ' caption follow.
            scr.InserisciTesto("DENSITA' RELATIVA Dr: per il calcolo è stata utilizzata la correlazione prevista ")
            scr.InserisciTesto("dall'Eurocodice ENV 1997-3:1999.")
            scr.ParagrafoChiudi()
            scr.TabellaApri(1, 40, IScrittore.Allineamento.Centrato)
            scr.TabellaApriRiga()
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            stile.Resetta()
            stile.Colore = Color.Red
            stile.Stile = IScrittore.StileTesto.Grassetto
            scr.InserisciTesto("Quota [m]", stile)
            scr.TabellaChiudiCella()
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Dr [%]", stile)
            scr.TabellaChiudiCella()
            scr.TabellaChiudiRiga()
            For i As Integer = 0 To gs_numris - 1
                scr.TabellaApriRiga()
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto(String.Format("{0:N2}", gs_risz(i)))
                scr.TabellaChiudiCella()
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                ' Dr values are printed with two decimals.
                scr.InserisciTesto(String.Format("{0:N2}", gs_risdp_dr(i)))
                scr.TabellaChiudiCella()
                scr.TabellaChiudiRiga()
            Next
            scr.TabellaChiudi()
            nomef = scr.NomeFile(False) & "_imgDP.jpg"
            ' The chart sits between the table and its caption, as in the other sections.
            SalvaDisegnoDP(nomef, 350, 900)
            scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
            scr.InserisciImmagine(nomef)
            scr.ParagrafoChiudi()
            ' This is the last caption; the report is closed right after it as the final step.
            numtab += 1
            scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Tabella 1." & numtab & ": risultati del calcolo.")
            scr.ParagrafoChiudi()
        End If

        'chiude
        scr.RelazioneChiudi()
    End Sub

End Module
