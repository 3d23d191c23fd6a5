' Turns SPT or dynamic-penetrometer blow counts, held in shared gs_ arrays, into soil parameters
' and then writes them into a calculation report through an IScrittore writer. The test records
' sit in the parallel arrays gs_zspt, gs_nspt, gs_d50 and gs_fc, expected in order of decreasing
' elevation. EliminaSondaggioSpt and AggiungiSondaggioSpt keep those arrays aligned, and
' CalcNSptQuota reads or interpolates a count at any elevation z. TrovaNSptCorretto turns that
' count into a corrected SPT-equivalent count and also returns the layer index, and most
' correlations start from that pair, then test the layer's lithology or stress, apply a formula,
' clamp and round. Many correlations set gs_*_sisab, gs_*_silit or gs_spt_siargilla flags when
' they succeed. CreaRelazioneSpt reads those flags and the gs_risspt_* and gs_liq_fi_* result
' arrays, so the calculations must have run before the report is built.
Option Strict Off
Option Explicit On

Imports IS_MideVanBase

''' <summary>
''' Declares no fields of its own; every input it reads and every result it writes is a gs_ or umis_
''' global, so calls here change shared state that other modules see.
''' </summary>
Module ModuleSPT

    '************************************************************************
    '* Procedure  : EliminaSondaggioSpt(ind)
    '* Descrizione: elimima il sondaggio di indice ind dall array di sondaggi
    '* Input      : ind : indice del sondaggio da eliminare
    '* Output     : 
    '************************************************************************

    Public Sub EliminaSondaggioSpt(ByVal ind As Integer)

        Dim i As Integer

        ' The count drops first, so the loop bound gs_numspt - 1 is the last slot that still needs
        ' a value pulled down; the old last slot keeps a stale copy that simply falls outside the
        ' count.
        gs_numspt = gs_numspt - 1

        ' Shifts every later test one slot toward the front, overwriting slot ind. Example:
        ' elevations [-1, -2, -3] with ind 1 leave [-1, -3] as the two counted entries. An ind at
        ' or past the new count moves nothing but still shortens the list by one, dropping the
        ' last test.
        For i = ind To gs_numspt - 1
            ' All four arrays move in the same step; leaving one out would pair a test's elevation
            ' with another test's count, d50 or fines value.
            gs_zspt(i) = gs_zspt(i + 1)
            gs_nspt(i) = gs_nspt(i + 1)
            gs_d50(i) = gs_d50(i + 1)
            gs_fc(i) = gs_fc(i + 1)
        Next i

    End Sub

    '************************************************************************
    '* Procedure  : AggiungiSondaggioSpt(ind)
    '* Descrizione: aggiunge un sondaggio vuotoal quota gs_zpun alla posizione
    '*              di indice ind all array di sondaggi
    '* Input      : ind : indice del sondaggio da aggiungere
    '* Output     : 
    '************************************************************************

    Public Sub AggiungiSondaggioSpt(ByVal ind As Integer)

        Dim i As Integer

        ' The count grows before the shift, so every array must already have room for an entry at
        ' the new last index gs_numspt - 1.
        gs_numspt = gs_numspt + 1

        'spostamento a ritroso dei sondaggi
        For i = gs_numspt - 1 To ind + 1 Step -1
            ' Walking backwards from the new last slot copies each entry up one place before it
            ' can be overwritten. Afterwards slot ind still holds a copy of the test that was
            ' there, so the new test starts with that test's count, d50 and fines rather than with
            ' empty values; only its elevation is changed below.
            gs_zspt(i) = gs_zspt(i - 1)
            gs_nspt(i) = gs_nspt(i - 1)
            gs_d50(i) = gs_d50(i - 1)
            gs_fc(i) = gs_fc(i - 1)
        Next i

        'correzione della quota del nuovo sondaggio
        If ind = 0 Then
            ' A test inserted at the top is placed gs_pasprv above the test it was copied from,
            ' which keeps the elevations decreasing with the index.
            gs_zspt(ind) = gs_zspt(ind) + gs_pasprv
        Else
            ' Anywhere else the new test goes halfway between its neighbours. Example: [-1, -2,
            ' -3] with ind 1 shifts to [-1, -2, -2, -3] and slot 1 becomes 0.5 * (-2 + -1) = -1.5.
            gs_zspt(ind) = 0.5 * (gs_zspt(ind) + gs_zspt(ind - 1))
        End If

    End Sub

    '************************************************************************
    '* Funzione   : CalcNSpt(i)
    '* Descrizione: calcola il numero di colpi  Nspt relativo al punto i 
    '* Input      : i : punto
    '* Output     : Nspt
    '************************************************************************

    Public Function CalcNSptInd(ByVal i As Integer) As Double

        ' Reads the stored raw count of test i with no correction; CalcNSptQuota goes through this
        ' for every value it returns or interpolates.
        CalcNSptInd = gs_nspt(i)

    End Function

    '************************************************************************
    '* Funzione   : CalcNSpt(z)
    '* Descrizione: calcola il numero di colpi  Nspt della prova 
    '*              penetrometrica dinamica
    '* Input      : z : quota
    '* Output     : Nspt 
    '************************************************************************

    Public Function CalcNSptQuota(ByVal z As Double) As Double

        Dim i As Integer

        ' With no tests at all the count is 0, which TrovaNSpt then reports as an error.
        If gs_numspt <= 0 Then    'nessuna prova eseguita
            CalcNSptQuota = 0
            Exit Function
        End If

        ' Elevations fall with depth, so a z higher than the first test has no data when there are
        ' several tests; with a single test this check is skipped by the AndAlso.
        If gs_zspt(0) < z AndAlso gs_numspt > 1 Then   'la quota è oltre il primo sondaggio
            CalcNSptQuota = 0
            Exit Function
        End If


        ' A lone test is returned for every z, above or below it, with no 0.45 m limit.
        If gs_numspt = 1 Then   'unico sondaggio
            CalcNSptQuota = CalcNSptInd(0)
            Exit Function
        End If

        ' Finds the first test at or above z. If z lies within 0.45 m below it, that test's count
        ' is used unchanged; otherwise, when the next test is at or below z, the count is
        ' interpolated between the two; otherwise the loop moves on to the next test.
        For i = 0 To gs_numspt - 1
            If gs_zspt(i) >= z Then 'il punto delta z è compreso tra il sondaggio i-esimo e l'(i+1)-esimo
                If gs_zspt(i) - 0.45 <= z Then    'la quota z è dentro l'i-esima prova
                    CalcNSptQuota = CalcNSptInd(i)
                    Exit Function
                ElseIf i < gs_numspt - 1 Then
                    If gs_zspt(i + 1) <= z Then
                        ' Linear in elevation between the bracketing tests. Example: tests at -1.5
                        ' and -3.0 with counts 10 and 16 and z = -2.0 give 10 + (-0.5) * 6 /
                        ' (-1.5) = 12. At z = -1.7 the 0.45 m window of the first test applies
                        ' instead and 10 is returned.
                        CalcNSptQuota = CalcNSptInd(i) + (z - gs_zspt(i)) * (CalcNSptInd(i + 1) - CalcNSptInd(i)) / (gs_zspt(i + 1) - gs_zspt(i))
                        Exit Function
                    End If
                End If
            End If
        Next i

        ' Reached when z is more than 0.45 m below the last test, or the tests do not bracket it,
        ' so depths below the data give 0 instead of an extrapolated count.
        CalcNSptQuota = 0

    End Function

    '************************************************************************
    '* Funzione   : TrovaNSpt(z)
    '* Descrizione: Trova lo strato relativo alla quota indicata in input e
    '*              il valore del numero di colpi della penetrone dinamica
    '* Input      : z  : quota
    '*              ps : indice dello strato in cui si trova z
    '*              Nspt: numero di colpi della prova penetrometrica
    '*                    dinamica
    '* Output     : ps : indice dello strato in cui si trova z
    '*              Nspt: numero di colpi della prova penetrometrica
    '*                    dinamica
    '**************************************************************************

    Public Sub TrovaNSpt(ByVal z As Double, ByRef ps As Integer, ByRef Nspt As Double)

        'cerco lo strato su cui si trova z
        ps = StratoQuota(z)
        ' StratoQuota returns a negative index when z lies in no layer; stopping here keeps
        ' callers from indexing gs_punret with it.
        If ps < 0 Then
            Throw New Exception("Nessuno strato alla quota: " & z & " m")
        End If

        ' Raw interpolated count; no correction factor is applied at this stage.
        Nspt = CalcNSptQuota(z)

        ' A zero from CalcNSptQuota (no tests, z above the first test, or z below the data)
        ' becomes an error, so the SPT path of TrovaNSptCorretto never hands a zero count to a
        ' correlation.
        If Nspt <= 0 Then
            Throw New Exception("Nessun Nspt alla quota: " & z & " m")
        End If

    End Sub

    '************************************************************************
    '* Funzione   : TrovaNSptCorretto(z)
    '* Descrizione: Trova lo strato relativo alla quota indicata in input e
    '*              il valore del numero di colpi della penetrone dinamica
    '*              corretto
    '* Input      : z  : quota
    '*              ps : indice dello strato in cui si trova z
    '*              Nspt: numero di colpi della prova penetrometrica
    '*                    dinamica
    '* Output     : ps : indice dello strato in cui si trova z
    '*              Nspt: numero di colpi della prova penetrometrica
    '*                    dinamica
    '**************************************************************************

    Public Sub TrovaNSptCorretto(ByVal z As Double, ByRef ps As Integer, ByRef Nspt As Double)

        ' Conversion factor from penetrometer blows to an SPT-equivalent count; the dpsh, meardi
        ' and utente branches multiply by it, the medleg branch divides by it.
        Dim NdP As Double
        Dim lito As Litologia
        Dim nump As Integer

        ' gs_punpro selects where the count comes from. In each handled branch ps comes back as
        ' the layer index, which callers pass to gs_punret, gs_OCR, gs_gamma and the other
        ' per-layer arrays.
        If gs_punpro = TipoProva.spt Then   'Standard Penetration Test

            ' TrovaNSpt throws when z has no layer or no positive count, so the corrections below
            ' always work on a positive count.
            TrovaNSpt(z, ps, Nspt)

            ' gs_puncor = 1 applies the whole product from CorrezioneSptTotale; any other value
            ' keeps the raw interpolated count.
            If gs_puncor = 1 Then
                Nspt = Nspt * CorrezioneSptTotale(z)
            End If

        ElseIf gs_punpro = TipoProva.dp Then    'prova dp

            ' dpsh and meardi share the three lithology groups and their fixed factors, and differ
            ' only in the energy ratio used and the extra 0.58 for meardi.
            If gs_pundp = TipoDP.dpsh Or gs_pundp = TipoDP.meardi Then  'dpsh o macchina agi

                'Preliminare su tutta la colonna alla ricerca dello strato
                TrovaDP(z, ps, Nspt, nump)

                ' gs_punret holds the layer's classification code; RetinoClassificazione2 maps it
                ' to the Litologia value tested by every group below.
                lito = RetinoClassificazione2(gs_punret(ps))

                'correlazione di Pasqualini
                If lito = Litologia.Ghiaia Or lito = Litologia.Ghiaietto _
                    Or lito = Litologia.SabbiaGhiaia Then
                    ' Coarse group 1.75, sandy group 2.4, fine-grained group 3.4; a lithology
                    ' listed in none of the three groups throws instead of getting a factor.
                    NdP = 1.75
                ElseIf lito = Litologia.SabbiaFine Or lito = Litologia.SabbiaGrossa _
                Or lito = Litologia.SabbiaMedia Or lito = Litologia.ArgillaSabbiosa _
                Or lito = Litologia.LimoSabbioso Or lito = Litologia.SabbiaArgillosa _
                Or lito = Litologia.SabbiaConFinePlastico Or lito = Litologia.SabbiaLimosa Then
                    NdP = 2.4
                ElseIf lito = Litologia.ArgillaAltPl _
                Or lito = Litologia.LimoArgilloso _
                Or lito = Litologia.ArgillaLimosa _
                Or lito = Litologia.Limo _
                Or lito = Litologia.ArgillaBasPl _
                Or lito = Litologia.ArgillaMarnosa _
                Or lito = Litologia.Argilliti _
                    Or lito = Litologia.ArgillaMedPl Then
                    NdP = 3.4
                Else
                    Throw New Exception("Nessuna correlazione disponibile per la litologia " & _
                                        "alla quota: " & z & " m")
                End If

                If gs_pundp = TipoDP.dpsh Then  'dpsh
                    ' The raw count is first scaled to the 60 energy reference, then multiplied by
                    ' the lithology factor. Example: 10 blows with gs_erdpsh = 75 in fine sand
                    ' give 10 * 60 / 75 = 8, then 8 * 2.4 = 19.2.
                    Nspt = Nspt * 60 / gs_erdpsh
                    Nspt = Nspt * NdP
                ElseIf gs_pundp = TipoDP.meardi Then    'meardi
                    ' Same energy scaling with gs_ermeardi; the extra 0.58 makes the meardi result
                    ' 0.58 times what dpsh would give for the same count and energy ratio.
                    Nspt = Nspt * 60 / gs_ermeardi
                    Nspt = Nspt * NdP * 0.58
                End If

            ElseIf gs_pundp = TipoDP.medleg Then    'mailand leggera

                'Preliminare su tutta la colonna alla ricerca dello strato
                TrovaDP(z, ps, Nspt, nump)

                lito = RetinoClassificazione2(gs_punret(ps))

                'correlazione di De Mello
                If lito = Litologia.Ghiaia Or lito = Litologia.Ghiaietto _
                    Or lito = Litologia.SabbiaFine Or lito = Litologia.SabbiaGhiaia _
                    Or lito = Litologia.SabbiaGrossa Or lito = Litologia.SabbiaMedia _
                    Or lito = Litologia.ArgillaSabbiosa Or lito = Litologia.SabbiaConFinePlastico Then
                    ' In this branch the factor depends on the raw count itself: sands and gravels
                    ' accept 8 to 30 blows, 0.97 below 15 and 1.1 from 15 to 30; a count outside
                    ' that range throws.
                    If Nspt >= 8 And Nspt < 15 Then
                        NdP = 0.97
                    ElseIf Nspt >= 15 And Nspt <= 30 Then
                        NdP = 1.1
                    Else
                        Throw New Exception("Nessuna correlazione disponibile il numero di colpi alla quota: " & z & " m")
                    End If
                ElseIf lito = Litologia.ArgillaAltPl Or lito = Litologia.ArgillaBasPl _
                    Or lito = Litologia.Limo Or lito = Litologia.ArgillaMarnosa _
                    Or lito = Litologia.ArgillaMedPl Or lito = Litologia.LimoArgilloso _
                    Or lito = Litologia.ArgillaLimosa Or lito = Litologia.SabbiaArgillosa Then
                    ' Clays and silts accept 8 to 18 blows, 0.75 below 14 and 0.9 from 14 to 18.
                    ' SabbiaArgillosa is grouped with the clays here, while dpsh and meardi group
                    ' it with the sands.
                    If Nspt >= 8 And Nspt < 14 Then
                        NdP = 0.75
                    ElseIf Nspt >= 14 And Nspt <= 18 Then
                        NdP = 0.9
                    Else
                        Throw New Exception("Nessuna correlazione disponibile il numero di colpi alla quota: " & z & " m")
                    End If
                Else
                    Throw New Exception("Nessuna correlazione disponibile per la litologia " & _
                                        "alla quota: " & z & " m")
                End If

                If NdP <> 0 Then
                    ' Division, unlike the other branches. Example: 20 raw blows in sand use 1.1
                    ' and give 20 / 1.1 = 18.2.
                    Nspt = Nspt / NdP
                Else
                    Nspt = 0
                End If

            ElseIf gs_pundp = TipoDP.utente Then    'utente
                'Preliminare su tutta la colonna alla ricerca dello strato
                TrovaDP(z, ps, Nspt, nump)

                ' gs_dp_coeff chooses the source of the factor: 0 uses a user factor per lithology
                ' group, 1 derives one from the rig data, 2 uses a single user factor for every
                ' lithology.
                If gs_dp_coeff = 0 Then

                    ' For option 0 the lithology groups match the dpsh and meardi ones, each group
                    ' reading its own user coefficient; an unlisted lithology throws.
                    lito = RetinoClassificazione2(gs_punret(ps))

                    If lito = Litologia.Ghiaia Or lito = Litologia.Ghiaietto _
                        Or lito = Litologia.SabbiaGhiaia Then
                        NdP = gs_dp_coef_ghiaie
                    ElseIf lito = Litologia.SabbiaFine Or lito = Litologia.SabbiaGrossa _
                        Or lito = Litologia.SabbiaMedia Or lito = Litologia.ArgillaSabbiosa _
                        Or lito = Litologia.LimoSabbioso Or lito = Litologia.SabbiaArgillosa _
                        Or lito = Litologia.SabbiaConFinePlastico Or lito = Litologia.SabbiaLimosa Then
                        NdP = gs_dp_coef_sabbie
                    ElseIf lito = Litologia.ArgillaAltPl _
                        Or lito = Litologia.LimoArgilloso _
                        Or lito = Litologia.ArgillaLimosa _
                        Or lito = Litologia.Limo _
                        Or lito = Litologia.ArgillaBasPl _
                        Or lito = Litologia.ArgillaMarnosa _
                        Or lito = Litologia.Argilliti _
                        Or lito = Litologia.ArgillaMedPl Then
                        NdP = gs_dp_coef_limarg
                    Else
                        Throw New Exception("Nessuna correlazione disponibile per la litologia " & _
                                            "alla quota: " & z & " m")
                    End If

                ElseIf gs_dp_coeff = 1 Then

                    Dim NdP2, Qd As Double

                    ' Hammer weight times drop height divided by base area times penetration step,
                    ' in whatever units the user entered. Example with made-up data: 30 * 20 / (10
                    ' * 10) = 6, then 6 / 7.93 = 0.757 as the factor.
                    Qd = gs_dp_pesmag * gs_dp_caduta / (gs_dp_areaba * gs_dp_passo)
                    NdP2 = 7.93
                    NdP = Qd / NdP2

                ElseIf gs_dp_coeff = 2 Then

                    NdP = gs_dp_coef_tutti

                End If

                ' The raw count is scaled by the chosen factor, e.g. 12 blows with a factor of 1.5
                ' become 18.
                Nspt = Nspt * NdP

            End If
        End If


    End Sub

    '************************************************************************
    '* Funzione   : CorrezioneSptTotale(z)
    '* Descrizione: calcola il fattore di correzione complessivo delle prove SPT
    '* Input      : z : quota
    '* Output     : Chi
    '************************************************************************

    Public Function CorrezioneSptTotale(ByVal z As Double) As Double

        ' Product of six independent factors, so a 0 from any of them zeroes the corrected count.
        ' With the standard rig (5.1, 63.5, 75, 30, energy 60), a 100 mm hole, the standard
        ' sampler, 12 m rods and dry ground, every factor is 1 and the count is unchanged.
        CorrezioneSptTotale = CorrezioneSptMaglio() * _
                        CorrezioneSptEnergia() * _
                        CorrezioneSptTerzaghi(z) * _
                        CorrezioneSptSkempton() * _
                        CorrezioneSptCampionatore() * _
                        CorrezioneSptLunghezzaAste()

    End Function

    '************************************************************************
    '* Funzione   : CorrezioneSptMaglio()
    '* Descrizione: calcola il fattore di correzione relativo al maglio
    '* Input      : 
    '* Output     : Ch
    '************************************************************************

    Public Function CorrezioneSptMaglio() As Double

        Dim PmHCG As Double, PmHCS As Double

        ' PmHCG: prodotto tra Peso del maglio, altezza di caduta libera 
        '        e Gc
        ' PmHCS: prodotto tra Peso del maglio, altezza di caduta libera 
        '        e Gc Standard

        PmHCG = gs_diamco * gs_diamco * Math.PI / 4 * gs_pesmag * _
                gs_altcad * gs_penetr

        ' Reference product for the standard rig, built with the same expression as the actual one
        ' so that the units cancel in the ratio.
        PmHCS = 5.1 * 5.1 * Math.PI / 4 * 63.5 * 75 * 30 'unita' Metriche

        ' Ratio of the actual rig to the standard one. Example: a hammer weight of 73 with every
        ' other value standard gives 73 / 63.5 = 1.15.
        CorrezioneSptMaglio = PmHCG / PmHCS

    End Function

    '************************************************************************
    '* Funzione   : CorrezioneSptCampionatore()
    '* Descrizione: calcola il fattore di correzione del campionatore
    '* Input      : 
    '* Output     : Chi
    '************************************************************************

    Public Function CorrezioneSptCampionatore() As Double

        'Il campionatore standard utilizzato internazionalmente è un cilindro lungo 
        'circa 66 cm diviso a metà, ha un diametro esterno di 51 mm e interno di 35 mm; 
        'all'esterno si presenta con le estremità acuminate che vengono tagliate e 
        'affilate, internamente si restringe leggermente per facilitare il prelievo 
        'del terreno.

        If gs_campio = 0 Then
            ' gs_campio 0 gives 1 and gs_campio 1 gives 1.2; any other value leaves the function
            ' result at its default 0, which zeroes the product in CorrezioneSptTotale.
            CorrezioneSptCampionatore = 1
        ElseIf gs_campio = 1 Then
            CorrezioneSptCampionatore = 1.2
            'Il campione senza astuccio di solito restituisce valori di Nspt maggiori
            'di quello standard, talvolta anche del 20%; tuttavia la litologia in cui 
            'si è fatta l'esperienza, molto spesso, deriva che è poco attendibile.
        End If

    End Function

    '************************************************************************
    '* Funzione   : CorrezioneSptEnergia()
    '* Descrizione: calcola il fattore di correzione con l'energia
    '* Input      : 
    '* Output     : Chi
    '************************************************************************

    Public Function CorrezioneSptEnergia() As Double

        ' Scales to the 60 energy reference: a ratio of 72 gives 1.2, one of 45 gives 0.75.
        CorrezioneSptEnergia = gs_rappen / 60

    End Function

    '************************************************************************
    '* Funzione   : CorrezioneSptSkempton()
    '* Descrizione: calcola il fattore di correzione con Skempton
    '* Input      : 
    '* Output     : Cs
    '************************************************************************

    Public Function CorrezioneSptSkempton() As Double

        ' Borehole diameter bands: above 65 up to 115 gives 1, exactly 150 gives 1.05, exactly 200
        ' gives 1.15. Any other value, such as 175 or 60, falls through to 1, so only the two
        ' exact diameters change the count.
        If gs_diamet > 65 And gs_diamet <= 115 Then
            CorrezioneSptSkempton = 1
        ElseIf gs_diamet = 150 Then
            CorrezioneSptSkempton = 1.05
        ElseIf gs_diamet = 200 Then
            CorrezioneSptSkempton = 1.15
        Else
            CorrezioneSptSkempton = 1
        End If

    End Function

    '************************************************************************
    '* Funzione   : CorrezioneSptTerzaghi(z)
    '* Descrizione: calcola il fattore di correzione di Terzaghi da applicare
    '*              al numero di colpi  Nspt nelle sabbie fini sotto falda
    '*              per z > 15
    '* Input      : z : quota
    '* Output     : Cn
    '************************************************************************

    Public Function CorrezioneSptTerzaghi(ByVal z As Double) As Double

        Dim ps As Integer   'strato
        Dim Nspt As Double  'numero di colpi della prova dinamica
        Dim lito As Litologia
        Dim nfal As Integer

        ' Layer and raw count are read even for dry ground. The count is the uncorrected
        ' interpolated one, so the 15-blow threshold is tested before any other correction is
        ' applied.
        ps = StratoQuota(z)
        Nspt = CalcNSptQuota(z)
        nfal = FaldaQuota(z)

        ' FaldaQuota returns a negative index when z lies in no aquifer; only submerged points can
        ' be reduced.
        If nfal < 0 Then    'terreno asciutto
            CorrezioneSptTerzaghi = 1
        Else
            lito = RetinoClassificazione2(gs_punret(ps))
            ' Only fine sand below the water table is reduced; every other lithology keeps 1.
            If lito <> Litologia.SabbiaFine Then
                CorrezioneSptTerzaghi = 1
            Else
                If Nspt <= 15 Then
                    CorrezioneSptTerzaghi = 1
                Else
                    ' Multiplying the count by this factor turns N into 15 + 0.5 * (N - 15).
                    ' Example: N = 25 gives 20 / 25 = 0.8, so 25 becomes 20. N of 15 or less keeps
                    ' 1, which also avoids dividing by a zero count.
                    CorrezioneSptTerzaghi = (15 + 0.5 * (Nspt - 15)) / Nspt
                End If
            End If
        End If

    End Function

    '************************************************************************
    '* Funzione   : CorrezioneSptLunghezzaAste()
    '* Descrizione: calcola il fattore di correzione dovuto alla lunghezza
    '*              delle aste
    '* Input      : 
    '* Output     : coefficiente di correzione
    '************************************************************************

    Public Function CorrezioneSptLunghezzaAste() As Double

        ' Rod-length bands of gs_lunast: [3,4) 0.75, [4,6) 0.85, [6,10) 0.95, [10,30) 1.0, 30 and
        ' above 1.1. Below 3 no branch runs and the result stays at its default 0, which zeroes
        ' the total correction.
        If gs_lunast >= 3 And gs_lunast < 4 Then
            CorrezioneSptLunghezzaAste = 0.75
        ElseIf gs_lunast >= 4 And gs_lunast < 6 Then
            CorrezioneSptLunghezzaAste = 0.85
        ElseIf gs_lunast >= 6 And gs_lunast < 10 Then
            CorrezioneSptLunghezzaAste = 0.95
        ElseIf gs_lunast >= 10 And gs_lunast < 30 Then
            CorrezioneSptLunghezzaAste = 1
        ElseIf gs_lunast >= 30 Then
            CorrezioneSptLunghezzaAste = 1.1
        End If

    End Function

    '************************************************************************
    '* Funzione   : SptDrSkempton(z)
    '* Descrizione: calcola la densità relativa delle sabbie in base al
    '*              numero di colpi  Nspt con la correlazione di Skempton (1986)
    '* Input      : z : quota
    '* Output     : Dr
    '************************************************************************

    Public Function SptDrSkempton(ByVal z As Double) As Integer

        ' The correlations from here on share one shape: TrovaNSptCorretto for the corrected count
        ' and layer, then lithology or stress checks that throw, then a formula, a clamp and CInt
        ' rounding to an integer.
        Dim Nspt As Double 'numero di colpi della prova penetrometrica dinamica
        Dim Dr As Double   'densità in percentuale
        Dim ten As Double  'pressione efficace
        Dim nump As Integer 'numero di colpi del dp
        Dim lito As Litologia

        ' nump receives the layer index, not a count, and Nspt receives the corrected count; the
        ' call throws when z has no layer or, on the SPT path, no positive count.
        TrovaNSptCorretto(z, nump, Nspt)

        lito = RetinoClassificazione2(gs_punret(nump))
        ' Effective stress is used as CalcTensEff returns it, against the 98 reference inside the
        ' formula.
        ten = CalcTensEff(z)

        If ten <= 0 Then
            Throw New Exception("Tensione verticale efficace negativa o uguale a zero!")
        Else
            If lito = Litologia.SabbiaFine Or lito = Litologia.SabbiaMedia _
            Or lito = Litologia.SabbiaGrossa Or lito = Litologia.LimoSabbioso _
            Or lito = Litologia.ArgillaSabbiosa Or lito = Litologia.SabbiaArgillosa _
            Or lito = Litologia.SabbiaConFinePlastico Or lito = Litologia.SabbiaGhiaia _
            Or lito = Litologia.SabbiaLimosa Then
                ' Example: N = 20 and ten = 98 give sqrt(98/98) = 1 and 32 + 0.288 * 98 = 60.22,
                ' so Dr = 100 * sqrt(20/60.22) = 57.6, returned as 58.
                Dr = 100 * Math.Sqrt(Nspt * Math.Sqrt(98 / ten) / (32 + 0.288 * ten))
                ' Records that this method produced a value on a sandy layer; SptEJamiolkoski
                ' reads this flag, and nothing in this routine sets it back to False.
                gs_spt_drskempt_sisab = True
            Else
                Throw New Exception("Quota: " & z & " m Metodo applicabile solo alle sabbie!")
            End If
        End If

        ' Clamped to 0..100 before CInt, which rounds to the nearest integer and sends exact
        ' halves to the even one.
        If Dr < 0 Then : Dr = 0
        ElseIf Dr > 100 Then : Dr = 100
        End If

        SptDrSkempton = CInt(Dr)

    End Function

    '************************************************************************
    '* Funzione   : SptDrGibbsHolts(z)
    '* Descrizione: calcola la densità relativa delle sabbie in base al
    '*              numero di colpi  Nspt con la correlazione 
    '*              di Gibbs e Holts (1957)
    '* Input      : z : quota
    '* Output     : Dr
    '************************************************************************

    Public Function SptDrGibbsHolts(ByVal z As Double) As Integer

        Dim Nspt As Double 'numero di colpi della prova penetrometrica dinamica
        Dim Dr As Double   'densità in percentuale
        Dim ten As Double  'pressione totale
        Dim x As Double
        Dim nump As Integer 'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        'tensione totale
        ten = CalcTensTot(z) * 0.10197

        ' Uses total stress scaled by 0.10197; a zero or negative value is rejected before it
        ' enters the quadratic.
        If ten <= 0 Then
            Throw New Exception("Tensione verticale totale negativa o uguale a zero!")
        Else
            ' Example: total stress 98.07 gives ten = 10.0 and x = 0.65 + 16.8 + 14 = 31.45. With
            ' N = 20, (20/31.45)^0.222 = 0.904, so Dr = 100 * (1.5 * 0.904 - 0.6) = 75.7, returned
            ' as 76.
            x = 0.0065 * ten ^ 2 + 1.68 * ten + 14
            Dr = 100 * (1.5 * (Nspt / x) ^ 0.222 - 0.6)
        End If

        ' Very small counts give a negative Dr, for N/x below about 0.016, so the lower clamp is
        ' reachable here.
        If Dr < 0 Then : Dr = 0
        ElseIf Dr > 100 Then : Dr = 100
        End If

        SptDrGibbsHolts = CInt(Dr)

    End Function

    '************************************************************************
    '* Funzione   : SptDrMeyerhof(z)
    '* Descrizione: calcola la densità relativa delle sabbie in base al
    '*              numero di colpi  Nspt con la correlazione 
    '*              di Meyerhof (1957)
    '* Input      : z : quota
    '* Output     : Dr
    '************************************************************************

    Public Function SptDrMeyerhof(ByVal z As Double) As Integer

        Dim Nspt As Double 'numero di colpi della prova penetrometrica dinamica
        Dim Dr As Double   'densità in percentuale
        Dim ten As Double  'pressione efficace
        Dim nump As Integer 'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        'tensione efficace
        ten = CalcTensEff(z) * 0.010197

        ' ten is effective stress times 0.010197; the + 0.7 in the formula keeps the denominator
        ' positive for any stress that passes this check.
        If ten <= 0 Then
            Throw New Exception("Tensione verticale efficace negativa o uguale a zero!")
        Else
            ' Example: effective stress 98.07 gives ten = 1.0, so N = 20 gives 21 * sqrt(20/1.7) =
            ' 72. The 100 cap is reached once N / (ten + 0.7) exceeds about 22.7.
            Dr = 21 * Math.Sqrt(Nspt / (ten + 0.7))
        End If

        If Dr < 0 Then : Dr = 0
        ElseIf Dr > 100 Then : Dr = 100
        End If

        SptDrMeyerhof = CInt(Dr)

    End Function

    '************************************************************************
    '* Funzione   : SptDrBazaraa(z)
    '* Descrizione: calcola la densità relativa delle sabbie in base al
    '*              numero di colpi  Nspt con la correlazione 
    '*              di Bazaraa (1967)
    '* Input      : z : quota
    '* Output     : Dr
    '************************************************************************

    Public Function SptDrBazaraa(ByVal z As Double) As Integer

        Dim Nspt As Double 'numero di colpi della prova penetrometrica dinamica
        Dim Dr As Double   'densità in percentuale
        Dim ten As Double  'pressione efficace
        Dim nump As Integer 'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        'tensione efficace
        ten = CalcTensEff(z) * 0.010197

        If ten <= 0 Then
            Throw New Exception("Tensione verticale efficace negativa o uguale a zero!")
        Else
            ' Two branches split at ten = 0.732, where 1 + 4.1 * ten = 4.00 and 3.24 + 1.024 * ten
            ' = 3.99, so the curve is nearly continuous. Example with N = 20: ten = 0.5 gives 100
            ' * sqrt(20/61) = 57; ten = 1.0 gives 100 * sqrt(20/85.28) = 48.
            If ten <= 0.732 Then
                Dr = 100 * Math.Sqrt(Nspt / (20 * (1 + 4.1 * ten)))
            Else
                Dr = 100 * Math.Sqrt(Nspt / (20 * (3.24 + 1.024 * ten)))
            End If
        End If

        If Dr < 0 Then : Dr = 0
        ElseIf Dr > 100 Then : Dr = 100
        End If

        SptDrBazaraa = CInt(Dr)

    End Function

    '************************************************************************
    '* Funzione   : SptDrCubiSh(z)
    '* Descrizione: calcola la densità relativa delle sabbie in base al
    '*              numero di colpi  Nspt con la correlazione 
    '*              di Cubrinowski e Ischiara (1988)
    '* Input      : z : quota
    '* Output     : Dr
    '************************************************************************

    Public Function SptDrCubiSh(ByVal z As Double) As Integer

        Dim Nspt As Double      'numero di colpi della prova penetrometrica dinamica
        Dim Dr As Double        'densità in percentuale
        Dim ten As Double       'pressione efficace
        Dim d50 As Double       'd50
        Dim Nspta, lgNspta, t1 As Double
        Dim i As Integer        'indice dello strato
        Dim nump As Integer 'numero di colpi del dp

        ' Same call as the other correlations; nump is the layer index and is not used further in
        ' this routine.
        TrovaNSptCorretto(z, nump, Nspt)

        ' Calcolo d50
        d50 = 0
        ' d50 is found the same way CalcNSptQuota finds the count: the test's own value when z is
        ' within 0.45 m below it, linear interpolation between bracketing tests otherwise, and 0
        ' when z is above the first test or no bracket exists.
        If gs_numspt > 0 Then
            If gs_zspt(0) >= z Then
                For i = 0 To gs_numspt - 1
                    ' Reset on each pass, so the value is 0 whenever the loop ends without a
                    ' match.
                    d50 = 0
                    If gs_zspt(i) >= z Then 'il punto delta z è compreso tra il sondaggio i-esimo e l'(i+1)-esimo
                        If gs_zspt(i) - 0.45 <= z Then    'la quota z è dentro l'i-esima prova
                            d50 = gs_d50(i)
                            Exit For
                        ElseIf i < gs_numspt - 1 Then
                            If gs_zspt(i + 1) <= z Then
                                d50 = gs_d50(i) + (z - gs_zspt(i)) * (gs_d50(i + 1) - gs_d50(i)) / (gs_zspt(i + 1) - gs_zspt(i))
                                Exit For
                            End If
                        End If
                    End If
                Next i
            End If

        End If

        t1 = 3.3    'media dei valori del t1 nella letteratura

        ' Grain-size factor table falling from 1 at d50 = 0.1 to 0.27 at 9 to 10. Each band passes
        ' d50, t1, its two edge d50 values and its two edge factors to InterpolaLog. d50 at or
        ' below 0.1, including the 0 used when no test data applies, and d50 above 10 give 0.
        If d50 <= 0.1 Then
            Nspta = 0
        ElseIf d50 <= 0.2 Then
            Nspta = InterpolaLog(d50, t1, 0.1, 0.2, 1, 0.98)
        ElseIf d50 <= 0.3 Then
            Nspta = InterpolaLog(d50, t1, 0.2, 0.3, 0.98, 0.95)
        ElseIf d50 <= 0.4 Then
            Nspta = InterpolaLog(d50, t1, 0.3, 0.4, 0.95, 0.9)
        ElseIf d50 <= 0.5 Then
            Nspta = InterpolaLog(d50, t1, 0.4, 0.5, 0.9, 0.85)
        ElseIf d50 <= 0.6 Then
            Nspta = InterpolaLog(d50, t1, 0.5, 0.6, 0.85, 0.8)
        ElseIf d50 <= 0.7 Then
            Nspta = InterpolaLog(d50, t1, 0.6, 0.7, 0.8, 0.78)
        ElseIf d50 <= 0.8 Then
            Nspta = InterpolaLog(d50, t1, 0.7, 0.8, 0.78, 0.72)
        ElseIf d50 <= 0.9 Then
            Nspta = InterpolaLog(d50, t1, 0.8, 0.9, 0.72, 0.7)
        ElseIf d50 <= 1.0 Then
            Nspta = InterpolaLog(d50, t1, 0.9, 1.0, 0.7, 0.68)
        ElseIf d50 <= 2.0 Then
            Nspta = InterpolaLog(d50, t1, 1, 2, 0.68, 0.53)
        ElseIf d50 <= 3.0 Then
            Nspta = InterpolaLog(d50, t1, 2, 3, 0.53, 0.45)
        ElseIf d50 <= 4.0 Then
            Nspta = InterpolaLog(d50, t1, 3, 4, 0.45, 0.4)
        ElseIf d50 <= 5.0 Then
            Nspta = InterpolaLog(d50, t1, 4, 5, 0.4, 0.35)
        ElseIf d50 <= 6.0 Then
            Nspta = InterpolaLog(d50, t1, 5, 6, 0.35, 0.32)
        ElseIf d50 <= 7.0 Then
            Nspta = InterpolaLog(d50, t1, 6, 7, 0.32, 0.3)
        ElseIf d50 <= 8.0 Then
            Nspta = InterpolaLog(d50, t1, 7, 8, 0.3, 0.28)
        ElseIf d50 <= 9.0 Then
            Nspta = InterpolaLog(d50, t1, 8, 9, 0.28, 0.27)
        ElseIf d50 <= 10 Then
            ' Between 9 and 10 the factor is fixed at 0.27 instead of interpolated.
            Nspta = 0.27
        Else
            Nspta = 0
        End If

        ' 0.7692307692307693 is 1/1.3, so lgNspta = Nspt * Nspta / 1.3.
        lgNspta = 0.7692307692307693 * Nspt * Nspta
        ' Unscaled effective stress here, matching the 98 reference used in the formula below.
        ten = CalcTensEff(z)

        If ten <= 0 Then
            Throw New Exception("Tensione verticale efficace negativa o uguale a zero!")
        Else
            ' Example: d50 = 10, N = 20 and ten = 98 give lgNspta = 20 * 0.27 / 1.3 = 4.154, then
            ' 4.154 * (0.23 + 0.006) / 9 * 1 = 0.109, so Dr = 100 * sqrt(0.109) = 33.
            Dr = 100 * (lgNspta * (0.23 + 0.06 / d50) / 9 * (98 / ten) ^ 0.5) ^ 0.5
        End If

        ' When d50 is 0, Nspta is 0 and 0.06/d50 is infinite, and 0 times infinity is NaN; this
        ' test turns that case into 0 instead of passing NaN to CInt.
        If Dr < 0 Or Double.IsNaN(Dr) Then : Dr = 0
        ElseIf Dr > 100 Then : Dr = 100
        End If

        SptDrCubiSh = CInt(Dr)

    End Function

    '************************************************************************
    '* Funzione   : SptDrSchuMezebach(z)
    '* Descrizione: calcola la densità relativa delle sabbie in base al
    '*              numero di colpi  Nspt con la correlazione 
    '*              di Schultze & Mezebach (1961)
    '* Input      : z : quota
    '* Output     : Dr
    '************************************************************************

    Public Function SptDrSchuMezebach(ByVal z As Double) As Integer

        Dim Nspt As Double 'numero di colpi della prova penetrometrica dinamica
        Dim Dr As Double   'densità in percentuale
        Dim ten As Double  'pressione efficace
        Dim lito As Litologia
        Dim nump As Integer 'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        lito = RetinoClassificazione2(gs_punret(nump))

        ' The lithology check runs before the stress check, so a non-sandy layer throws whatever
        ' its stress.
        If Not (lito = Litologia.SabbiaFine Or lito = Litologia.SabbiaMedia _
            Or lito = Litologia.SabbiaGrossa Or lito = Litologia.LimoSabbioso _
            Or lito = Litologia.ArgillaSabbiosa Or lito = Litologia.SabbiaArgillosa _
            Or lito = Litologia.SabbiaConFinePlastico Or lito = Litologia.SabbiaGhiaia _
            Or lito = Litologia.SabbiaLimosa) Then
            Throw New Exception("Quota: " & z & " m Metodo applicabile solo alle sabbie normal consolidate!")
        End If

        ' Effective stress is converted to the scaled units the log formula expects.
        ten = CalcTensEff(z)        'tensione efficace
        ten = ten * 0.0101971       'in kg/cm2

        If ten <= 0 Then
            Throw New Exception("Tensione verticale efficace negativa o uguale a zero!")
        ElseIf lito = Litologia.SabbiaFine Or lito = Litologia.SabbiaMedia _
            Or lito = Litologia.SabbiaGrossa Or lito = Litologia.LimoSabbioso _
            Or lito = Litologia.ArgillaSabbiosa Or lito = Litologia.SabbiaArgillosa _
            Or lito = Litologia.SabbiaConFinePlastico Or lito = Litologia.SabbiaGhiaia _
            Or lito = Litologia.SabbiaLimosa Then

            ' Math.Log(0) is negative infinity, so a zero count is handled before the formula.
            If Nspt = 0 Or ten = 0 Then

                Dr = 0

            ElseIf gs_OCR(nump) = 1 Then
                ' Only an OCR of exactly 1 in the layer is computed; with any other OCR and a
                ' non-zero count, Dr keeps its initial 0 and 0 is returned.
                gs_spt_drscmeze_sisab = True
                'terreno normal consolidato
                Dr = 0.478 * Math.Log(Nspt) - 0.262 * Math.Log(ten) + 2.84
                ' Dr = e^2.84 * N^0.478 * ten^-0.262. Example: N = 20 and ten = 1.0 give ln Dr =
                ' 0.478 * 3.00 + 2.84 = 4.272, so Dr = 71.7, returned as 72.
                Dr = Math.Exp(Dr)
            End If

            If Dr < 0 Then
                Dr = 0
            ElseIf Dr > 100 Then
                Dr = 100
            End If

            SptDrSchuMezebach = CInt(Dr)
        End If

    End Function

    '************************************************************************
    '* Funzione   : SptFiShifukRBS(z)
    '* Descrizione: calcola l'angulo di resistenza al taglio della 
    '*              sabbia dopo il drenaggio della prova triassiale
    '* Input      : z : quota
    '* Output     : Fi in [°]
    '************************************************************************

    Public Function SptFiShifukRBS(ByVal z As Double) As Integer

        Dim Nspt As Double 'numero di colpi della prova penetrometrica dinamica
        Dim Fi As Double   'angolo di resitenza al taglio

        Dim nump As Integer 'numero di colpi del dp
        TrovaNSptCorretto(z, nump, Nspt)

        ' Example: N = 20 gives sqrt(300) + 15 = 32.3, returned as 32. No lithology or stress
        ' check is made.
        Fi = Math.Sqrt(15 * Nspt) + 15

        If Fi < 0 Then : Fi = 0
        End If

        SptFiShifukRBS = CInt(Fi)

    End Function

    '************************************************************************
    '* Funzione   : SptFiShifukJNR(z)
    '* Descrizione: calcola l'angulo di resistenza al taglio della 
    '*              sabbia dopo il drenaggio della prova triassiale
    '* Input      : z : quota
    '* Output     : Fi in [°]
    '************************************************************************

    Public Function SptFiShifukJNR(ByVal z As Double) As Integer

        Dim Nspt As Double 'numero di colpi della prova penetrometrica dinamica
        Dim Fi As Double   'angolo di resitenza al taglio

        Dim nump As Integer 'numero di colpi del dp
        TrovaNSptCorretto(z, nump, Nspt)

        ' Linear: 27 degrees at N = 0 plus 0.3 per blow, so N = 20 gives 33. No lithology check is
        ' made.
        Fi = 0.3 * Nspt + 27

        If Fi < 0 Then : Fi = 0
        End If

        SptFiShifukJNR = CInt(Fi)

    End Function

    '************************************************************************
    '* Funzione   : SptFiDeMello(z)
    '* Descrizione: calcola l'angulo di resistenza al taglio della 
    '*              sabbia in secondo Skempton e Mello (1971)
    '* Input      : z : quota
    '* Output     : Fi in [°]
    '************************************************************************

    Public Function SptFiDeMello(ByVal z As Double) As Integer

        Dim Nspt As Double 'numero di colpi della prova penetrometrica dinamica
        Dim ten As Double  'pressione efficace

        Dim nump As Integer 'numero di colpi del dp
        TrovaNSptCorretto(z, nump, Nspt)

        ' Effective stress scaled by 0.010197; the table bands below are written against these
        ' scaled values.
        ten = CalcTensEff(z) * 0.010197    'in kg/cm2

        If ten <= 0 Then
            Throw New Exception("Tensione verticale totale negativa o uguale a zero!")
        End If

        ' Rows are tested in order and the first match wins, so overlapping bands resolve to the
        ' earlier row. Example: N = 45 with ten = 1.0 matches the first row and returns 50; N = 20
        ' with ten = 1.0 first matches the row with 18 < N <= 30 and 0.5 < ten <= 1.1 and returns
        ' 45. A pair outside every row throws.
        If Nspt >= 40 And ten <= 1.6 Then
            SptFiDeMello = 50
        ElseIf Nspt >= 50 And (ten > 2.2 And ten <= 3.7) Then
            SptFiDeMello = 45
        ElseIf Nspt > 50 And Nspt <= 65 And (ten > 3.7 And ten <= 4.6) Then
            SptFiDeMello = 40
        ElseIf Nspt > 22 And Nspt <= 40 And ten <= 0.5 Then
            SptFiDeMello = 50
        ElseIf Nspt > 30 And Nspt <= 50 And (ten > 1.1 And ten <= 2.2) Then
            SptFiDeMello = 45
        ElseIf Nspt > 18 And Nspt <= 30 And (ten > 0.5 And ten <= 1.1) Then
            SptFiDeMello = 45
        ElseIf Nspt > 12 And Nspt <= 18 And ten <= 0.5 Then
            SptFiDeMello = 45
        ElseIf Nspt > 28 And Nspt <= 50 And (ten > 2.1 And ten <= 3.7) Then
            SptFiDeMello = 40
        ElseIf Nspt > 15 And Nspt <= 28 And (ten > 0.8 And ten <= 2.1) Then
            SptFiDeMello = 40
        ElseIf Nspt > 10 And Nspt <= 15 And (ten > 0.3 And ten <= 0.8) Then
            SptFiDeMello = 40
        ElseIf Nspt > 24 And Nspt <= 37 And (ten > 3 And ten <= 4.7) Then
            SptFiDeMello = 35
        ElseIf Nspt > 12 And Nspt <= 24 And (ten > 1.6 And ten <= 3) Then
            SptFiDeMello = 35
        ElseIf Nspt > 8 And Nspt <= 12 And (ten > 0.8 And ten <= 1.6) Then
            SptFiDeMello = 35
        ElseIf Nspt > 5 And Nspt <= 8 And ten <= 0.8 Then
            SptFiDeMello = 35
        ElseIf Nspt > 16 And Nspt <= 25 And (ten > 3.5 And ten <= 5) Then
            SptFiDeMello = 30
        ElseIf Nspt > 10 And Nspt <= 16 And (ten > 2.3 And ten <= 3.5) Then
            SptFiDeMello = 30
        ElseIf Nspt > 7 And Nspt <= 10 And (ten > 1.3 And ten <= 2.3) Then
            SptFiDeMello = 30
        ElseIf Nspt > 3 And Nspt <= 7 And ten <= 1.3 Then
            SptFiDeMello = 30
        ElseIf Nspt > 10 And Nspt <= 16 And (ten > 3.5 And ten <= 5) Then
            SptFiDeMello = 25
        ElseIf Nspt > 4 And Nspt <= 10 And (ten > 1.8 And ten <= 3.5) Then
            SptFiDeMello = 25
        ElseIf Nspt > 3 And Nspt <= 4 And (ten > 1 And ten <= 1.8) Then
            SptFiDeMello = 25
        ElseIf Nspt <= 3 And ten <= 1 Then
            SptFiDeMello = 25
        Else
            Throw New Exception("Quota: " & z & " m " & _
                                "Valore non disponibile per l'intervallo richiesto!")
        End If

    End Function

    '************************************************************************
    '* Funzione   : SptFiPeckHans(z)
    '* Descrizione: calcola l'angulo di resistenza al taglio della 
    '*              sabbia in base alle indagini penetrometriche standard
    '* Input      : z : quota
    '* Output     : Fi in [°]
    '************************************************************************

    Public Function SptFiPeckHans(ByVal z As Double) As Integer

        Dim Nspt As Double 'numero di colpi della prova penetrometrica dinamica
        Dim Fi As Double   'angolo di resitenza al taglio

        Dim nump As Integer 'numero di colpi del dp
        TrovaNSptCorretto(z, nump, Nspt)

        ' N = 20 gives 27.2 + 5.6 = 32.8, returned as 33; there is no lithology check and no
        ' clamp.
        Fi = 27.2 + 0.28 * Nspt

        SptFiPeckHans = CInt(Fi)

    End Function

    '************************************************************************
    '* Funzione   : SptFiMitchell (z)
    '* Descrizione: calcola l'angulo di resistenza al taglio della sabbia
    '*              e verifica che il valore di Nspt sia corretto e che la
    '*              tensione efficace non sia maggiore del valore ammisssibile.
    '* Input      : z: quota
    '* Output     : fi in [°]
    '************************************************************************

    Public Function SptFiMitchell(ByVal z As Double) As Integer

        Dim Nspt As Double 'numero di colpi della prova penetrometrica dinamica
        Dim pt As Double   'tensione efficace

        Dim nump As Integer 'numero di colpi del dp
        TrovaNSptCorretto(z, nump, Nspt)

        ' Stress stays in the units CalcTensEff returns; the bands below run from 20 to 300 in
        ' those units.
        pt = CalcTensEff(z)    'in KN/m2

        If pt <= 0 Then
            Throw New Exception("Tensione verticale efficace negativa o uguale a zero!")
        End If

        ' First matching row wins, and every match also sets gs_spt_fimitche_siint. Example: N =
        ' 30 at pt = 50 hits the first row and returns 50; N = 10 at pt = 100 reaches the row with
        ' 8 < N <= 14 and 80 < pt <= 170 and returns 35.
        If Nspt > 29 And Nspt <= 60 And (pt > 20 And pt <= 100) Then
            gs_spt_fimitche_siint = True
            SptFiMitchell = 50
        ElseIf Nspt > 24 And Nspt <= 29 And pt <= 20 Then
            gs_spt_fimitche_siint = True
            SptFiMitchell = 50
        ElseIf Nspt > 38 And Nspt <= 60 And (pt > 150 And pt <= 270) Then
            gs_spt_fimitche_siint = True
            SptFiMitchell = 45
        ElseIf Nspt > 22 And Nspt <= 38 And (pt > 70 And pt <= 150) Then
            gs_spt_fimitche_siint = True
            SptFiMitchell = 45
        ElseIf Nspt > 15 And Nspt <= 22 And (pt > 30 And pt <= 70) Then
            gs_spt_fimitche_siint = True
            SptFiMitchell = 45
        ElseIf Nspt > 22 And Nspt <= 40 And (pt > 150 And pt <= 300) Then
            gs_spt_fimitche_siint = True
            SptFiMitchell = 40
        ElseIf Nspt > 12 And Nspt <= 22 And (pt > 50 And pt <= 150) Then
            gs_spt_fimitche_siint = True
            SptFiMitchell = 40
        ElseIf Nspt > 11 And Nspt <= 12 And (pt > 40 And pt <= 50) Then
            gs_spt_fimitche_siint = True
            SptFiMitchell = 40
        ElseIf Nspt > 14 And Nspt <= 22 And (pt > 170 And pt <= 300) Then
            gs_spt_fimitche_siint = True
            SptFiMitchell = 35
        ElseIf Nspt > 8 And Nspt <= 14 And (pt > 80 And pt <= 170) Then
            gs_spt_fimitche_siint = True
            SptFiMitchell = 35
        ElseIf Nspt > 6 And Nspt <= 8 And (pt > 40 And pt <= 80) Then
            gs_spt_fimitche_siint = True
            SptFiMitchell = 35
        ElseIf Nspt > 8 And Nspt <= 14 And (pt > 150 And pt <= 300) Then
            gs_spt_fimitche_siint = True
            SptFiMitchell = 30
        ElseIf Nspt > 4 And Nspt <= 8 And (pt > 30 And pt <= 150) Then
            gs_spt_fimitche_siint = True
            SptFiMitchell = 30
        ElseIf Nspt > 4 And Nspt <= 8 And (pt > 150 And pt <= 300) Then
            gs_spt_fimitche_siint = True
            SptFiMitchell = 25
        ElseIf Nspt > 2 And Nspt <= 4 And (pt > 20 And pt <= 150) Then
            gs_spt_fimitche_siint = True
            SptFiMitchell = 25
        Else
            Throw New Exception("Quota: " & z & " m " & _
                                "Valore non disponibile per l'intervallo richiesto!")
        End If

    End Function

    '************************************************************************
    '* Funzione   : SptFiHatUch(z)
    '* Descrizione: calcola l'angulo di resistenza al taglio della 
    '*              sabbie in secondo le correlazioni di Hatanka e Uchida (1996)
    '*              che dipendono da: numero di colpi e pressione di consolidamento
    '* Input      : z : quota
    '* Output     : fiinf, fisup
    '************************************************************************

    Public Sub SptFiHatUch(ByVal z As Double, ByRef fiinf As Integer, ByRef fisup As Integer)

        Dim Nspt As Double      'numero di colpi della prova penetrometrica dinamica
        Dim pc As Double        'pressione di consolidamento
        Dim ten As Double       'pressione efficace
        Dim nump As Integer     'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        'tensione verticale efficace
        ten = CalcTensEff(z)    'in KN/m2

        If ten <= 0 Then
            Throw New Exception("Tensione verticale efficace negativa o uguale a zero!")
        End If

        ' Count normalised by the square root of ten / 98.1. Example: N = 20 at ten = 98.1 gives
        ' pc = 20, so sqrt(20 * 20) = 20 and the bounds are 37 and 43.
        pc = Nspt / ((ten / 98.1) ^ 0.5)

        ' Both bounds share the square-root term and their offsets differ by an even 6, so after
        ' CInt rounding they always differ by exactly 6 degrees.
        fiinf = CInt(Math.Pow(20 * pc, 0.5) + 17)
        fisup = CInt(Math.Pow(20 * pc, 0.5) + 23)

    End Sub

    '************************************************************************
    '* Funzione   : SptFiSchmert75(z)
    '* Descrizione: calcola l'angulo di resistenza al taglio della 
    '*              sabbia in secondo le correlazioni di Schmertmann (1975)
    '*              che dipendono da: numero di colpi e tensione efficace
    '* Input      : z : quota
    '* Output     : Fi
    '************************************************************************

    Public Function SptFiSchmert75(ByVal z As Double) As Integer

        Dim Nspt As Double      'numero di colpi della prova penetrometrica dinamica
        Dim Fi As Double        'angolo di resitenza al taglio
        Dim ten As Double       'pressione efficace
        Dim nump As Integer     'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        'tensione verticale efficace
        ten = CalcTensEff(z)    'in KN/m2

        If ten <= 0 Then
            Throw New Exception("Tensione verticale efficace negativa o uguale a zero!")
        End If

        ' Result in radians from Math.Atan, converted to degrees on the next line. Example: N = 20
        ' and ten = 100 give 20/32.5 = 0.615, raised to 0.34 gives 0.848, and atan(0.848) is 40.3
        ' degrees, returned as 40.
        Fi = Math.Atan((Nspt / (12.2 + 20.3 * (ten / 100))) ^ 0.34)
        Fi = Fi * 180 / Math.PI

        If Fi < 0 Then
            Fi = 0
        End If

        SptFiSchmert75 = CInt(Fi)

    End Function

    '************************************************************************
    '* Funzione   : SptFiSchmert78(z)
    '* Descrizione: calcola l'angulo di resistenza al taglio della 
    '*              sabbia in secondo la correlazione:
    '*              Fi=28+0.14Nspt per sabbie fini
    '*              Fi=31.5+0.10Nspt per sabbie medie
    '*              Fi=34.5+0.10Nspt per sabbie grosse
    '*              Fi=38+0.08Nspt per ghiaie sabbiose
    '*              vale sia per le sabbie che per le ghiaie
    '* Input      : z : quota
    '* Output     : Fi
    '************************************************************************

    Public Function SptFiSchmert78(ByVal z As Double) As Integer

        Dim Nspt As Double      'numero di colpi della prova penetrometrica dinamica
        Dim Nsptf As Double     'Nspt FINALE
        Dim lito As Litologia
        Dim nump As Integer     'numero di colpi del dp

        ' Called here for the layer index; the formulas below use Nsptf, not the count returned by
        ' this call.
        TrovaNSptCorretto(z, nump, Nspt)

        ' Nsptf is the relative density from the method chosen in gs_pundr, so the formulas
        ' receive a percentage. That method can itself throw for a non-sandy layer. A gs_pundr
        ' value matching no case leaves Nsptf at 0 and each formula then gives its base angle.
        Select Case gs_pundr
            Case DrCorrelSPT.skempt
                Nsptf = SptDrSkempton(z)
            Case DrCorrelSPT.bazara
                Nsptf = SptDrBazaraa(z)
            Case DrCorrelSPT.gibhol
                Nsptf = SptDrGibbsHolts(z)
            Case DrCorrelSPT.meyerh
                Nsptf = SptDrMeyerhof(z)
            Case DrCorrelSPT.cubish
                Nsptf = SptDrCubiSh(z)
            Case DrCorrelSPT.scmeze
                Nsptf = SptDrSchuMezebach(z)
        End Select

        'strato in cui si trova z
        lito = RetinoClassificazione2(gs_punret(nump))

        ' Select Case takes the first matching group, so each lithology gets exactly one formula;
        ' any lithology outside the four groups throws.
        Select Case lito
            Case Litologia.SabbiaArgillosa, Litologia.SabbiaConFinePlastico, _
                Litologia.SabbiaFine, Litologia.ArgillaSabbiosa
                gs_spt_fischm78_sisab = True
                ' Example: fine sand with Dr = 60 gives 28 + 0.14 * 60 = 36.4, returned as 36.
                SptFiSchmert78 = CInt((28 + 0.14 * Nsptf))
                Exit Function

            Case Litologia.LimoSabbioso, Litologia.SabbiaLimosa, Litologia.SabbiaMedia
                gs_spt_fischm78_sisab = True
                SptFiSchmert78 = CInt(31.5 + 0.1 * Nsptf)
                Exit Function

            Case Litologia.SabbiaGrossa
                gs_spt_fischm78_sisab = True
                SptFiSchmert78 = CInt((34.5 + 0.1 * Nsptf))
                Exit Function

            Case Litologia.Ghiaia, Litologia.Ghiaietto, Litologia.SabbiaGhiaia
                gs_spt_fischm78_sisab = True
                SptFiSchmert78 = CInt((38 + 0.08 * Nsptf))
                Exit Function

            Case Else
                Throw New Exception("Quota: " & z & " m " & _
                                    "Metodo applicabile solo alle sabbie e al ghiaietto!")

        End Select

    End Function

    '************************************************************************
    '* Funzione   : SptFiOwaIwa(z)
    '* Descrizione: calcola l'angulo di resistenza al taglio della sabbia
    '*              in secondo la correlazione:
    '*              Fi=sqrt(20 N)+15 per le sabbie tra mediae e ghiaiose
    '* Input      : z : quota
    '* Output     : Fi
    '************************************************************************

    Public Function SptFiOwaIwa(ByVal z As Double) As Integer

        Dim Nspt As Double      'numero di colpi della prova penetrometrica dinamica
        Dim Fi As Double        'angolo di resitenza al taglio
        Dim lito As Litologia
        Dim nump As Integer     'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        lito = RetinoClassificazione2(gs_punret(nump))

        If lito = Litologia.SabbiaMedia Or lito = Litologia.SabbiaGrossa _
        Or lito = Litologia.SabbiaGhiaia Then
            gs_spt_fiowaiwa_sisab = True
            ' Example: N = 20 gives sqrt(400) + 15 = 35. Fi is already rounded by CInt at this
            ' point, so the later CInt returns the same value.
            Fi = CInt(Math.Sqrt(20 * Nspt) + 15)
            If Fi < 0 Then
                Fi = 0
            End If

            SptFiOwaIwa = CInt(Fi)
        Else
            Throw New Exception("Quota: " & z & " m " & _
                                "Metodo applicabile solo alle sabbie da medie a ghiaiose!")
        End If


    End Function

    '************************************************************************
    '* Funzione   : SptFiSowers(z)
    '* Descrizione: calcola l'angulo di resistenza al taglio della 
    '*              sabbia in secondo la correlazione:
    '*              Fi=28+0.28 Nspt
    '* Input      : z : quota
    '* Output     : Fi
    '************************************************************************

    Public Function SptFiSowers(ByVal z As Double) As Integer

        Dim Nspt As Double      'numero di colpi della prova penetrometrica dinamica
        Dim Fi As Double        'angolo di resitenza al taglio
        Dim lito As Litologia
        Dim nump As Integer     'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        lito = RetinoClassificazione2(gs_punret(nump))

        If lito = Litologia.SabbiaFine Or lito = Litologia.SabbiaMedia _
        Or lito = Litologia.SabbiaGrossa Or lito = Litologia.LimoSabbioso _
        Or lito = Litologia.ArgillaSabbiosa Or lito = Litologia.SabbiaArgillosa _
        Or lito = Litologia.SabbiaConFinePlastico Or lito = Litologia.SabbiaGhiaia _
        Or lito = Litologia.SabbiaLimosa Then
            ' N = 20 gives 28 + 5.6 = 33.6, rounded to 34. The sand list is the same nine
            ' lithologies tested by SptDrSkempton.
            Fi = CInt(28 + 0.28 * Nspt)
            gs_spt_fisowers_sisab = True
            If Fi < 0 Then : Fi = 0
            End If

            SptFiSowers = CInt(Fi)

        Else
            Throw New Exception("Quota: " & z & " m " & _
                                "Metodo applicabile solo alle sabbie!")
        End If

    End Function

    '************************************************************************
    '* Funzione   : SptFiMalcev(z)
    '* Descrizione: calcola l'angulo di resistenza al taglio della 
    '*              sabbia in secondo la correlazione:
    '*              di Malcev (1964)
    '*              Fi=20-5log(ten)+3.73 log(Nspt) per le sabbie
    '* Input      : z : quota
    '* Output     : Fi
    '************************************************************************

    Public Function SptFiMalcev(ByVal z As Double) As Integer

        Dim Nspt As Double      'numero di colpi della prova penetrometrica dinamica
        Dim Fi As Double        'angolo di resitenza al taglio
        Dim lito As Litologia
        Dim ten As Double       'pressione efficace
        Dim nump As Integer       'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        'tensione efficace
        ten = CalcTensEff(z)
        ' Stress is converted to the scaled units before the logarithm, so the stress term
        ' vanishes at a scaled value of 1.
        ten = ten * 0.0101971       'in kg/cm2

        If ten <= 0 Then
            Throw New Exception("Tensione verticale efficace negativa o uguale a zero!")
        End If

        lito = RetinoClassificazione2(gs_punret(nump))

        If lito = Litologia.SabbiaFine Or lito = Litologia.SabbiaMedia _
        Or lito = Litologia.SabbiaGrossa Or lito = Litologia.LimoSabbioso _
        Or lito = Litologia.ArgillaSabbiosa Or lito = Litologia.SabbiaArgillosa _
        Or lito = Litologia.SabbiaConFinePlastico Or lito = Litologia.SabbiaGhiaia _
        Or lito = Litologia.SabbiaLimosa Then
            ' Base-10 logs of the scaled stress and the count: at ten = 1 the stress term is 0, so
            ' N = 20 gives 20 + 3.73 * 1.301 = 24.9, returned as 25. Stresses below 1 raise the
            ' angle and stresses above 1 lower it.
            Fi = CInt(20 - 5 * Math.Log10(ten) + 3.73 * Math.Log10(Nspt))
            gs_spt_fimalcev_sisab = True
            If Fi < 0 Then : Fi = 0
            End If

            SptFiMalcev = CInt(Fi)

        Else
            Throw New Exception("Quota: " & z & " m " & _
                                "Metodo applicabile solo alle sabbie!")
        End If

    End Function

    '************************************************************************
    '* Funzione   : SptFiMeyerhof(z)
    '* Descrizione: calcola l'angulo di resistenza al taglio della 
    '*              sabbia e del ghiaietto in secondo la correlazione di
    '*              Meyerhof (1965)
    '*              Fi=29.47+0.46Nspt-0.004Nspt^2 con meno del 5% di limo
    '*              Fi=23.7+0.57Nspt-0.006Nspt^2 con piu' del 5% di limo
    '* Input      : z : quota
    '* Output     : Fi
    '************************************************************************

    Public Function SptFiMeyerhof1(ByVal z As Double) As Integer

        Dim Nspt As Double      'numero di colpi della prova penetrometrica dinamica
        Dim Fi As Double        'angolo di resitenza al taglio
        Dim lito As Litologia
        Dim nump As Integer     'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        lito = RetinoClassificazione2(gs_punret(nump))

        If lito = Litologia.SabbiaFine Or lito = Litologia.SabbiaMedia _
        Or lito = Litologia.SabbiaGrossa Or lito = Litologia.LimoSabbioso _
        Or lito = Litologia.ArgillaSabbiosa Or lito = Litologia.SabbiaArgillosa _
        Or lito = Litologia.SabbiaConFinePlastico Or lito = Litologia.SabbiaGhiaia _
        Or lito = Litologia.SabbiaLimosa Then

            ' Parabola in N peaking at N = 0.46 / 0.008 = 57.5. N = 20 gives 29.47 + 9.2 - 1.6 =
            ' 37.07, returned as 37. The result only drops below 0 past about N = 161.
            Fi = CInt(29.47 + 0.46 * Nspt - 0.004 * Nspt ^ 2)
            gs_spt_fimeyer1_sisab = True
            If Fi < 0 Then : Fi = 0
            End If

            SptFiMeyerhof1 = CInt(Fi)

        Else
            Throw New Exception("Quota: " & z & " m " & _
                                "Metodo applicabile solo alle sabbie!")
        End If

    End Function

    ''' <summary>
    ''' Same sand check, flag and clamp pattern as SptFiMeyerhof1, with the second set of
    ''' coefficients.
    ''' </summary>
    Public Function SptFiMeyerhof2(ByVal z As Double) As Integer

        Dim Nspt As Double      'numero di colpi della prova penetrometrica dinamica
        Dim Fi As Double        'angolo di resitenza al taglio
        Dim lito As Litologia
        Dim nump As Integer     'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        lito = RetinoClassificazione2(gs_punret(nump))

        If lito = Litologia.SabbiaFine Or lito = Litologia.SabbiaMedia _
        Or lito = Litologia.SabbiaGrossa Or lito = Litologia.LimoSabbioso _
        Or lito = Litologia.ArgillaSabbiosa Or lito = Litologia.SabbiaArgillosa _
        Or lito = Litologia.SabbiaConFinePlastico Or lito = Litologia.SabbiaGhiaia _
        Or lito = Litologia.SabbiaLimosa Then
            ' Peaks at N = 0.57 / 0.012 = 47.5. N = 20 gives 23.7 + 11.4 - 2.4 = 32.7, returned as
            ' 33, and the result drops below 0 only past about N = 126.
            Fi = CInt(23.7 + 0.57 * Nspt - 0.006 * Nspt ^ 2)
            gs_spt_fimeyer2_sisab = True
            If Fi < 0 Then : Fi = 0
            End If

            SptFiMeyerhof2 = CInt(Fi)

        Else
            Throw New Exception("Quota: " & z & " m " & _
                                "Metodo applicabile solo alle sabbie!")
        End If

    End Function

    '************************************************************************
    '* Funzione   : SptEStroud(z, emin, emax)
    '* Descrizione: calcola il modulo elastico delle sabbie secondo le
    '*              relazioni di Stroud (1989) che legano il rapporto del 
    '*              modulo elastico con il numero di colpi, in funzione 
    '*              della litologia dello strato.
    '*              Nel caso di sabbie normal consolidate ps < 900 KN/m2
    '*              Nead = 2Nspt, calcolato con i colpi corretti
    '* Input      : z: quota
    '* Output     : emin e emax in [MPa]
    '************************************************************************

    Public Sub SptEStroud(ByVal z As Double, ByRef emin As Double, ByRef emax As Double)

        Dim lito As Litologia
        Dim Nead, Nspt As Double
        Dim nump As Integer     'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        lito = RetinoClassificazione2(gs_punret(nump))

        ' Select Case takes the first matching Case, so each lithology falls into exactly one
        ' group: sands, gravels, or clays and silts, the last including SabbiaArgillosa. Any other
        ' lithology throws.
        Select Case lito

            Case Litologia.LimoSabbioso, Litologia.SabbiaConFinePlastico, Litologia.SabbiaFine, _
                Litologia.SabbiaLimosa, Litologia.SabbiaMedia, Litologia.SabbiaGrossa, Litologia.ArgillaSabbiosa
                'condizione che assicura che le sabbie siano OCR
                If gs_OCR(nump) = 1 Then
                    ' An OCR of exactly 1 gives the single value 2N for both bounds; any other OCR
                    ' gives the range 2N to 16N. Example: N = 20 gives 40 and 40, or 40 to 320,
                    ' before unit scaling.
                    Nead = 2 * Nspt
                    emax = Nead
                    emin = emax
                Else
                    emin = 2 * Nspt
                    emax = 16 * Nspt
                End If

            Case Litologia.Ghiaia, Litologia.Ghiaietto, Litologia.SabbiaGhiaia
                ' Gravels always get the wide 2N to 16N range, with no OCR test.
                emin = 2 * Nspt
                emax = 16 * Nspt

            Case Litologia.LimoArgilloso, Litologia.SabbiaArgillosa, Litologia.ArgillaBasPl, _
                Litologia.ArgillaLimosa, Litologia.ArgillaMedPl, Litologia.ArgillaAltPl, Litologia.ArgillaMarnosa, _
                 Litologia.Argilliti
                ' Clays and silts get one value, 0.9N, for both bounds, e.g. 18 for N = 20.
                emin = 0.9 * Nspt
                emax = emin

            Case Else
                Throw New Exception("Quota: " & z & " m " & _
                                    "Metodo non applicabile alla litologia dello strato!")
        End Select


        ' umis_tens_moltMPa converts to the report's stress unit; it is applied once after the
        ' Select so every branch is scaled the same way.
        emin = emin * umis_tens_moltMPa     'in MPa
        emax = emax * umis_tens_moltMPa     'in MPa

    End Sub

    '************************************************************************
    '* Funzione   : SptEBurBur(z, emin, emax)
    '* Descrizione: calcola il modulo elastico delle sabbie intervallo 
    '*              del numero di colpi del dp intervallo , in funzione 
    '*              della litologia dello strato.
    '*              4 <= Nead <10 => 1.6Nead < et <2.2Nead
    '*                                2.4Nead < ee < 3.4Nead
    '*              10 <= Nead < 30 => 2.2Nead < et <3.7Nead
    '*                                 3.4Nead < ee < 5.6Nead
    '*              30 <= Nead < 60 => 3.7Nead < et <4.6Nead
    '*                                 5.6Nead < ee < 7Nead
    '* Input      : z: quota
    '* Output     : emin e emax in [MPa]
    '************************************************************************

    Public Sub SptEBurBur(ByVal z As Double, ByRef emin As Double, ByRef emax As Double)

        Dim Nspt, Nead As Double
        Dim nump As Integer     'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        ' No lithology check: every layer with a count from 4 to 60 gets a range, all others get
        ' 0.
        Nead = Nspt

        ' Band edges: 10 belongs to the first band and 30 to the second. InterpolaLin receives the
        ' band limits and two multiples of Nead; e.g. N = 20 passes limits 10 and 30 with 44 and
        ' 74 for emin and 68 and 112 for emax.
        If Nead >= 4 And Nead <= 10 Then
            'correlazione lineare
            emin = InterpolaLin(Nead, 4, 10, 1.6 * Nead, 2.2 * Nead)
            emax = InterpolaLin(Nead, 4, 10, 2.4 * Nead, 3.4 * Nead)
        ElseIf Nead > 10 And Nead <= 30 Then
            emin = InterpolaLin(Nead, 10, 30, 2.2 * Nead, 3.7 * Nead)
            emax = InterpolaLin(Nead, 10, 30, 3.4 * Nead, 5.6 * Nead)
        ElseIf Nead > 30 And Nead <= 60 Then
            emin = InterpolaLin(Nead, 30, 60, 3.7 * Nead, 4.6 * Nead)
            emax = InterpolaLin(Nead, 30, 60, 5.6 * Nead, 7 * Nead)
        Else
            ' Counts below 4 or above 60 give 0 for both bounds, which the report prints as '0 -
            ' 0'.
            emin = 0
            emax = emin
        End If

        emin = emin * umis_tens_moltMPa     'in MPa
        emax = emax * umis_tens_moltMPa     'in MPa

    End Sub

    '************************************************************************
    '* Funzione   : SptEJamiolkoski(z)
    '* Descrizione: calcola il modulo elastico delle sabbie secondo la
    '*              correlazione di Jamiolkowski che lega il 
    '*              modulo elastico con il numero di colpi e la densita'
    '*              relativa, in funzione del grado di sovra consolidazione
    '* Input      : z: quota
    '* Output     : et modulo elastico drenato
    '************************************************************************

    Public Function SptEJamiolkoski(ByVal z As Double) As Integer

        Dim et As Double
        Dim Nspt As Double
        Dim Dr As Integer
        Dim nump As Integer     'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        ' gs_pundr2 picks the Dr method independently of the gs_pundr used by SptFiSchmert78. For
        ' skempt and scmeze, gs_spt_ejamiol_sisab copies that method's own flag, which the method
        ' sets to True on success and does not clear; the other choices set it True directly. A
        ' value matching no case leaves Dr at 0.
        Select Case gs_pundr2
            Case DrCorrelSPT.skempt
                Dr = SptDrSkempton(z)
                If Not gs_spt_drskempt_sisab Then
                    gs_spt_ejamiol_sisab = False
                Else
                    gs_spt_ejamiol_sisab = True
                End If

            Case DrCorrelSPT.bazara
                Dr = SptDrBazaraa(z)
                gs_spt_ejamiol_sisab = True
            Case DrCorrelSPT.gibhol
                Dr = SptDrGibbsHolts(z)
                gs_spt_ejamiol_sisab = True
            Case DrCorrelSPT.meyerh
                Dr = SptDrMeyerhof(z)
                gs_spt_ejamiol_sisab = True
            Case DrCorrelSPT.cubish
                Dr = SptDrCubiSh(z)
                gs_spt_ejamiol_sisab = True
            Case DrCorrelSPT.scmeze
                Dr = SptDrSchuMezebach(z)
                If Not gs_spt_drscmeze_sisab Then
                    gs_spt_ejamiol_sisab = False
                Else
                    gs_spt_ejamiol_sisab = True
                End If
        End Select


        ' gs_OCR is indexed by the layer index from TrovaNSptCorretto; an OCR of exactly 1 uses
        ' the normally consolidated formula, any other value the overconsolidated one.
        If gs_OCR(nump) = 1 Then    '.. cioe' normal consolidato

            'relazione per le sabbie normal consolidate
            et = (10.5 - 3.5 * Dr / 100) * Nspt * 0.0980665
            ' Example: Dr = 60 and N = 20 give (10.5 - 2.1) * 20 * 0.0980665 = 16.5 before unit
            ' scaling; a negative result is returned as 0.
            If et >= 0 Then

                SptEJamiolkoski = CInt(et * umis_tens_moltMPa)
            Else
                SptEJamiolkoski = 0
            End If
            Exit Function
        End If

        'relazione per le sabbie sovra consolidate
        et = (52.5 - 35 * Dr / 100) * Nspt * 0.0980665

        ' Example: Dr = 60 and N = 20 give (52.5 - 21) * 20 * 0.0980665 = 61.8 before scaling,
        ' almost four times the normally consolidated value. The first factor stays positive for
        ' any Dr up to 150.
        If et >= 0 Then
            SptEJamiolkoski = CInt(et * umis_tens_moltMPa)
        Else
            SptEJamiolkoski = 0
        End If

    End Function

    '************************************************************************
    '* Funzione   : SptETornaghi(z)
    '* Descrizione: calcola il modulo elastico delle sabbie secondo la
    '*              correlazione di Tornaghi
    '* Input      : z: quota
    '* Output     : et modulo elastico drenato
    '************************************************************************

    Public Function SptETornaghi(ByVal z As Double) As Integer

        Dim et As Double
        Dim Nspt As Double
        Dim lito As Litologia
        Dim nump As Integer     'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        lito = RetinoClassificazione2(gs_punret(nump))

        Select Case lito
            Case Litologia.Ghiaietto, Litologia.SabbiaConFinePlastico, Litologia.SabbiaFine, _
                Litologia.SabbiaMedia, Litologia.SabbiaGrossa, Litologia.SabbiaGhiaia
                gs_spt_etornag_sisab = True
                ' Square-root law: N = 16 gives 7 * 4 = 28 before unit scaling. Ghiaietto is
                ' accepted here, Ghiaia is not.
                et = 7 * Math.Sqrt(Nspt)
                SptETornaghi = CInt(et * umis_tens_moltMPa)
            Case Else
                Throw New Exception("Quota: " & z & " m " & _
                                    "Metodo applicabile solo a sabbia con ghiaia ed alle sabbie pulite!")
        End Select

    End Function

    '************************************************************************
    '* Funzione   : SptESchmertmann(z)
    '* Descrizione: calcola il modulo elastico delle sabbie secondo la
    '*              correlazione di Schmertmann (1970) et=8Nead per sabbie
    '*              limose sabbioso argillose e limo, et=12Nead per sabbie
    '*              medie et=20Nead per sabbie pulite e ghiaiose
    '* Input      : z: quota
    '* Output     : Et modulo elastico drenato
    '************************************************************************

    Public Function SptESchmertmann(ByVal z As Double) As Integer

        Dim et As Double
        Dim Nspt As Double
        Dim lito As Litologia
        Dim nump As Integer     'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        lito = RetinoClassificazione2(gs_punret(nump))

        'le formule sono per g/cm2
        Select Case lito
            Case Litologia.LimoSabbioso, Litologia.SabbiaArgillosa, Litologia.SabbiaConFinePlastico, _
                Litologia.SabbiaFine, Litologia.SabbiaLimosa, Litologia.ArgillaSabbiosa
                gs_spt_eschmer_sisab = True
                ' Each branch multiplies N by 8, 12 or 20 and divides by 10.1971. Example: N = 20
                ' in fine sand gives 160 / 10.1971 = 15.7 before unit scaling. Ghiaietto shares
                ' the middle factor with SabbiaMedia.
                et = 8 * Nspt
                et = et / 10.1971
                SptESchmertmann = CInt(et * umis_tens_moltMPa)
            Case Litologia.Ghiaietto, Litologia.SabbiaMedia
                gs_spt_eschmer_sisab = True
                et = 12 * Nspt
                et = et / 10.1971
                SptESchmertmann = CInt(et * umis_tens_moltMPa)
            Case Litologia.SabbiaGrossa, Litologia.SabbiaGhiaia
                gs_spt_eschmer_sisab = True
                et = 20 * Nspt
                et = et / 10.1971
                SptESchmertmann = CInt(et * umis_tens_moltMPa)
            Case Else
                Throw New Exception("Quota: " & z & " m " & _
                                    "Metodo applicabile solo alle sabbie!")
        End Select

    End Function

    '************************************************************************
    '* Funzione   : SptEDApollonia (z)
    '* Descrizione: calcola il modulo elastico delle sabbie secondo la
    '*              correlazione di D'Apollonia
    '* Input      : z: quota
    '* Output     : Et
    '************************************************************************

    Public Function SptEDApollonia(ByVal z As Double) As Integer

        Dim et As Double
        Dim Nspt As Double
        Dim lito As Litologia
        Dim nump As Integer     'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        lito = RetinoClassificazione2(gs_punret(nump))

        Select Case lito
            Case Litologia.LimoSabbioso, Litologia.SabbiaArgillosa, Litologia.SabbiaConFinePlastico, _
                Litologia.SabbiaFine, Litologia.SabbiaLimosa, Litologia.SabbiaMedia, _
                Litologia.SabbiaGrossa, Litologia.ArgillaSabbiosa
                ' Sands must have an OCR above 1, otherwise the method throws; gravels have no OCR
                ' condition. Example: N = 20 in sand gives (212.6 + 375) / 10.1971 = 57.6 before
                ' scaling.
                If gs_OCR(nump) > 1 Then
                    gs_spt_edapoll_sisab = True
                    et = 10.63 * Nspt + 375
                    et = et / 10.1971       'Kg / cm2
                    SptEDApollonia = CInt(et * umis_tens_moltMPa)
                Else
                    Throw New Exception("Quota: " & z & " m " & _
                                        "Metodo applicabile solo alle sabbie sovraconsolidate!")
                End If
            Case Litologia.Ghiaietto, Litologia.SabbiaGhiaia
                gs_spt_edapoll_sisab = True
                ' Gravels use the smaller slope and intercept: N = 20 gives (154.2 + 191) /
                ' 10.1971 = 33.9 before scaling.
                et = 7.71 * Nspt + 191
                et = et / 10.1971       'Kg / cm2
                SptEDApollonia = CInt(et * umis_tens_moltMPa)
            Case Else
                Throw New Exception("Quota: " & z & " m " & _
                                        "Metodo applicabile solo alle sabbie con ghiaia!")
        End Select

    End Function

    '************************************************************************
    '* Funzione   : SptESchuMenz (z)
    '* Descrizione: calcola il modulo elastico delle sabbie secondo la
    '*              correlazione di  Schultze & Menzebach (1964) et = 
    '*              (76+5.27Nspt) Kg/cm2
    '* Input      : z: quota
    '* Output     : Et
    '************************************************************************

    Public Function SptESchuMenz(ByVal z As Double) As Integer

        Dim et As Double
        Dim Nspt As Double
        Dim lito As Litologia
        Dim falda As Boolean    'vero se sono sotto falda
        Dim i As Integer
        Dim nump As Integer     'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        lito = RetinoClassificazione2(gs_punret(nump))

        falda = False
        ' z counts as submerged when it lies between the bottom gs_yifald and the top gs_ysfald of
        ' any aquifer, bounds included. With no aquifers the loop does not run and the method
        ' throws below.
        For i = 0 To gs_numfal - 1
            If z <= gs_ysfald(i) And z >= gs_yifald(i) Then
                falda = True        'le sabbie sono sotto falda
                Exit For
            End If
        Next

        Select Case lito
            Case Litologia.LimoSabbioso, Litologia.SabbiaArgillosa, Litologia.SabbiaConFinePlastico, _
                Litologia.SabbiaFine, Litologia.SabbiaLimosa, Litologia.SabbiaMedia, Litologia.SabbiaGrossa, _
                Litologia.SabbiaGhiaia, Litologia.ArgillaSabbiosa
                If falda Then
                    gs_spt_escmenz_sisab = True
                    ' Example: N = 20 gives (105.4 + 76) / 10.1971 = 17.8 before scaling.
                    et = 5.27 * Nspt + 76
                    et = et / 10.1971       'Kg / cm2
                    SptESchuMenz = CInt(et * umis_tens_moltMPa)
                Else
                    Throw New Exception("Quota: " & z & " m " & _
                                        "Metodo applicabile solo alle sabbie sotto falda!")
                End If
            Case Else
                Throw New Exception("Quota: " & z & " m " & _
                                    "Metodo applicabile solo alle sabbie sotto falda!")
        End Select

    End Function

    '************************************************************************
    '* Funzione   : SptEWebb (z)
    '* Descrizione: calcola il modulo elastico delle sabbie maggiormente 
    '*              compatibili secondo Webb
    '* Input      : z: quota
    '* Output     : Et
    '************************************************************************

    Public Function SptEWebb(ByVal z As Double) As Integer

        Dim et As Double
        Dim Nspt As Double
        Dim lito As Litologia
        Dim falda As Boolean    'vero se sono sotto falda
        Dim i As Integer
        Dim nump As Integer     'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        lito = RetinoClassificazione2(gs_punret(nump))

        falda = False
        ' Same submergence test as SptESchuMenz: any aquifer containing z, bounds included.
        For i = 0 To gs_numfal - 1
            If z <= gs_ysfald(i) And z >= gs_yifald(i) Then
                falda = True        'le sabbie sono sotto falda
                Exit For
            End If
        Next

        Select Case lito

            ' SabbiaConFinePlastico is left out of this list, so it reaches its own Case below,
            ' which has no water-table condition.
            Case Litologia.LimoSabbioso, Litologia.SabbiaArgillosa, Litologia.SabbiaFine, _
                Litologia.SabbiaLimosa, Litologia.SabbiaMedia, Litologia.SabbiaGrossa, _
                Litologia.SabbiaGhiaia, Litologia.ArgillaSabbiosa
                If falda Then
                    gs_spt_ewebb_sisab = True
                    ' Example: N = 20 below water gives (97.4 + 73) / 10.1971 = 16.7 before
                    ' scaling.
                    et = 4.87 * Nspt + 73
                    et = et / 10.1971       'Kg / cm2
                    SptEWebb = CInt(et * umis_tens_moltMPa)
                Else
                    Throw New Exception("Quota: " & z & " m " & _
                        "Metodo applicabile solo alle sabbie sotto falda ed alle sabbie con fine plastico!")
                End If
            Case Litologia.SabbiaConFinePlastico
                gs_spt_ewebb_sisab = True
                ' Fine plastic sand uses a gentler line: N = 20 gives (64.4 + 16) / 10.1971 = 7.9
                ' before scaling.
                et = 3.22 * Nspt + 16
                et = et / 10.1971       'Kg / cm2
                SptEWebb = CInt(et * umis_tens_moltMPa)
            Case Else
                Throw New Exception("Quota: " & z & " m " & _
                    "Metodo applicabile solo alle sabbie sotto falda ed alle sabbie con fine plastico!")
        End Select

    End Function

    '************************************************************************
    '* Funzione   : SptEuStroud(z, emin, emax)
    '* Descrizione: calcola il modulo elastico non drenato secondo le
    '*              relazioni di Stroud (1989)
    '* Input      : z: quota
    '* Output     : emin e emax in [MPa]
    '************************************************************************

    Public Sub SptEuStroud(ByVal z As Double, ByRef emin As Double, ByRef emax As Double)

        Dim Nspt As Double
        Dim nump As Integer     'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        ' No lithology check: any layer with a count gets 6.3N to 10.4N, e.g. 126 to 208 for N =
        ' 20 before scaling.
        emin = 6.3 * Nspt
        emax = 10.4 * Nspt

        emin = emin * umis_tens_moltMPa     'in MPa
        emax = emax * umis_tens_moltMPa     'in MPa

    End Sub

    '************************************************************************
    '* Funzione   : SptGOthaGoto (z)
    '* Descrizione: calcola il modulo di taglio dinamico delle sabbie 
    '*              secondo Otha e Goto (1978)
    '* Input      : z: quota
    '* Output     : modulo di taglio
    '************************************************************************

    Public Function SptGOthaGoto(ByVal z As Double) As Integer

        Dim Nspt, gas As Double     'numero di colpi e peso di volume
        Dim lito As Litologia
        Dim G As Double            'modulo di taglio
        Dim Vs As Double
        Dim nump As Integer     'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        lito = RetinoClassificazione2(gs_punret(nump))
        ' Unit weight of the layer found by TrovaNSptCorretto; it only enters the G formula.
        gas = gs_gamma(nump)            'peso di volume

        lito = RetinoClassificazione2(gs_punret(nump))

        ' Sands and gravels only; every lithology this check lets through has a Case in the Select
        ' below.
        If lito <> Litologia.SabbiaFine And lito <> Litologia.SabbiaMedia _
            And lito <> Litologia.SabbiaGrossa _
            And lito <> Litologia.LimoSabbioso _
            And lito <> Litologia.ArgillaSabbiosa _
            And lito <> Litologia.SabbiaArgillosa _
            And lito <> Litologia.SabbiaConFinePlastico _
            And lito <> Litologia.SabbiaGhiaia _
            And lito <> Litologia.SabbiaLimosa _
            And lito <> Litologia.Ghiaietto _
            And lito <> Litologia.Ghiaia Then
            Throw New Exception("Quota: " & z & " m " & _
                                "Metodo applicabile solo alle sabbie ed alle ghiaie!")
        End If

        Select Case lito
            Case Litologia.Ghiaia, Litologia.Ghiaietto
                gs_spt_gothago_sisab = True
                ' Depth is gs_quosup(0) - z, the distance below the top of the first layer. The
                ' branches differ only in the last factor: 1.45 gravel, 1.15 gravelly sand, 1.14
                ' coarse, 1.09 medium, 1.07 fine and silty or clayey sands.
                Vs = 67.3 * Nspt ^ 0.171 * (gs_quosup(0) - z) ^ 0.199 * 1.15 * 1.45
            Case Litologia.SabbiaGhiaia
                gs_spt_gothago_sisab = True
                Vs = 67.3 * Nspt ^ 0.171 * (gs_quosup(0) - z) ^ 0.199 * 1.15 * 1.15
            Case Litologia.SabbiaGrossa
                gs_spt_gothago_sisab = True
                Vs = 67.3 * Nspt ^ 0.171 * (gs_quosup(0) - z) ^ 0.199 * 1.15 * 1.14
            Case Litologia.SabbiaMedia
                gs_spt_gothago_sisab = True
                Vs = 67.3 * Nspt ^ 0.171 * (gs_quosup(0) - z) ^ 0.199 * 1.15 * 1.09
            Case Litologia.ArgillaSabbiosa, Litologia.LimoSabbioso, Litologia.SabbiaArgillosa, _
                Litologia.SabbiaConFinePlastico, Litologia.SabbiaFine, Litologia.SabbiaLimosa
                gs_spt_gothago_sisab = True
                Vs = 67.3 * Nspt ^ 0.171 * (gs_quosup(0) - z) ^ 0.199 * 1.15 * 1.07
        End Select

        ' Unit weight / g is density, and density × velocity² is the modulus. Example: N = 20
        ' at 5 m in fine sand gives Vs = 190.4, and with γ = 19 the result is 1.937 × 36,252 =
        ' 70,200.
        G = gas / 9.81 * Vs ^ 2
        If G < 0 Then : G = 0
        End If

        ' G is scaled by umis_tens_moltkPa and rounded to an integer for the report.
        SptGOthaGoto = CInt(G * umis_tens_moltkPa)

    End Function

    '************************************************************************
    '* Funzione   : SptGOhsakiIwasaki (z)
    '* Descrizione: calcola il modulo di taglio dinamico delle sabbie 
    '*              secondo Ohasaki e Iwasaki (1977)
    '* Input      : z: quota
    '* Output     : modulo di taglio
    '************************************************************************

    Public Function SptGOhsakiIwasaki(ByVal z As Double) As Integer

        Dim Nspt As Double      'numero di colpi 
        Dim G As Double        'modulo di taglio
        Dim lito As Litologia
        Dim nump As Integer     'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        lito = RetinoClassificazione2(gs_punret(nump))

        lito = RetinoClassificazione2(gs_punret(nump))

        ' Only six sand lithologies pass this check; LimoSabbioso, ArgillaSabbiosa, SabbiaGhiaia
        ' and the gravels throw.
        If lito <> Litologia.SabbiaFine And lito <> Litologia.SabbiaMedia _
            And lito <> Litologia.SabbiaGrossa _
            And lito <> Litologia.SabbiaConFinePlastico _
            And lito <> Litologia.SabbiaArgillosa _
            And lito <> Litologia.SabbiaLimosa Then
            Throw New Exception("Quota: " & z & " m " & _
                                "Metodo applicabile solo alle sabbie pulite ed alle sabbie con fine plastico!")
        End If

        Select Case lito
            Case Litologia.SabbiaFine, Litologia.SabbiaMedia, Litologia.SabbiaGrossa
                gs_spt_gohsaiw_sisab = True
                ' Clean sands: N = 20 gives 650 * 20^0.94 = 10,860, about 110,800 after the
                ' 10.197162 factor and before unit scaling.
                G = 650 * Nspt ^ 0.94
                G = G * 10.197162     'conversione unita' di misura
                If G < 0 Then : G = 0
                End If
                SptGOhsakiIwasaki = CInt(G * umis_tens_moltkPa)
            Case Litologia.SabbiaConFinePlastico, Litologia.SabbiaArgillosa, Litologia.SabbiaLimosa
                gs_spt_gohsaiw_sisab = True
                ' Sands with fines use 1182 * N^0.76: N = 20 gives 1182 * 9.74 = 11,510, about
                ' 117,400 after the 10.197162 factor.
                G = 1182 * Nspt ^ 0.76
                G = G * 10.197162     'conversione unita' di misura
                If G < 0 Then : G = 0
                End If
                SptGOhsakiIwasaki = CInt(G * umis_tens_moltkPa)
            Case Else
                Exit Function
        End Select

    End Function

    '************************************************************************
    '* Funzione   : SptGCrespVann (z)
    '* Descrizione: calcola il modulo di taglio dinamico delle sabbie 
    '*              secondo Crespellani & Vannucchi (1995)
    '* Input      : z: quota
    '* Output     : modulo di taglio
    '************************************************************************

    Public Function SptGCrespVann(ByVal z As Double) As Integer

        Dim Nspt As Double      'numero di colpi 
        Dim G As Double        'modulo di taglio
        Dim lito As Litologia
        Dim nump As Integer     'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        lito = RetinoClassificazione2(gs_punret(nump))

        lito = RetinoClassificazione2(gs_punret(nump))

        If lito <> Litologia.SabbiaFine And lito <> Litologia.SabbiaMedia _
            And lito <> Litologia.SabbiaGrossa _
            And lito <> Litologia.LimoSabbioso _
            And lito <> Litologia.ArgillaSabbiosa _
            And lito <> Litologia.SabbiaArgillosa _
            And lito <> Litologia.SabbiaConFinePlastico _
            And lito <> Litologia.SabbiaGhiaia _
            And lito <> Litologia.SabbiaLimosa Then
            Throw New Exception("Quota: " & z & " m " & _
                                "Metodo applicabile solo alle sabbie!")
        End If

        ' The flag is set once the sand check has passed, before the value is computed.
        gs_spt_gcrespv_sisab = True
        ' N = 20 gives 794 * 20^0.611 = 794 * 6.24 = 4,950, about 50,500 after the 10.197162
        ' factor.
        G = 794 * Nspt ^ 0.611
        G = G * 10.197162     'conversione unita' di misura
        If G < 0 Then
            SptGCrespVann = 0
        Else
            SptGCrespVann = CInt(G * umis_tens_moltkPa)
        End If

    End Function

    '************************************************************************
    '* Funzione   : CuTerzPeck (z)
    '* Descrizione: calcola la coesione non drenata delle argille
    '*              secondo Terzaghi e Peck
    '* Input      : z: quota
    '* Output     : cu
    '************************************************************************

    Public Function SptCuTerzPeck(ByVal z As Double) As Double

        Dim Nspt As Double      'numero di colpi 
        Dim Cu As Double        'coesione non drenata          
        Dim lito As Litologia
        Dim nump As Integer     'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        lito = RetinoClassificazione2(gs_punret(nump))

        lito = RetinoClassificazione2(gs_punret(nump))

        ' Only medium-plasticity clay. N = 10 gives 0.067 * 10 * 98.0665 = 65.7 before scaling.
        ' gs_spt_siargilla(0) records that this method produced a value; CreaRelazioneSpt writes
        ' the cohesion section only when at least one of the four entries is True.
        If lito = Litologia.ArgillaMedPl Then
            gs_spt_siargilla(0) = True
            Cu = 0.067 * Nspt * 98.0665     'espressa in KN/m2
            Cu = Cu * umis_tens_moltkPa     'in unita' di misura giuste

            Return Cu
        Else
            Throw New Exception("Quota: " & z & " m " & _
                            "Metodo applicabile solo alle argille di media plasticità!")
        End If

    End Function

    '************************************************************************
    '* Funzione   : CuDM7 (z)
    '* Descrizione: calcola la coesione non drenata delle argille
    '*              secondo Design Manual For Soil Mechanics (Navy Facilities 
    '*              Engineering Command
    '* Input      : z: quota
    '* Output     : cu
    '************************************************************************

    Public Function SptCuDM7(ByVal z As Double) As Double

        Dim Nspt As Double      'numero di colpi 
        Dim Cu As Double        'coesione non drenata.
        Dim lito As Litologia
        Dim nump As Integer     'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        lito = RetinoClassificazione2(gs_punret(nump))

        lito = RetinoClassificazione2(gs_punret(nump))

        ' One coefficient per plasticity: 0.038 low, 0.074 medium, 0.125 high, each times N and
        ' 98.0665; N = 10 in high-plasticity clay gives 122.6. Index 1 of gs_spt_siargilla belongs
        ' to this method.
        If lito = Litologia.ArgillaBasPl Then
            gs_spt_siargilla(1) = True
            Cu = 0.038 * Nspt * 98.0665     'espressa in KN/m2
            Cu = Cu * umis_tens_moltkPa     'in unita' di misura giuste

            Return Cu

        ElseIf lito = Litologia.ArgillaMedPl Then
            gs_spt_siargilla(1) = True
            Cu = 0.074 * Nspt * 98.0665     'espressa in KN/m2
            Cu = Cu * umis_tens_moltkPa     'in unita' di misura giuste

            Return Cu

        ElseIf lito = Litologia.ArgillaAltPl Then
            gs_spt_siargilla(1) = True
            Cu = 0.125 * Nspt * 98.0665     'espressa in KN/m2
            Cu = Cu * umis_tens_moltkPa     'in unita' di misura giuste

            Return Cu
        Else
            Throw New Exception("Quota: " & z & " m " & _
                            "Metodo applicabile solo alle argille di bassa, media ed alta plasticità!")
        End If

    End Function

    '************************************************************************
    '* Funzione   : CuSanglerat (z)
    '* Descrizione: calcola la coesione non drenata delle argille
    '*              secondo Sanglerat 
    '* Input      : z: quota
    '* Output     : cu
    '************************************************************************

    Public Function SptCuSanglerat(ByVal z As Double) As Double

        Dim Nspt As Double      'numero di colpi 
        Dim Cu As Double        'coesione non drenata.
        Dim lito As Litologia
        Dim nump As Integer       'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        lito = RetinoClassificazione2(gs_punret(nump))

        lito = RetinoClassificazione2(gs_punret(nump))

        ' 0.125 for medium-plasticity clay, 0.1 silty, 0.067 sandy clay; N = 10 in silty clay
        ' gives 98.1. Index 2 of gs_spt_siargilla belongs to this method.
        If lito = Litologia.ArgillaMedPl Then
            gs_spt_siargilla(2) = True
            Cu = 0.125 * Nspt * 98.0665     'espressa in KN/m2
            Cu = Cu * umis_tens_moltkPa     'in unita' di misura giuste

            Return Cu
        ElseIf lito = Litologia.ArgillaLimosa Then
            gs_spt_siargilla(2) = True
            Cu = 0.1 * Nspt * 98.0665      'espressa in KN/m2
            Cu = Cu * umis_tens_moltkPa     'in unita' di misura giuste

            Return Cu
        ElseIf lito = Litologia.ArgillaSabbiosa Then
            gs_spt_siargilla(2) = True
            Cu = 0.067 * Nspt * 98.0665     'espressa in KN/m2
            Cu = Cu * umis_tens_moltkPa     'in unita' di misura giuste

            Return Cu
        Else
            Throw New Exception("Quota: " & z & " m " & _
                            "Metodo applicabile solo alle argille di media plasticità," & _
                            vbCrLf & _
                            "alle argille limose e sabbiose")
        End If

    End Function

    '************************************************************************
    '* Funzione   : CuShioiFuk (z)
    '* Descrizione: calcola la coesione non drenata delle argille
    '*              secondo Shioi e Fukui
    '* Input      : z: quota
    '* Output     : cu
    '************************************************************************

    Public Function SptCuShioiFuk(ByVal z As Double) As Double

        Dim Nspt As Double      'numero di colpi 
        Dim Cu As Double        'coesione non drenata.
        Dim lito As Litologia
        Dim nump As Integer     'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        lito = RetinoClassificazione2(gs_punret(nump))

        lito = RetinoClassificazione2(gs_punret(nump))

        ' 0.025 for medium and 0.05 for high plasticity; N = 10 in high-plasticity clay gives
        ' 49.0. Index 3 of gs_spt_siargilla belongs to this method.
        If lito = Litologia.ArgillaMedPl Then
            gs_spt_siargilla(3) = True
            Cu = 0.025 * Nspt * 98.0665     'espressa in KN/m2
            Cu = Cu * umis_tens_moltkPa     'in unita' di misura giuste

            Return Cu
        ElseIf lito = Litologia.ArgillaAltPl Then
            gs_spt_siargilla(3) = True
            Cu = 0.05 * Nspt * 98.0665     'espressa in KN/m2
            Cu = Cu * umis_tens_moltkPa     'in unita' di misura giuste

            Return Cu
        Else
            Throw New Exception("Quota: " & z & " m " & _
                            "Metodo applicabile solo alle argille di media ed alta plasticità!")
        End If

    End Function

    '************************************************************************
    '* Funzione   : MFarrent (z)
    '* Descrizione: calcola il modulo edometrico delle sabbie
    '*              secondo Farrent (1963)
    '* Input      : z: quota
    '* Output     : Med
    '************************************************************************

    Public Function SptMFarrent(ByVal z As Double) As Integer

        Dim Nspt As Double      'numero di colpi 
        Dim Med As Double       'modulo edometrico            
        Dim lito As Litologia
        Dim nump As Integer     'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        lito = RetinoClassificazione2(gs_punret(nump))

        lito = RetinoClassificazione2(gs_punret(nump))

        If lito = Litologia.SabbiaFine Or lito = Litologia.SabbiaMedia _
        Or lito = Litologia.SabbiaGrossa Or lito = Litologia.LimoSabbioso _
        Or lito = Litologia.ArgillaSabbiosa Or lito = Litologia.SabbiaArgillosa _
        Or lito = Litologia.SabbiaConFinePlastico Or lito = Litologia.SabbiaGhiaia _
        Or lito = Litologia.SabbiaLimosa Then
            gs_spt_mfarren_sisab = True
            ' Example: N = 20 gives 7.1 * 20 * 98.0665 = 13,925 before scaling. The sand list is
            ' the same nine lithologies as SptDrSkempton.
            Med = 7.1 * Nspt * 98.0665   'espressa in KN/m2
            If Med < 0 Then
                SptMFarrent = 0
            Else
                SptMFarrent = CInt(Med * umis_tens_moltkPa) 'in unita' di misura giuste
            End If
        Else
            Throw New Exception("Quota: " & z & " m " & _
                            "Metodo applicabile solo alle sabbie!")

        End If

    End Function

    '************************************************************************
    '* Funzione   : SptMMezMal (z)
    '* Descrizione: calcola il modulo edometrico delle sabbie
    '*              secondo Mezebach e Malcev (1958) e Gupta (1978)
    '* Input      : z: quota
    '* Output     : Med
    '************************************************************************

    Public Function SptMMezMal(ByVal z As Double) As Integer

        Dim Nspt As Double      'numero di colpi 
        Dim Med As Double       'modulo edometrico            
        Dim lito As Litologia
        Dim nump As Integer     'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        lito = RetinoClassificazione2(gs_punret(nump))

        lito = RetinoClassificazione2(gs_punret(nump))

        ' Three groups share the + 38 intercept and differ in slope: 3.54 for fine, silty and
        ' clayey sands, 4.46 for medium, 11.15 for coarse and gravelly. Example: N = 20 in fine
        ' sand gives (70.8 + 38) * 98.0665 = 10,670.
        If lito = Litologia.SabbiaFine Or lito = Litologia.LimoSabbioso _
        Or lito = Litologia.ArgillaSabbiosa Or lito = Litologia.SabbiaArgillosa _
        Or lito = Litologia.SabbiaConFinePlastico Or lito = Litologia.SabbiaLimosa Then
            gs_spt_mmenzma_sisab = True
            Med = (3.54 * Nspt + 38) * 98.0665   'espressa in KN/m2
            If Med < 0 Then
                SptMMezMal = 0
            Else
                SptMMezMal = CInt(Med * umis_tens_moltkPa)  'in unita' di misura giuste
            End If
        ElseIf lito = Litologia.SabbiaMedia Then
            gs_spt_mmenzma_sisab = True
            Med = (4.46 * Nspt + 38) * 98.0665   'espressa in KN/m2
            If Med < 0 Then
                SptMMezMal = 0
            Else
                SptMMezMal = CInt(Med * umis_tens_moltkPa)  'in unita' di misura giuste
            End If
        ElseIf lito = Litologia.SabbiaGhiaia Or lito = Litologia.SabbiaGrossa Then
            gs_spt_mmenzma_sisab = True
            ' Coarse sands rise much faster: N = 20 gives (223 + 38) * 98.0665 = 25,595 before
            ' scaling.
            Med = (11.15 * Nspt + 38) * 98.0665   'espressa in KN/m2
            If Med < 0 Then
                Med = 0
            End If
            SptMMezMal = CInt(Med * umis_tens_moltkPa)  'in unita' di misura giuste
        Else
            Throw New Exception("Quota: " & z & " m " & _
                            "Metodo applicabile solo alle sabbie!")

        End If

    End Function

    '************************************************************************
    '* Funzione   : SptVsOhtGot (z)
    '* Descrizione: calcola la velocita' delle onde di taglio delle 
    '*              sabbie secondo la formula di Ohta e Goto 1978:
    '*              Vs = 54.33 N^0.173 Z^0.214 Sqrt(1-0.0029 Z)*1.303 
    '*              per i depositi olocenici
    '*              Vs = 54.33 N^0.173 Z^0.214 Sqrt(1-0.0029 Z)*1.0 
    '*              per i depositi Pleistocenici
    '*              con Z in m
    '* Input      : z: quota
    '* Output     : Vs in [m/s]
    '************************************************************************

    Public Function SptVsOhtGot(ByVal z As Double) As Double

        Dim Nspt As Double      'numero di colpi 
        Dim Vs As Double        'velocita' delle onde di taglio            
        Dim lito As Litologia
        Dim nump As Integer     'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        lito = RetinoClassificazione2(gs_punret(nump))

        lito = RetinoClassificazione2(gs_punret(nump))

        ' The lithology branches differ only in the last factor: 1.07 fine and silty sands, 1.09
        ' medium, 1.14 coarse, 1.15 gravelly sand, 1.45 gravel, 1.0 clays and silts; any other
        ' lithology throws.
        If lito = Litologia.SabbiaFine Or lito = Litologia.LimoSabbioso _
        Or lito = Litologia.SabbiaArgillosa Or lito = Litologia.SabbiaConFinePlastico _
        Or lito = Litologia.SabbiaLimosa Then
            gs_spt_vsog_silit = True
            ' Depth is -z, so z is expected below the datum, and it is divided by 0.303 before the
            ' 0.199 power. Example: N = 20 and z = -5 give 54.33 * 1.679 * 16.50^0.199 (1.747) *
            ' 1.07 = 170.5.
            Vs = 54.33 * Nspt ^ 0.173 * (-z / 0.303) ^ 0.199 * 1.07

            ' gs_spt_vs_etageo is read for the layer: olocene keeps the value, any other age
            ' multiplies it by 1.303, e.g. 170.5 becomes 222.2.
            If gs_spt_vs_etageo(nump) = SvEtaSpt.olocene Then
                Vs = Vs * 1.0
            Else
                Vs = Vs * 1.303
            End If
            If Vs < 0 Then
                Vs = 0
            End If
            Return Vs

        ElseIf lito = Litologia.SabbiaMedia Then
            gs_spt_vsog_silit = True
            Vs = 54.33 * Nspt ^ 0.173 * (-z / 0.303) ^ 0.199 * 1.09

            If gs_spt_vs_etageo(nump) = SvEtaSpt.olocene Then
                Vs = Vs * 1.0
            Else
                Vs = Vs * 1.303
            End If
            If Vs < 0 Then
                Vs = 0
            End If
            Return Vs

        ElseIf lito = Litologia.SabbiaGrossa Then
            gs_spt_vsog_silit = True
            Vs = 54.33 * Nspt ^ 0.173 * (-z / 0.303) ^ 0.199 * 1.14

            If gs_spt_vs_etageo(nump) = SvEtaSpt.olocene Then
                Vs = Vs * 1.0
            Else
                Vs = Vs * 1.303
            End If
            If Vs < 0 Then
                Vs = 0
            End If
            Return Vs

        ElseIf lito = Litologia.SabbiaGhiaia Then
            gs_spt_vsog_silit = True
            Vs = 54.33 * Nspt ^ 0.173 * (-z / 0.303) ^ 0.199 * 1.15

            If gs_spt_vs_etageo(nump) = SvEtaSpt.olocene Then
                Vs = Vs * 1.0
            Else
                Vs = Vs * 1.303
            End If
            If Vs < 0 Then
                Vs = 0
            End If
            Return Vs

        ElseIf lito = Litologia.Ghiaia Or lito = Litologia.Ghiaietto Then
            gs_spt_vsog_silit = True
            Vs = 54.33 * Nspt ^ 0.173 * (-z / 0.303) ^ 0.199 * 1.45

            If gs_spt_vs_etageo(nump) = SvEtaSpt.olocene Then
                Vs = Vs * 1.0
            Else
                Vs = Vs * 1.303
            End If
            If Vs < 0 Then
                Vs = 0
            End If
            Return Vs

        ElseIf lito = Litologia.ArgillaAltPl Or lito = Litologia.ArgillaBasPl _
            Or lito = Litologia.ArgillaLimosa Or lito = Litologia.ArgillaMarnosa _
            Or lito = Litologia.ArgillaMedPl Or lito = Litologia.ArgillaSabbiosa _
            Or lito = Litologia.Argilliti Or lito = Litologia.LimoArgilloso Then
            gs_spt_vsog_silit = True
            ' Clays and silts take factor 1.0 and then the same age adjustment as the sands.
            Vs = 54.33 * Nspt ^ 0.173 * (-z / 0.303) ^ 0.199 * 1.0

            If gs_spt_vs_etageo(nump) = SvEtaSpt.olocene Then
                Vs = Vs * 1.0
            Else
                Vs = Vs * 1.303
            End If
            If Vs < 0 Then
                Vs = 0
            End If
            Return Vs
        Else
            Throw New Exception("Quota: " & z & " m " & _
                            "Metodo non applicabile a questa litologia!")
        End If

    End Function

    '************************************************************************
    '* Funzione   : SptVsYosMot (z)
    '* Descrizione: calcola la velocita' delle onde di taglio delle 
    '*              sabbie secondo la formula di Yoshida e Motonori 1988:
    '*              Vs = 49 N0.25 sigmav0'0.14
    '*              Vs = 55 N0.25 sigmav0'0.14
    '* Input      : z: quota
    '* Output     : Vs in [m/s]
    '************************************************************************

    Public Function SptVsYosMot(ByVal z As Double) As Double

        Dim Nspt As Double              'numero di colpi 
        Dim Vs As Double                'velocita' delle onde di taglio            
        Dim lito As Litologia
        Dim pt As Double                'tensione
        Dim nump As Integer     'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        lito = RetinoClassificazione2(gs_punret(nump))

        'tensione efficace
        pt = CalcTensEff(z)

        If pt <= 0 Then
            Throw New Exception("Tensione verticale efficace negativa o uguale a zero!")
        End If

        lito = RetinoClassificazione2(gs_punret(nump))

        ' Only the leading constant depends on lithology: 49 for fine and silty, clayey or
        ' plastic-fine sands, 55 for every other lithology, which is not rejected. Example: N = 16
        ' and pt = 100 give 49 * 2 * 1.905 = 186.7, or 209.6 with 55.
        If lito = Litologia.SabbiaFine Or lito = Litologia.LimoSabbioso _
        Or lito = Litologia.SabbiaArgillosa Or lito = Litologia.SabbiaConFinePlastico _
        Or lito = Litologia.SabbiaLimosa Then
            Vs = 49 * Nspt ^ 0.25 * pt ^ 0.14
            If Vs < 0 Then
                Vs = 0
            End If
            Return Vs
        Else
            Vs = 55 * Nspt ^ 0.25 * pt ^ 0.14
            If Vs < 0 Then
                Vs = 0
            End If
            Return Vs
        End If

    End Function

    '************************************************************************
    '* Funzione   : CalcolaAg
    '* Descrizione: calcola dell'accelerazione orizzontale di progetto in
    '*              funzione della zona sismica
    '* Input      : gs_liq_zona : zona (ordinale)
    '* Output     : gs_liq_ag : accelerazione orizzontale
    '************************************************************************

    Public Function CalcolaAg() As Double

        ' Writes the design acceleration for the zone into gs_liq_ag, which
        ' CalcolaLiquefazioneSeedIdr reads, so this must run first. A zone outside the four cases
        ' leaves gs_liq_ag unchanged.
        Select Case gs_liq_zona
            Case Zone.zona1 : gs_liq_ag = 0.35
            Case Zone.zona2 : gs_liq_ag = 0.25
            Case Zone.zona3 : gs_liq_ag = 0.15
            Case Zone.zona4 : gs_liq_ag = 0.05
        End Select

    End Function

    '************************************************************************
    '* Funzione   : CalcolaLiquefazioneSeedIdr
    '* Descrizione: calcola il fattore di sicurezza secondo Seed & Idriss 
    '*              (1971)
    '* Input      : 
    '*              gs_liq_magn: magnitudo
    '*              gs_liq_zona: zona sismica
    '* Output     : gs_liq_fi_sid: fattore di sicurezza
    '*********************************************************************

    Public Sub CalcolaLiquefazioneSeedIdr(ByVal z As Double, ByVal ind As Integer)

        Dim CRR, CSR As Double
        Dim ps As Integer
        Dim ten, ten2, denom, Nspt60 As Double

        ' Reads the SPT arrays directly through CalcNSptQuota rather than TrovaNSptCorretto; a z
        ' with no layer goes on with a count of 0 instead of throwing.
        ps = StratoQuota(z)
        If ps < 0 Then
            Nspt60 = 0
        Else
            Nspt60 = CalcNSptQuota(z)
            If gs_puncor = 1 Then
                ' With corrections on, the corrected count is rounded to an integer by CInt before
                ' use.
                Nspt60 = CInt(Nspt60 * CorrezioneSptTotale(z))
            End If
        End If

        'tensione efficace
        ten = CalcTensEff(z) * 0.010197   'in Kg/cm2
        ' A non-positive effective or total stress stores 0 in this result row instead of
        ' throwing; the result goes into gs_liq_fi_sid(ind) rather than being returned.
        If ten <= 0 Then
            gs_liq_fi_sid(ind) = 0
        Else
            'tensione totale
            ten2 = CalcTensTot(z) * 0.010197    'in Kg/cm2
            If ten2 <= 0 Then
                gs_liq_fi_sid(ind) = 0
            Else

                ' Example: ten = 1.0, N = 10 and gs_liq_dfn = 0 give 1.7 + 7 = 8.7, so CRR = 0.26
                ' * (0.16 * 2.95 + (0.21 * 2.95)^14) = 0.123. With ten2 = 1.8, gs_liq_ag = 0.25
                ' and z = -5, CSR = 0.65 * 0.25 * 1.8 * 0.95 = 0.278, so the stored factor is
                ' 0.44.
                denom = 1.7 / ten + 0.7 * Nspt60 + gs_liq_dfn
                'cyclic resistance ratio
                CRR = 0.26 * (0.16 * (denom) ^ 0.5 + (0.21 * (denom) ^ 0.5) ^ 14)

                'cyclic stress ratio
                CSR = 0.65 * gs_liq_ag * ten2 / ten * (1 - 0.01 * (-z))

                'Fattore di sicurezza
                gs_liq_fi_sid(ind) = CRR / CSR

            End If
        End If

    End Sub

    '************************************************************************
    '* Funzione   : CalcolaT
    '* Descrizione: calcola T delle formule di Tokimatsu e Iwasaki
    '* Input      : liq_amax,tensTot, tensEff,liq_magn
    '* Output     : T
    '************************************************************************

    Public Function CalcolaT(ByVal z As Double) As Double

        Dim rd, cm, ten, tenTot, t As Double

        'tensione efficace
        ten = CalcTensEff(z)     'in KPa
        ' Only the ratio of total to effective stress enters t, so both stay in the units
        ' CalcTensEff and CalcTensTot return; either stress at or below 0 gives t = 0.
        If ten <= 0 Then
            t = 0
        Else

            ' tensione totale
            tenTot = CalcTensTot(z)
            If tenTot <= 0 Then
                t = 0
            Else

                'calcolo del coefficiente a partire dalla quota
                If (-z <= 9.15) Then
                    ' The depth bands compare the depth -z with positive values. The first two bands meet
                    ' at 9.15: 1 - 0.070 and 1.174 - 0.244 both give 0.930.
                    rd = 1.0 - 0.00765 * (-z)
                ElseIf (-z > 9.15 And -z <= 23.0) Then
                    rd = 1.174 - 0.0267 * (-z)
                ElseIf (-z > 23.0 And -z <= 30.0) Then
                    rd = 0.774 - 0.008 * (-z)
                ElseIf (-z > 30) Then
                    rd = 0.5
                End If

                'calcolo del coefficiente a partire dalla magnitudo
                If gs_liq_magn <= 7.5 Then
                    ' cm is 1 at magnitude 7.5 from both sides, since 173.78 equals 7.5^2.56.
                    ' Smaller magnitudes give larger cm, e.g. 6.5 gives 1.60, and larger ones
                    ' smaller cm, e.g. 8 gives 0.85.
                    cm = (gs_liq_magn / 7.5) ^ (-3.3)
                ElseIf gs_liq_magn > 7.5 Then
                    cm = 173.78008287493762 / gs_liq_magn ^ 2.56
                End If

                ' Dividing by cm makes t larger for larger magnitudes. Example: gs_liq_amax =
                ' 0.25, stress ratio 1.8, rd = 0.962 at 5 m and magnitude 7.5 give 0.65 * 0.25 *
                ' 1.8 * 0.962 = 0.281.
                t = 0.65 * gs_liq_amax * (tenTot / ten) * rd * (1 / cm)

            End If

        End If

        Return t

    End Function

    '************************************************************************
    '* Funzione   : CalcolaLiquefazioneSeedIdr2
    '* Descrizione: calcola il fattore di sicurezza secondo Seed & Idriss 
    '*              (1971) e Seed & Idriss & Arango (1983) in funzione della
    '*              zona sismica
    '* Input      : gs_liq_magn: magnitudo del terremoto
    '* Output     : fattore di sicurezza
    '*********************************************************************

    Public Function CalcolaLiquefazioneSeedIdr2(ByVal z As Double) As Double

        Dim j As Integer
        Dim d50 As Double
        Dim lito As Litologia
        Dim accettato As Boolean
        Dim tafb, tevd50 As Double
        Dim ten As Double       'tensione
        Dim nump As Integer     'numero di colpi del dp
        Dim i As Integer        'indice dello strato
        Dim Nspt As Double      'numero di colpi

        ' nump is the layer index; Nspt is the corrected SPT-equivalent count, so this method also
        ' works on penetrometer data.
        TrovaNSptCorretto(z, nump, Nspt)

        lito = RetinoClassificazione2(gs_punret(nump))

        'cerco se il punto e' acquitard
        accettato = False
        ' z counts as saturated when it lies inside any aquifer interval, bounds included.
        For j = 0 To gs_numfal - 1
            If z <= gs_ysfald(j) And z >= gs_yifald(j) Then
                accettato = True
                Exit For
            End If
        Next

        ' The sand check runs before the saturation check; both failures raise the same message.
        If Not (lito = Litologia.SabbiaFine Or lito = Litologia.SabbiaMedia _
        Or lito = Litologia.SabbiaGrossa Or lito = Litologia.LimoSabbioso _
        Or lito = Litologia.ArgillaSabbiosa Or lito = Litologia.SabbiaArgillosa _
        Or lito = Litologia.SabbiaConFinePlastico Or lito = Litologia.SabbiaGhiaia _
        Or lito = Litologia.SabbiaLimosa) Then
            Throw New Exception("Quota: " & z & " m Metodo applicabile solo alle sabbie sature!")
        End If

        If Not accettato Then
            Throw New Exception("Quota: " & z & " m Metodo applicabile solo alle sabbie sature!")
        Else
            'Calcolo della tensione verticale efficace
            ten = CalcTensEff(z) * 0.010197
            If ten <= 0 Then
                Throw New Exception("Tensione verticale efficace negativa o uguale a zero!")
            End If

            'Calcolo del diametro d50
            d50 = 0
            ' Same d50 lookup as SptDrCubiSh: the test's own value within 0.45 m, interpolation
            ' between bracketing tests, otherwise 0.
            If gs_numspt > 0 Then
                If gs_zspt(0) >= z Then
                    For i = 0 To gs_numspt - 1
                        If gs_zspt(i) >= z Then 'il punto delta z è compreso tra il sondaggio i-esimo e l'(i+1)-esimo
                            If gs_zspt(i) - 0.45 <= z Then    'la quota z è dentro l'i-esima prova
                                d50 = gs_d50(i)
                                Exit For
                            ElseIf i < gs_numspt - 1 Then
                                If gs_zspt(i + 1) <= z Then
                                    d50 = gs_d50(i) + (z - gs_zspt(i)) * (gs_d50(i + 1) - gs_d50(i)) / (gs_zspt(i + 1) - gs_zspt(i))
                                    Exit For
                                End If
                            End If
                        End If
                    Next i
                End If
            End If

            'calcolo della tafb
            If d50 > 0.25 Then
                ' Any d50 at or below 0.25, including the 0 left when no d50 applies, adds 7.5
                ' blows; coarser material adds nothing.
                tafb = 0
            ElseIf d50 <= 0.25 Then
                tafb = 7.5
            End If
            ' The flag is set just before the return. Example: d50 = 0.2, N = 20 and ten = 1.0
            ' give 7.5 + 20 * 1.7 / 1.7 = 27.5, returned as 27.5 / 90 = 0.31.
            gs_liqsid_silit = True

            'calcolo della tev per d50 > 0.25 mm
            tevd50 = tafb + Nspt * (1.7 / (0.7 + ten))

            'ritorno il fattore di sicurezza: rapporto tra resistenza e sollecitazione    
            Return tevd50 / 90.0

        End If

    End Function

    '************************************************************************
    '* Funzione   : CalcolaLiquefazioneIwasaki
    '* Descrizione: calcola il fattore di sicurezza secondo Iwasaki (1984) 
    '             in funzione della zona sismica
    '* Input      : gs_liq_magn: magnitudo del terremoto
    '* Output     : fattore di sicurezza
    '*********************************************************************

    Public Function CalcolaLiquefazioneIwasaki(ByVal z As Double) As Double

        Dim j As Integer
        Dim d50, CRR As Double
        Dim accettato As Boolean
        Dim lito As Litologia
        Dim ten As Double       'pressione efficace
        Dim nump As Integer     'numero di colpi del dp
        Dim i As Integer        'indice dello strato
        Dim Nspt As Double      'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        lito = RetinoClassificazione2(gs_punret(nump))

        'cerco se il punto e' acquitard
        accettato = False
        For j = 0 To gs_numfal - 1
            If z <= gs_ysfald(j) And z >= gs_yifald(j) Then
                accettato = True
                Exit For
            End If
        Next

        If Not (lito = Litologia.SabbiaFine Or lito = Litologia.SabbiaMedia _
        Or lito = Litologia.SabbiaGrossa Or lito = Litologia.LimoSabbioso _
        Or lito = Litologia.ArgillaSabbiosa Or lito = Litologia.SabbiaArgillosa _
        Or lito = Litologia.SabbiaConFinePlastico Or lito = Litologia.SabbiaGhiaia _
        Or lito = Litologia.SabbiaLimosa) Then
            Throw New Exception("Quota: " & z & " m Metodo applicabile solo alle sabbie sature!")
        End If

        If Not accettato Then
            Throw New Exception("Quota: " & z & " m Metodo applicabile solo alle sabbie sature!")
        Else
            'Calcolo della tensione efficace
            ten = CalcTensEff(z) * 0.010197
            If ten <= 0 Then
                Throw New Exception("Tensione verticale efficace negativa o uguale a zero!")
            End If

            'Calcolo del diametro d50
            d50 = 0
            If gs_numspt > 0 Then
                If gs_zspt(0) >= z Then
                    For i = 0 To gs_numspt - 1
                        If gs_zspt(i) >= z Then 'il punto delta z è compreso tra il sondaggio i-esimo e l'(i+1)-esimo
                            If gs_zspt(i) - 0.45 <= z Then    'la quota z è dentro l'i-esima prova
                                d50 = gs_d50(i)
                                Exit For
                            ElseIf i < gs_numspt - 1 Then
                                If gs_zspt(i + 1) <= z Then
                                    d50 = gs_d50(i) + (z - gs_zspt(i)) * (gs_d50(i + 1) - gs_d50(i)) / (gs_zspt(i + 1) - gs_zspt(i))
                                    Exit For
                                End If
                            End If
                        End If
                    Next i
                End If
            End If

            ' A zero d50 would make log10(0.35/d50) infinite, so it is rejected; this covers z
            ' above the first test and z with no bracketing tests.
            If d50 = 0 Then
                Throw New Exception("Quota: " & z & " m " & _
                                "d50 ha valore nullo!")
            End If


            'calcolo del cyclic stress ratio
            If d50 < 0.6 Then
                ' Example: N = 17, ten = 1.0 and d50 = 0.35 give 0.0882 * sqrt(10) = 0.279 plus
                ' 0.225 * log10(1) = 0. At d50 = 0.6 the log term is 0.225 * log10(0.583) =
                ' -0.053, close to the -0.05 used from that size up.
                CRR = 0.0882 * Math.Sqrt(Nspt / (ten + 0.7)) + 0.225 * Math.Log10(0.35 / d50)
            ElseIf d50 >= 0.6 Then
                CRR = 0.0882 * Math.Sqrt(Nspt / (ten + 0.7)) - 0.05
            End If

            'ritorno il fattore di sicurezza: rapporto tra resistenza e sollecitazione    
            gs_liqiwa_silit = True
            ' The value returned is this resistance term itself; no load term is divided in here.
            Return CRR

        End If

    End Function

    '************************************************************************
    '* Funzione   : CalcolaLiquefazioneSeed
    '* Descrizione: calcola il fattore di sicurezza Seed e al. 1984 in 
    '*              funzione della zona sismica
    '* Input      : gs_liq_magn: magnitudo
    '*              gs_liq_zona: zona sismica
    '* Output     : fi
    '*********************************************************************

    Public Function CalcolaLiquefazioneSeed(ByVal z As Double) As Double

        '#Forzatura della correlazione
        If gs_puncor = 0 Then : gs_puncor = 1
        End If

        Dim i As Integer
        Dim fc, a, b, denom, numer As Double
        Dim lito As Litologia
        Dim accettato As Boolean
        Dim j As Integer

        'Valore di Nspt
        Dim Nspt, NJdp As Double
        Dim nump As Integer     'numero di colpi del dp

        ' gs_puncor was forced to 1 on entry, so the SPT path here applies CorrezioneSptTotale,
        ' and the global stays 1 for every later caller of TrovaNSptCorretto.
        TrovaNSptCorretto(z, nump, Nspt)

        lito = RetinoClassificazione2(gs_punret(nump))

        'cerco se il punto e' acquitard
        accettato = False
        For j = 0 To gs_numfal - 1
            If z <= gs_ysfald(j) And z >= gs_yifald(j) Then
                accettato = True
                Exit For
            End If
        Next

        If Not (lito = Litologia.SabbiaFine Or lito = Litologia.SabbiaMedia _
                Or lito = Litologia.SabbiaGrossa Or lito = Litologia.LimoSabbioso _
                Or lito = Litologia.ArgillaSabbiosa Or lito = Litologia.SabbiaArgillosa _
                Or lito = Litologia.SabbiaConFinePlastico Or lito = Litologia.SabbiaGhiaia _
                Or lito = Litologia.SabbiaLimosa) Then
            Throw New Exception("Quota: " & z & " m Metodo applicabile solo alle sabbie sature!")
        End If

        If Not accettato Then
            Throw New Exception("Quota: " & z & " m Metodo applicabile solo alle sabbie sature!")
        Else

            'calcolo del contenuto in fine IP è preso come 50
            'Calcolo della percentuale in fino
            'Guda a pag:257 della Ingegneria geotecnica
            fc = 0
            ' Fines content is interpolated between the two tests bracketing z; when no
            ' interpolation takes place it stays at 0, which selects the lowest fines band below.
            If gs_numspt > 0 Then
                If gs_zspt(0) >= z Then
                    For i = 0 To gs_numspt - 1
                        If gs_zspt(i) >= z Then 'il punto delta z è compreso tra il sondaggio i-esimo e l'(i+1)-esimo
                            If gs_zspt(i) - 0.45 <= z Then    'la quota z è dentro l'i-esima prova
                                fc = fc
                                Exit For
                            ElseIf i < gs_numspt - 1 Then
                                If gs_zspt(i + 1) <= z Then
                                    fc = gs_fc(i) + (z - gs_zspt(i)) * (gs_fc(i + 1) - gs_fc(i)) / (gs_zspt(i + 1) - gs_zspt(i))
                                    Exit For
                                End If
                            End If
                        End If
                    Next i
                End If

            End If

            ' Three fines bands: up to 5 no change, 5 to 35 a growing shift a and multiplier b, 35
            ' and above a = 5 and b = 1.2. At fc = 35 the middle formulas give 4.98 and 1.197,
            ' close to the top band. Example: fc = 15 gives a = e^(1.76 - 0.844) = 2.50 and b =
            ' 0.99 + 0.058 = 1.048.
            If fc <= 5 Then
                a = 0
                b = 1
            ElseIf fc >= 5 And fc < 35 Then
                a = Math.Exp(1.76 - 190 / (fc ^ 2))
                b = 0.99 + fc ^ 1.5 / 1000
            ElseIf fc >= 35 Then
                a = 5
                b = 1.2
            End If

            'Calcolo del numero di colpi equivalente
            NJdp = a + b * Nspt
            ' Rational fit in the equivalent count NJdp. Example: NJdp = 20 gives a numerator of
            ' 0.0652 and a denominator of 0.3014, so 0.216 is returned.
            numer = (0.048 - 0.004721 * NJdp + 0.0006136 * NJdp ^ 2 - 0.00001673 * NJdp ^ 3)
            denom = (1.0 - 0.1248 * NJdp + 0.009578 * NJdp ^ 2 - 0.0003285 * NJdp ^ 3 + 0.000003714 * NJdp ^ 4)
            ' A negative ratio returns 0 before gs_liqsee_silit is set, so that point alone does
            ' not turn on the liquefaction section of the report.
            If numer / denom < 0 Then
                Return 0
            End If
            gs_liqsee_silit = True
            Return numer / denom
        End If


    End Function

    '************************************************************************
    '* Funzione   : CalcolaLiquefazioneTokiYoshi
    '* Descrizione: calcola il fattore di sicurezza secondo Tokimatsu e 
    '*              Yoshi (1983) e in accordo con Iwasaki 1984 in funzione 
    '*              della zona sismica
    '* Input      : gs_liq_magn: magnitudo del terremoto
    '* Output     : fattore di sicurezza
    '************************************************************************

    Public Function CalcolaLiquefazioneTokiYoshi(ByVal z As Double) As Double

        Dim j As Integer
        Dim fcanca, NJdp, t1 As Double
        Dim Nspt As Double
        Dim accettato As Boolean
        Dim i As Integer        'indice dello strato
        Dim ten As Double       'tensione
        Dim lito As Litologia
        Dim nump As Integer     'numero di colpi del dp

        TrovaNSptCorretto(z, nump, Nspt)

        lito = RetinoClassificazione2(gs_punret(nump))

        'cerco se il punto e' acquitard
        accettato = False
        For j = 0 To gs_numfal - 1
            If z <= gs_ysfald(j) And z >= gs_yifald(j) Then
                accettato = True
                Exit For
            End If
        Next

        If Not (lito = Litologia.SabbiaFine Or lito = Litologia.SabbiaMedia _
        Or lito = Litologia.SabbiaGrossa Or lito = Litologia.LimoSabbioso _
        Or lito = Litologia.ArgillaSabbiosa Or lito = Litologia.SabbiaArgillosa _
        Or lito = Litologia.SabbiaConFinePlastico Or lito = Litologia.SabbiaGhiaia _
        Or lito = Litologia.SabbiaLimosa) Then
            Throw New Exception("Quota: " & z & " m Metodo applicabile solo alle sabbie sature!")
        End If

        If Not accettato Then
            Throw New Exception("Quota: " & z & " m Metodo applicabile solo alle sabbie sature!")
        Else
            'Calcolo della tensione verticale efficace
            ten = CalcTensEff(z) * 0.010197
            If ten <= 0 Then
                Throw New Exception("Tensione verticale efficace negativa o uguale a zero!")
            End If

            'Calcolo della percentuale in fino
            'Guda a pag:257 della Ingegneria geotecnica
            fcanca = 0
            If gs_numspt > 0 Then
                If gs_zspt(0) >= z Then
                    For i = 0 To gs_numspt - 1
                        If gs_zspt(i) >= z Then 'il punto delta z è compreso tra il sondaggio i-esimo e l'(i+1)-esimo
                            If gs_zspt(i) - 0.45 <= z Then    'la quota z è dentro l'i-esima prova
                                fcanca = fcanca
                                Exit For
                            ElseIf i < gs_numspt - 1 Then
                                If gs_zspt(i + 1) <= z Then
                                    fcanca = gs_fc(i) + (z - gs_zspt(i)) * (gs_fc(i + 1) - gs_fc(i)) / (gs_zspt(i + 1) - gs_zspt(i))
                                    Exit For
                                End If
                            End If
                        End If
                    Next i
                End If

            End If
            ' Fines below 5 add nothing; from 5 up the shift is 10 * fc + 4, so fc = 5 already
            ' adds 54 blows.
            If fcanca < 5 Then
                t1 = 0
            ElseIf fcanca >= 5 Then
                t1 = 10 * fcanca + 4
            End If
            ' Example: fc = 0, N = 20 and ten = 1.0 give NJdp = 20, and the return is 0.26 * (0.16
            ' * 4.47 + 0.939^14) = 0.26 * (0.716 + 0.415) = 0.294. The power-14 term passes 1 once
            ' 0.21 * sqrt(NJdp) does, for NJdp above about 22.7.
            NJdp = t1 + Nspt * (1.7 / (0.7 + ten))

            gs_liqtok_silit = True

            'ritorno il fattore di sicurezza: rapporto tra resistenza e sollecitazione    
            Return 0.26 * (0.16 * Math.Sqrt(NJdp) + (0.21 * Math.Sqrt(NJdp)) ^ 14)

        End If

    End Function

    '************************************************************************
    '* Funzione   : ValutaAddensamento
    '* Descrizione: calcola compila un array con l'addensamento valutato 
    '*              secondo la raccomandazione AGI
    '*********************************************************************

    Public Sub ValutaAddensamento()

        Dim ind As Integer
        Dim i As Integer
        ' Local array declared with upper bound gs_numris, one slot more than the loop uses.
        Dim Nspt(gs_numris) As Double
        Dim lito As Litologia

        ' One row per result elevation gs_risz. The count always includes CorrezioneSptTotale,
        ' whatever gs_puncor holds, and comes from CalcNSptQuota, so a zero count is classified
        ' instead of raising an error.
        For i = 0 To gs_numris - 1
            ind = StratoQuota(gs_risz(i))
            Nspt(i) = CalcNSptQuota(gs_risz(i)) * CorrezioneSptTotale(gs_risz(i))

            'cerco il tipo di strato
            lito = RetinoClassificazione2(gs_punret(ind))

            'test sulle sabbie
            If lito = Litologia.SabbiaFine Or lito = Litologia.SabbiaMedia _
                    Or lito = Litologia.SabbiaGrossa Or lito = Litologia.LimoSabbioso _
                    Or lito = Litologia.ArgillaSabbiosa Or lito = Litologia.SabbiaArgillosa _
                    Or lito = Litologia.SabbiaConFinePlastico Or lito = Litologia.SabbiaGhiaia _
                    Or lito = Litologia.SabbiaLimosa Then
                ' Sand bands: up to 4, over 4 to 10, over 10 to 30, over 30 to 50, above 50; N =
                ' 10 is 'Poco addensato'. ArgillaSabbiosa and SabbiaArgillosa also appear in the
                ' clay list below but are always classified here, because this test runs first.
                If Nspt(i) <= 4 Then
                    gs_risspt_addens(i) = "Sciolto"
                ElseIf Nspt(i) > 4 And Nspt(i) <= 10 Then
                    gs_risspt_addens(i) = "Poco addensato"
                ElseIf Nspt(i) > 10 And Nspt(i) <= 30 Then
                    gs_risspt_addens(i) = "Moder. addensato"
                ElseIf Nspt(i) > 30 And Nspt(i) <= 50 Then
                    gs_risspt_addens(i) = "Addensato"
                ElseIf Nspt(i) > 50 Then
                    gs_risspt_addens(i) = "Molto addensato"
                End If

                'test sulle argille
            ElseIf lito = Litologia.ArgillaAltPl Or lito = Litologia.ArgillaBasPl _
                    Or lito = Litologia.ArgillaMedPl Or lito = Litologia.Argilliti _
                    Or lito = Litologia.ArgillaMarnosa Or lito = Litologia.ArgillaLimosa _
                    Or lito = Litologia.ArgillaSabbiosa Or lito = Litologia.LimoArgilloso _
                    Or lito = Litologia.SabbiaArgillosa Or lito = Litologia.Limo Then
                ' Clay and silt bands: up to 2, over 2 to 4, over 4 to 8, over 8 to 15, over 15 to
                ' 30, above 30; N = 8 is 'Moder. consistente'.
                If Nspt(i) <= 2 Then
                    gs_risspt_addens(i) = "Privo di consistenza"
                ElseIf Nspt(i) > 2 And Nspt(i) <= 4 Then
                    gs_risspt_addens(i) = "Poco consistente"
                ElseIf Nspt(i) > 4 And Nspt(i) <= 8 Then
                    gs_risspt_addens(i) = "Moder. consistente"
                ElseIf Nspt(i) > 8 And Nspt(i) <= 15 Then
                    gs_risspt_addens(i) = "Consistente"
                ElseIf Nspt(i) > 15 And Nspt(i) <= 30 Then
                    gs_risspt_addens(i) = "Molto consistente"
                ElseIf Nspt(i) > 30 Then
                    gs_risspt_addens(i) = "Estrem consistente"
                End If
            Else
                ' Any lithology in neither list, gravels for instance, is marked 'Non valutata'.
                gs_risspt_addens(i) = "Non valutata"
            End If
        Next

    End Sub

    '************************************************************************
    '* Procedure  : CreaRelazioneSpt
    '* Descrizione: Crea la relazione della prova SPT
    '* Input      : scr: scrittore del documento da compilare
    '* Output     : 
    '************************************************************************

    Public Sub CreaRelazioneSpt(ByVal scr As IScrittore)

        Dim i As Integer
        ' cont numbers the 'Tabella 1.n' captions: it becomes 1 at the first table and is
        ' incremented before each later caption, so a skipped section shifts the numbers of the
        ' captions after it.
        Dim cont As Integer
        ' item1 is used only in the shear-wave section, to size that table's title cell.
        Dim item1 As Integer
        Dim immagine As System.Drawing.Image
        Dim colind1, colind2 As Integer
        Dim nomeimm As String
        Dim strf As Double
        ' strcon records whether the hammer data matched the values printed in the standard list;
        ' it later decides whether the hammer-correction paragraph is written.
        Dim strcon As Boolean
        ' tipo carries the text style; it is reset and restyled before each header block because
        ' InserisciTesto takes its current state.
        Dim tipo As New IS_MideVanBase.IScrittore.TipoTesto

        cont = 0
        ' RelazioneApri opens the document; every section below must be written before
        ' RelazioneChiudi at the end.
        scr.RelazioneApri("Relazione Prova S.P.T.")

        '-------------------
        'intestazione della relazione con il logo
        '-------------------
        nomeimm = scr.NomeFile(False) & "_intestazione.jpg"
        ' Each image is saved to a file named from scr.NomeFile(False) plus a suffix and then
        ' inserted by that name, so the save must come before InserisciImmagine.
        SalvaDisegnoIntestazione(nomeimm, 650)
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        scr.InserisciImmagine(nomeimm)
        scr.ParagrafoChiudi()

        '------------------------
        'contenuto: Titolo
        '------------------------
        scr.ParagrafoApri()
        ' Empty paragraphs serve as vertical spacing throughout the report.
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        scr.TitoloApri(IScrittore.LivelloTitolo.Livello1)
        scr.InserisciTesto("Relazione di calcolo per la prova penetrometrica dinamica (S.P.T.)")
        scr.TitoloChiudi()

        'paragrafo 1
        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("In data ")
        ' The opening sentence is built from the test date, site, firm and client globals in that
        ' order.
        scr.InserisciTesto(gs_dataes.ToLongDateString)
        scr.InserisciTesto(", in località ")
        scr.InserisciTesto(gs_luoges)
        scr.InserisciTesto(", l'impresa ")
        scr.InserisciTesto(gs_nomimp)
        scr.InserisciTesto(" per conto del committente ")
        scr.InserisciTesto(gs_nomcom)
        scr.InserisciTesto(", ha condotto un’indagine geologica sui terreni, al fine di valutare gli aspetti geologici e ")
        scr.InserisciTesto("geomorfologici che caratterizzano l’area oggetto d’intervento.")
        scr.ParagrafoChiudi()

        'paragrafo 2
        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("Il campionatore utilizzato per eseguire il sondaggio ha caratteristiche rappresentate dal ")
        scr.InserisciTesto("modello in Figura 1.1")
        scr.ParagrafoChiudi()

        '--------------------
        'immagine del campionatore
        '--------------------
        nomeimm = scr.NomeFile(False) & "SPT.jpg"
        immagine = SPTimmagine()
        ' This image comes from SPTimmagine and is saved with Image.Save, while the other figures
        ' are written by the SalvaDisegno helpers.
        immagine.Save(nomeimm)

        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        scr.InserisciImmagine(nomeimm)
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Figura 1.1: Campionatore per la prova Standard Penetration Test (S.P.T.).")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri()
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        'Paragrafo 3: Stratigrafia
        scr.TitoloApri(IScrittore.LivelloTitolo.Livello2)
        scr.InserisciTesto("Stratigrafia")
        scr.TitoloChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("La stratigrafia del sito è caratterizzata da ")
        ' gs_nrostr is both the layer count printed here and the row count of the stratigraphy
        ' table below.
        scr.InserisciTesto(gs_nrostr.ToString)
        scr.InserisciTesto(" strati aventi le litologie raffigurate nelle immagini sottostanti (Figura 1.2 e Tabella 1.1).")
        scr.ParagrafoChiudi()
        nomeimm = scr.NomeFile(False) & "_img1.jpg"

        '------------------
        'stampa dell'immagine e della formattazione stratigrafica
        '------------------
        SalvaImmaginePrincipale(nomeimm)

        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        scr.InserisciImmagine(nomeimm)
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Figura 1.2: Stratigrafia del sito.")
        scr.ParagrafoChiudi()

        '-------------------
        'Tabella relativa alla stratigrafia
        '-------------------
        scr.TabellaApri(1, 60, IScrittore.Allineamento.Centrato)

        scr.TabellaApriRiga()

        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        ' Header cells are red and bold; tipo stays in that state for the following header cells
        ' until it is reset.
        tipo.Resetta()
        tipo.Colore = System.Drawing.Color.Red
        tipo.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("Quote [m]", tipo)
        scr.TabellaChiudiCella()

        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Descrizione litologica", tipo)
        scr.TabellaChiudiCella()

        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        ' The Symbol font renders 'g' as the gamma symbol, after which the style is rebuilt for
        ' the unit text in the same cell.
        tipo.NomeFont = "Symbol"
        scr.InserisciTesto("g", tipo)
        tipo.Resetta()
        tipo.Colore = System.Drawing.Color.Red
        tipo.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto(" " & umis_pesv_scritta, tipo)
        scr.TabellaChiudiCella()

        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("OCR", tipo)
        scr.TabellaChiudiCella()

        scr.TabellaChiudiRiga()

        ' One row per layer: top elevation, description, unit weight times umis_pesv_moltipl and
        ' OCR, the same per-layer arrays the correlations index with the layer number.
        For i = 0 To gs_nrostr - 1
            scr.TabellaApriRiga()

            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N2}", gs_quosup(i)))
            scr.TabellaChiudiCella()

            scr.TabellaApriCella()
            scr.InserisciTesto(gs_litolo(i))
            scr.TabellaChiudiCella()

            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N4}", gs_gamma(i) * umis_pesv_moltipl))
            scr.TabellaChiudiCella()

            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N2}", gs_OCR(i)))
            scr.TabellaChiudiCella()

            scr.TabellaChiudiRiga()
        Next i

        scr.TabellaChiudi()

        'stampa della didascalia
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Tabella 1.1: Stratigrafia del sito.")
        ' First caption number; the stratigraphy table is always Tabella 1.1.
        cont = 1
        scr.ParagrafoChiudi()

        '---------------
        'tabella relativa alla tensione
        '---------------

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("La tabella seguente riporta l'andamento della tensione totale")
        ' Effective stress and pore pressure are printed only when aquifers exist, and colind2
        ' doubles the table width to make room for the two extra columns.
        If gs_numfal > 0 Then
            scr.InserisciTesto(", della tensione efficace e della pressione idrostatica")
        End If
        scr.InserisciTesto(".")
        scr.ParagrafoChiudi()

        If gs_numfal > 0 Then : colind2 = 50 : Else : colind2 = 25
        End If
        scr.TabellaApri(1, colind2, IScrittore.Allineamento.Centrato)

        scr.TabellaApriRiga()

        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        tipo.Resetta()
        tipo.Colore = System.Drawing.Color.Red
        tipo.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("Quote [m]", tipo)
        scr.TabellaChiudiCella()

        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Tensione totale " & umis_tens_scritta, tipo)
        scr.TabellaChiudiCella()

        If gs_numfal > 0 Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            tipo.Resetta()
            tipo.Colore = System.Drawing.Color.Red
            tipo.Stile = IScrittore.StileTesto.Grassetto
            scr.InserisciTesto("Tensione efficace " & umis_tens_scritta, tipo)
            scr.TabellaChiudiCella()

            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            tipo.Resetta()
            tipo.Colore = System.Drawing.Color.Red
            tipo.Stile = IScrittore.StileTesto.Grassetto
            scr.InserisciTesto("Pressione neutra " & umis_tens_scritta, tipo)
            scr.TabellaChiudiCella()
        End If
        scr.TabellaChiudiRiga()

        For i = 0 To gs_numris - 1
            scr.TabellaApriRiga()

            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N2}", gs_risz(i)))
            scr.TabellaChiudiCella()

            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            ' Stresses are computed on the fly at each result elevation and scaled by
            ' umis_tens_moltkPa.
            strf = CalcTensTot(gs_risz(i)) * umis_tens_moltkPa
            scr.InserisciTesto(String.Format("{0:N2}", strf))
            scr.TabellaChiudiCella()

            If gs_numfal > 0 Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                strf = CalcTensEff(gs_risz(i)) * umis_tens_moltkPa
                scr.InserisciTesto(String.Format("{0:N2}", strf))
                scr.TabellaChiudiCella()

                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                strf = CalcPressNeutra(gs_risz(i)) * umis_tens_moltkPa
                scr.InserisciTesto(String.Format("{0:N2}", strf))
                scr.TabellaChiudiCella()
            End If
            scr.TabellaChiudiRiga()
        Next i

        scr.TabellaChiudi()

        'stampa della didascalia
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        cont = cont + 1
        scr.InserisciTesto("Tabella 1." & cont & ": Andamento pressioni.")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri()
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        '------------------------
        'stampa della presenza e consistenza delle falde
        '------------------------

        If gs_numfal = 0 Then
            ' Zero, one or several aquifers produce different text: a single sentence, a sentence
            ' with an optional piezometer line, or a table with its own caption number.
            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("Nella stratigrafia non sono presenti falde.")
            scr.ParagrafoChiudi()
        ElseIf gs_numfal = 1 Then
            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("E' presente una falda tra la quota ")
            scr.InserisciTesto(String.Format("{0:N2} m e la quota {1:N2} m.", gs_ysfald(0), gs_yifald(0)))
            scr.ParagrafoChiudi()

            'stampa delle informazioni relative al piezometro, controllando prima
            'se ha altezza diversa da  zero
            If gs_zpiez(0) <> 0 Then
                ' A piezometer elevation of 0 counts as no piezometer, here and in the
                ' multi-aquifer table, which prints '-' for it.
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

            'stampa della tabella delle caratteristiche delle falde
            scr.TabellaApri(1, 60, IScrittore.Allineamento.Centrato)

            'intestazione della tabella
            scr.TabellaApriRiga()

            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            tipo.Resetta()
            tipo.Colore = System.Drawing.Color.Red
            tipo.Stile = IScrittore.StileTesto.Grassetto
            scr.InserisciTesto("Quota sup. [m]", tipo)
            scr.TabellaChiudiCella()

            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Quota inf. [m]", tipo)
            scr.TabellaChiudiCella()

            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Quota piez. [m]", tipo)
            scr.TabellaChiudiCella()

            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Altezza piez. [m]", tipo)
            scr.TabellaChiudiCella()

            scr.TabellaChiudiRiga()

            'stampa delle informazioni delle falde
            For i = 0 To gs_numfal - 1
                scr.TabellaApriRiga()

                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto(String.Format("{0:N2}", gs_ysfald(i)))
                scr.TabellaChiudiCella()

                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto(String.Format("{0:N2}", gs_yifald(i)))
                scr.TabellaChiudiCella()

                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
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

            Next i

            scr.TabellaChiudi()

            'stampa della didascalia
            scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
            cont = cont + 1
            scr.InserisciTesto("Tabella 1." & cont & ": Falde e piezometri installati.")
            scr.ParagrafoChiudi()

        End If

        'Paragrafo 4: Dati prova
        scr.TitoloApri(IScrittore.LivelloTitolo.Livello2)
        scr.InserisciTesto("Dati prova")
        scr.TitoloChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("L'operatore ")
        scr.InserisciTesto(gs_nomope)
        scr.InserisciTesto(" ha fatto penetrare il campionatore per tre tratti successivi di ")
        ' gs_penetr / 2 is printed as the length of each of the three steps, e.g. 30 prints 15.
        scr.InserisciTesto((gs_penetr / 2).ToString)
        scr.InserisciTesto(" cm registrando il numero di colpi del maglio, le cui caratteristiche")
        ' strcon is True only when cone, hammer, drop and energy ratio all equal the values in the
        ' list below; it decides whether ' non ' is inserted before the sentence ends.
        If gs_diamco = 5.1 And gs_pesmag = 63.5 _
            And gs_altcad = 76 And gs_rappen = 60 Then
            scr.InserisciTesto(" ")
            strcon = True
        Else
            scr.InserisciTesto(" non ")
            strcon = False
        End If
        scr.InserisciTesto("sono quelle normalizzate secondo le raccomandazioni dell'Associazione Geotecnica Italiana:")
        scr.ParagrafoChiudi()

        'paragrafo per l'elenco normalizzato
        scr.ElencoPuntatoApri()

        scr.ElencoPuntatoApriElemento()
        scr.InserisciTesto("Diametro cono: 5.1 cm")
        scr.ElencoPuntatoChiudiElemento()

        scr.ElencoPuntatoApriElemento()
        scr.InserisciTesto("Peso maglio: 63.5 kg")
        scr.ElencoPuntatoChiudiElemento()

        scr.ElencoPuntatoApriElemento()
        scr.InserisciTesto("Altezza di caduta: 76 cm")
        scr.ElencoPuntatoChiudiElemento()

        scr.ElencoPuntatoApriElemento()
        scr.InserisciTesto("Rapporto di energia delle aste: 60%")
        scr.ElencoPuntatoChiudiElemento()

        scr.ElencoPuntatoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("Il campionatore utilizzato ha lunghezza delle aste pari a " & gs_lunast & " m ed è di tipo")
        ' gs_campio 0 and 1 print the two sampler types; any other value leaves the sentence
        ' ending at 'tipo'.
        If gs_campio = 0 Then
            scr.InserisciTesto(" standard.")
        ElseIf gs_campio = 1 Then
            scr.InserisciTesto(" senza astuccio.")
        End If
        scr.ParagrafoChiudi()

        ' One test, several tests, or none; with gs_numspt = 0 no sentence is written but the
        ' table header still is.
        If gs_numspt = 1 Then
            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("E' stato eseguito un sondaggio nel terreno, il cui valore")
            scr.InserisciTesto(" relativo al numero di colpi Nspt per avanzare di ")
            scr.InserisciTesto(gs_penetr.ToString)
            scr.InserisciTesto(" cm, è riportato nella tabella sottostante.")
            scr.ParagrafoChiudi()
        ElseIf gs_numspt > 1 Then
            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("Sono stati eseguiti ")
            scr.InserisciTesto(gs_numspt.ToString)
            scr.InserisciTesto(" sondaggi nel terreno, i cui risultati, relativi al numero di colpi Nspt per avanzare di ")
            scr.InserisciTesto(gs_penetr.ToString)
            scr.InserisciTesto(" cm, sono riportati nella tabella sottostante.")
            scr.ParagrafoChiudi()
        End If

        'stampa della tabella dei numeri di colpi e dei dati relativi
        If gs_spt_attd50 And gs_spt_attfc Then : colind1 = 40 : Else : colind1 = 30
        End If
        ' The table is widened when both d50 and fines columns are on; each optional column is
        ' written in the header and in every row under the same flag.
        scr.TabellaApri(1, colind1, IScrittore.Allineamento.Centrato)
        scr.TabellaApriRiga()

        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        tipo.Resetta()
        tipo.Colore = System.Drawing.Color.Red
        tipo.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("Quota [m]", tipo)
        scr.TabellaChiudiCella()

        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Nspt", tipo)
        scr.TabellaChiudiCella()

        If gs_spt_attd50 Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("d50", tipo)
            scr.TabellaChiudiCella()
        End If
        If gs_spt_attfc Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Fc", tipo)
            scr.TabellaChiudiCella()
        End If

        For i = 0 To gs_numspt - 1
            scr.TabellaApriRiga()

            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N2}", gs_zspt(i)))
            scr.TabellaChiudiCella()

            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            ' Counts are printed with no decimals, d50 with three, fines with one.
            scr.InserisciTesto(String.Format("{0:N0}", gs_nspt(i)))
            scr.TabellaChiudiCella()

            If gs_spt_attd50 Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto(String.Format("{0:N3}", gs_d50(i)))
                scr.TabellaChiudiCella()
            End If
            If gs_spt_attfc Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto(String.Format("{0:N1}", gs_fc(i)))
                scr.TabellaChiudiCella()
            End If

        Next i

        scr.TabellaChiudi()

        'stampa della didascalia
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        cont = cont + 1
        scr.InserisciTesto("Tabella 1." & cont & ": dati del sondaggio.")
        scr.ParagrafoChiudi()

        '-------------------------
        'Stampa della descrizione delle eventuali correzioni attuate
        '-------------------------
        If gs_puncor = 1 Then

            'correzione Terzaghi e Peck
            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            ' Correction paragraphs are written only when gs_puncor is 1; the Terzaghi and
            ' rod-length paragraphs always appear then, the borehole, hammer and sampler ones only
            ' under their own conditions.
            scr.InserisciTesto("Al valore di Nspt, dato dalla somma di N2 e N3, è stata apportata la correzione ")
            scr.InserisciTesto("di Terzaghi e Peck (1948) per le sabbie limose nei casi in cui Nspt risulti maggiore ")
            scr.InserisciTesto("di 15. Questo per tenere conto delle sovrapressioni interstiziali.")
            scr.ParagrafoChiudi()

            'correzione di Skempton
            If gs_diamet = 150 Or gs_diamet = 200 Then
                ' The text uses the same two exact diameters that change the factor in
                ' CorrezioneSptSkempton.
                scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
                scr.InserisciTesto("Il diametro di perforazione influenza la resistenza alla penetrazione. Skempton ")
                scr.InserisciTesto("ha indicato di utilizzare un fattore di correzione paria a: ")
                If gs_diamet = 150 Then
                    scr.InserisciTesto("1.05")
                Else
                    scr.InserisciTesto("1.15")
                End If
                scr.ParagrafoChiudi()
            End If

            'correzione del maglio
            If Not strcon AndAlso (Not (gs_diamco = 5.1) Or Not (gs_pesmag = 63.5) _
            Or Not (gs_altcad = 75) Or Not (gs_rappen = 60)) Then
                scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
                scr.InserisciTesto("E' stata, inoltre, apportata una correzione per ottenere la resistenza alla ")
                scr.InserisciTesto("penetrazione che si sarebbe avuta utilizzando il maglio standard.")
                scr.ParagrafoChiudi()
            End If

            'correzione campionatore
            If gs_campio = 1 Then
                scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
                scr.InserisciTesto("Al valore di Nspt, dato che il campionatore non è di tipo standard, è stata ")
                scr.InserisciTesto("apportata la correzione dovuta al campionatore senza astuccio.")
                scr.ParagrafoChiudi()
            End If

            'correzione lunghezza aste
            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("Un'ulteriore correzione è dovuta alla lunghezza delle aste, in questo caso il ")
            scr.InserisciTesto("coefficiente è pari a: ")
            ' Coefficient text mirrors the bands of CorrezioneSptLunghezzaAste; a rod length below
            ' 3 writes no number.
            If gs_lunast >= 3 And gs_lunast < 4 Then
                scr.InserisciTesto("0,75.")
            ElseIf gs_lunast >= 4 And gs_lunast < 6 Then
                scr.InserisciTesto("0,85.")
            ElseIf gs_lunast >= 6 And gs_lunast < 10 Then
                scr.InserisciTesto("0,95.")
            ElseIf gs_lunast >= 10 And gs_lunast < 30 Then
                scr.InserisciTesto("1,0.")
            ElseIf gs_lunast >= 30 Then
                scr.InserisciTesto("1,1.")
            End If
            scr.ParagrafoChiudi()

        End If

        'Titolo di nuova sezione: Risultati
        scr.TitoloApri(IScrittore.LivelloTitolo.Livello2)
        scr.InserisciTesto("Risultati")
        scr.TitoloChiudi()

        'Paragrafo 1
        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("Le caratteristiche geotecniche dei terreni sono state determinate attraverso le " & _
                           "correlazioni proposte da diversi autori (Schmertmann, Peck, Meyerhof,…) a partire dalle " & _
                           "caratteristiche stratigrafiche dei terreni.")
        scr.ParagrafoChiudi()

        'Paragrafo 2
        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("Di seguito sono riportati i parametri del terreno ricavati dai calcoli eseguiti.")
        scr.ParagrafoChiudi()

        'Titolo di nuova sezione: DENSITA' RELATIVA Dr
        scr.TitoloApri(IScrittore.LivelloTitolo.Livello3)
        scr.InserisciTesto("DENSITA' RELATIVA Dr")
        scr.TitoloChiudi()

        'Paragrafo 1
        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("La densità relativa è stata calcolata con:")
        scr.ParagrafoChiudi()

        'elenco puntato delle metodologie per l'opzione attivata
        scr.ElencoPuntatoApri()

        ' Each Dr method flag adds a list item here and a column in the table below; the list, the
        ' header and the row blocks test the same flags in the same order, so headers and values
        ' line up.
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

        If gs_spt_dr_cubish Then
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Cubrinowski e Ischiara (1988)")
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

        'stampa della tabella relativa
        scr.TabellaApri(1, 80, IScrittore.Allineamento.Centrato)

        'titolo
        scr.TabellaApriRiga()

        scr.TabellaApriCella(8, IScrittore.Allineamento.Centrato)
        tipo.Resetta()
        tipo.Colore = System.Drawing.Color.Red
        tipo.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("DENSITA' RELATIVA [%]", tipo)
        scr.TabellaChiudiCella()
        scr.TabellaApriRiga()

        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        tipo.Resetta()
        tipo.Colore = System.Drawing.Color.Red
        tipo.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("Quota [m]", tipo)
        scr.TabellaChiudiCella()

        If gs_spt_dr_skempt Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Skempton", tipo)
            scr.TabellaChiudiCella()
        End If

        If gs_spt_dr_gibhol Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Gibs & Holts", tipo)
            scr.TabellaChiudiCella()
        End If

        If gs_spt_dr_meyerh Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Meyerhof", tipo)
            scr.TabellaChiudiCella()
        End If

        If gs_spt_dr_bazara Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Bazaraa", tipo)
            scr.TabellaChiudiCella()
        End If

        If gs_spt_dr_cubish Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Cubrinowski & Ischiara", tipo)
            scr.TabellaChiudiCella()
        End If

        If gs_spt_dr_scmeze Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Schultze & Mezembach", tipo)
            scr.TabellaChiudiCella()
        End If

        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Media", tipo)
        scr.TabellaChiudiCella()

        scr.TabellaChiudiRiga()

        ' Rows read the gs_risspt_dr_* arrays, which must be filled for every index below
        ' gs_numris; the Media column is printed whichever methods are on.
        For i = 0 To gs_numris - 1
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

            If gs_spt_dr_cubish Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_dr_cubish(i)))
                scr.TabellaChiudiCella()
            End If

            If gs_spt_dr_scmeze Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_dr_scmeze(i)))
                scr.TabellaChiudiCella()
            End If

            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_dr_medio(i)))
            scr.TabellaChiudiCella()

            scr.TabellaChiudiRiga()

        Next i

        scr.TabellaChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        nomeimm = scr.NomeFile(False) & "_imgDrSPT.jpg"

        ' The chart file is written by SalvaDisegnoSptDr at 600 by 900 and then inserted; one
        ' caption below covers both the table and the chart.
        SalvaDisegnoSptDr(nomeimm, 600, 900)
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        scr.InserisciImmagine(nomeimm)
        scr.ParagrafoChiudi()
        cont = cont + 1
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Tabella 1." & cont & ": risultati del calcolo per la Densità relativa.")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        'FINE DELLA STAMPA DENSITA' RELATIVA Dr
        '#####################################################

        'INIZIO DELLA STAMPA ANGOLO DI RESISTENZA AL TAGLIO Fi
        'Titolo di nuova sezione: Fi
        scr.TitoloApri(IScrittore.LivelloTitolo.Livello3)
        scr.InserisciTesto("ANGOLO DI RESISTENZA AL TAGLIO Fi")
        scr.TitoloChiudi()

        'Paragrafo 1
        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("L'angolo di resitenza al taglio è stato calcolato con:")
        scr.ParagrafoChiudi()

        'elenco puntato delle metodologie per l'opzione attivata
        scr.ElencoPuntatoApri()

        ' Friction-angle methods are split over two tables: the first seven flags feed table 1,
        ' the remaining six feed table 2, which also carries the Media column.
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

        'stampa della prima tabella
        scr.TabellaApri(1, 70, IScrittore.Allineamento.Centrato)

        'titolo
        scr.TabellaApriRiga()

        scr.TabellaApriCella(8, IScrittore.Allineamento.Centrato)
        tipo.Resetta()
        tipo.Colore = System.Drawing.Color.Red
        tipo.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("ANGOLO DI RESITENZA AL TAGLIO [°] - Tabella 1 -", tipo)
        scr.TabellaChiudiCella()

        scr.TabellaApriRiga()

        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        tipo.Resetta()
        tipo.Colore = System.Drawing.Color.Red
        tipo.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("Quota [m]", tipo)
        scr.TabellaChiudiCella()

        If gs_spt_fi_shifukrbs Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("RBS", tipo)
            scr.TabellaChiudiCella()
        End If

        If gs_spt_fi_shifukjnr Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("JNR", tipo)
            scr.TabellaChiudiCella()
        End If

        If gs_spt_fi_peckhan Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("PHT", tipo)
            scr.TabellaChiudiCella()
        End If

        If gs_spt_fi_owaiwa Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("O&I", tipo)
            scr.TabellaChiudiCella()
        End If

        If gs_spt_fi_sowers Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("SOW", tipo)
            scr.TabellaChiudiCella()
        End If

        If gs_spt_fi_meyer1 Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("M<5", tipo)
            scr.TabellaChiudiCella()
        End If

        If gs_spt_fi_meyer2 Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("M>5", tipo)
            scr.TabellaChiudiCella()
        End If

        scr.TabellaChiudiRiga()

        ' Table 1 rows print integer angles from the gs_risspt_fi_* arrays, with no average
        ' column.
        For i = 0 To gs_numris - 1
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

        Next i

        scr.TabellaChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        'stampa della seconda tabella

        scr.TabellaApri(1, 70, IScrittore.Allineamento.Centrato)

        'titolo
        scr.TabellaApriRiga()

        scr.TabellaApriCella(8, IScrittore.Allineamento.Centrato)
        tipo.Resetta()
        tipo.Colore = System.Drawing.Color.Red
        tipo.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("ANGOLO DI RESITENZA AL TAGLIO [°] - Tabella 2 -", tipo)
        scr.TabellaChiudiCella()

        scr.TabellaApriRiga()

        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        tipo.Resetta()
        tipo.Colore = System.Drawing.Color.Red
        tipo.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("Quota [m]", tipo)
        scr.TabellaChiudiCella()

        If gs_spt_fi_demello Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("DEM", tipo)
            scr.TabellaChiudiCella()
        End If

        If gs_spt_fi_mitchel Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("MIT", tipo)
            scr.TabellaChiudiCella()
        End If

        If gs_spt_fi_hatuch Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("H&U", tipo)
            scr.TabellaChiudiCella()
        End If

        If gs_spt_fi_schmer75 Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("S75", tipo)
            scr.TabellaChiudiCella()
        End If

        If gs_spt_fi_schmer78 Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("S78", tipo)
            scr.TabellaChiudiCella()
        End If

        If gs_spt_fi_malcev Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("MAL", tipo)
            scr.TabellaChiudiCella()
        End If

        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Media", tipo)
        scr.TabellaChiudiCella()

        scr.TabellaChiudiRiga()

        For i = 0 To gs_numris - 1
            scr.TabellaApriRiga()

            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N2}", gs_risz(i)))
            scr.TabellaChiudiCella()

            ' Table 2 rows follow the same flags as its header, then the average.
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
            scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_fi_medio(i)))
            scr.TabellaChiudiCella()

            scr.TabellaChiudiRiga()

        Next i

        scr.TabellaChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        nomeimm = scr.NomeFile(False) & "_imgFi1SPT.jpg"
        ' Two charts, one per table, are inserted one after the other and share a single caption.
        SalvaDisegnoSptFi_1(nomeimm, 600, 900)
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        scr.InserisciImmagine(nomeimm)
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        nomeimm = scr.NomeFile(False) & "_imgFi2SPT.jpg"
        SalvaDisegnoSptFi_2(nomeimm, 600, 900)
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        scr.InserisciImmagine(nomeimm)
        scr.ParagrafoChiudi()

        cont = cont + 1
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Tabella 1." & cont & ": risultati del calcolo per l'Angolo di Resistenza al taglio.")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        'FINE DELLA STAMPA ANGOLO DI RESISTENZA AL TAGLIO Fi
        '#####################################################

        'INIZIO DELLA STAMPA MODULO ELASTICO E
        'Titolo di nuova sezione: E
        scr.TitoloApri(IScrittore.LivelloTitolo.Livello3)
        scr.InserisciTesto("MODULO ELASTICO E")
        scr.TitoloChiudi()

        'Paragrafo 1
        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("Il modulo elastico è stato calcolato con:")
        scr.ParagrafoChiudi()

        'elenco puntato delle metodologie per l'opzione attivata
        scr.ElencoPuntatoApri()


        ' Of the eight modulus methods, Stroud and the Burland-Burbidge flag gs_spt_e_burbur print
        ' a min - max pair; the others print one value.
        If gs_spt_e_stroud Then
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Stroud (1989)")
            scr.ElencoPuntatoChiudiElemento()
        End If

        If gs_spt_e_burbur Then
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Burland e Burbidge (1985)")
            scr.ElencoPuntatoChiudiElemento()
        End If

        If gs_spt_e_jamiol Then
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Jamiolkowski (1988)")
            scr.ElencoPuntatoChiudiElemento()
        End If

        If gs_spt_e_tornag Then
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Tornaghi ()")
            scr.ElencoPuntatoChiudiElemento()
        End If

        If gs_spt_e_schmer Then
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Schmertmann (1978)")
            scr.ElencoPuntatoChiudiElemento()
        End If

        If gs_spt_e_dapoll Then
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("D'Apollonia (1970)")
            scr.ElencoPuntatoChiudiElemento()
        End If

        If gs_spt_e_scmenz Then
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Schultze & Mezembach ()")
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

        'stampa della prima tabella
        scr.TabellaApri(1, 60, IScrittore.Allineamento.Centrato)

        'titolo
        scr.TabellaApriRiga()

        scr.TabellaApriCella(6, IScrittore.Allineamento.Centrato)
        tipo.Resetta()
        tipo.Colore = System.Drawing.Color.Red
        tipo.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("MODULO ELASTICO " & umis_tens_scritta & " - Tabella 1 -", tipo)
        scr.TabellaChiudiCella()

        scr.TabellaApriRiga()

        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        tipo.Resetta()
        tipo.Colore = System.Drawing.Color.Red
        tipo.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("Quota [m]", tipo)
        scr.TabellaChiudiCella()

        If gs_spt_e_stroud Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Stroud", tipo)
            scr.TabellaChiudiCella()
        End If

        If gs_spt_e_burbur Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Burland & Burbridge", tipo)
            scr.TabellaChiudiCella()
        End If

        If gs_spt_e_jamiol Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Jamiolkoski", tipo)
            scr.TabellaChiudiCella()
        End If

        If gs_spt_e_tornag Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Tornaghi", tipo)
            scr.TabellaChiudiCella()
        End If

        If gs_spt_e_schmer Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Schmertmann", tipo)
            scr.TabellaChiudiCella()
        End If

        scr.TabellaChiudiRiga()

        For i = 0 To gs_numris - 1

            scr.TabellaApriRiga()

            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N2}", gs_risz(i)))
            scr.TabellaChiudiCella()

            If gs_spt_e_stroud Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                ' Ranges come from the paired emin and emax arrays, e.g. '40 - 320'.
                scr.InserisciTesto(String.Format("{0:N0} - {1:N0}", gs_risspt_emin_stroud(i), gs_risspt_emax_stroud(i)))
                scr.TabellaChiudiCella()
            End If

            If gs_spt_e_burbur Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto(String.Format("{0:N0} - {1:N0}", gs_risspt_emin_burbur(i), gs_risspt_emax_burbur(i)))
                scr.TabellaChiudiCella()
            End If

            If gs_spt_e_jamiol Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_e_jamiol(i)))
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

        Next i

        scr.TabellaChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        'stampa della seconda tabella

        scr.TabellaApri(1, 60, IScrittore.Allineamento.Centrato)

        'titolo
        scr.TabellaApriRiga()

        scr.TabellaApriCella(5, IScrittore.Allineamento.Centrato)
        tipo.Resetta()
        tipo.Colore = System.Drawing.Color.Red
        tipo.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("MODULO ELASTICO " & umis_tens_scritta & " - Tabella 2 -", tipo)
        scr.TabellaChiudiCella()

        scr.TabellaApriRiga()

        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        tipo.Resetta()
        tipo.Colore = System.Drawing.Color.Red
        tipo.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("Quota [m]", tipo)
        scr.TabellaChiudiCella()

        If gs_spt_e_dapoll Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("D'Apollonia", tipo)
            scr.TabellaChiudiCella()
        End If

        If gs_spt_e_scmenz Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Schultze & Mezembach", tipo)
            scr.TabellaChiudiCella()
        End If


        If gs_spt_e_webb Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Webb", tipo)
            scr.TabellaChiudiCella()
        End If


        ' Only the second modulus table carries the Media column.
        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Media", tipo)
        scr.TabellaChiudiCella()

        scr.TabellaChiudiRiga()

        For i = 0 To gs_numris - 1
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
            scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_e_medio(i)))
            scr.TabellaChiudiCella()

            scr.TabellaChiudiRiga()

        Next i

        scr.TabellaChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        nomeimm = scr.NomeFile(False) & "_imgESPT.jpg"

        SalvaDisegnoSptE(nomeimm, 700, 900)
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        scr.InserisciImmagine(nomeimm)
        scr.ParagrafoChiudi()
        cont = cont + 1
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Tabella 1." & cont & ": risultati del calcolo per il Modulo Elastico.")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        'FINE DELLA STAMPA MODULO ELASTICO E
        '#####################################################

        'INIZIO DELLA STAMPA MODULO DI TAGLIO G
        'Titolo di nuova sezione: G
        scr.TitoloApri(IScrittore.LivelloTitolo.Livello3)
        scr.InserisciTesto("MODULO DI TAGLIO G")
        scr.TitoloChiudi()

        'Paragrafo 1
        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("Il modulo di taglio è stato calcolato con:")
        scr.ParagrafoChiudi()

        'elenco puntato delle metodologie per l'opzione attivata
        scr.ElencoPuntatoApri()


        ' Three shear-modulus methods, each with its own flag, list item and column.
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

        'stampa della tabella 
        scr.TabellaApri(1, 50, IScrittore.Allineamento.Centrato)

        'titolo
        scr.TabellaApriRiga()

        scr.TabellaApriCella(5, IScrittore.Allineamento.Centrato)
        tipo.Resetta()
        tipo.Colore = System.Drawing.Color.Red
        tipo.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("MODULO DI TAGLIO " & umis_tens_scritta, tipo)
        scr.TabellaChiudiCella()

        scr.TabellaApriRiga()

        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        tipo.Resetta()
        tipo.Colore = System.Drawing.Color.Red
        tipo.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("Quota [m]", tipo)
        scr.TabellaChiudiCella()

        If gs_spt_g_othagoto Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Otha & Goto", tipo)
            scr.TabellaChiudiCella()
        End If

        If gs_spt_g_ohsaiwas Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Ohsaki & Iwasaki", tipo)
            scr.TabellaChiudiCella()
        End If

        If gs_spt_g_crespvan Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Crespellani & Vannucchi", tipo)
            scr.TabellaChiudiCella()
        End If

        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Media", tipo)
        scr.TabellaChiudiCella()

        scr.TabellaChiudiRiga()

        For i = 0 To gs_numris - 1
            scr.TabellaApriRiga()

            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N2}", gs_risz(i)))
            scr.TabellaChiudiCella()

            ' Shear moduli are printed as integers from the gs_risspt_g_* arrays.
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
            scr.InserisciTesto(String.Format("{0:N0}", gs_risspt_g_medio(i)))
            scr.TabellaChiudiCella()

            scr.TabellaChiudiRiga()

        Next i

        scr.TabellaChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        nomeimm = scr.NomeFile(False) & "_imgGSPT.jpg"

        SalvaDisegnoSptG(nomeimm, 450, 900)
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        scr.InserisciImmagine(nomeimm)
        scr.ParagrafoChiudi()
        cont = cont + 1
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Tabella 1." & cont & ": risultati del calcolo per il Modulo di Taglio.")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        'FINE DELLA STAMPA MODULO DI TAGLIO G
        '#####################################################

        'si inizia la trattazione delle argille
        'verifica della presenza di argille
        If Not (gs_spt_siargilla(0) Or gs_spt_siargilla(1) Or gs_spt_siargilla(2) _
        Or gs_spt_siargilla(3)) Then
        Else

            'INIZIO DELLA STAMPA COESIONE NON DRENATA Cu
            'Titolo di nuova sezione: Cu
            scr.TitoloApri(IScrittore.LivelloTitolo.Livello3)
            ' The whole cohesion section is written only if at least one Cu correlation set its
            ' gs_spt_siargilla entry, so with no clay layers the section and its caption number
            ' are skipped.
            scr.InserisciTesto("COESIONE NON DRENATA Cu")
            scr.TitoloChiudi()

            'Paragrafo 1
            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("La coesione non drenata è stata calcolata con:")
            scr.ParagrafoChiudi()

            'elenco puntato delle metodologie per l'opzione attivata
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

            If Not (gs_spt_siargilla(0) Or gs_spt_siargilla(1) Or gs_spt_siargilla(2) _
            Or gs_spt_siargilla(3)) Then
            Else

                'stampa della tabella 
                scr.TabellaApri(1, 80, IScrittore.Allineamento.Centrato)

                'titolo
                scr.TabellaApriRiga()

                scr.TabellaApriCella(6, IScrittore.Allineamento.Centrato)
                tipo.Resetta()
                tipo.Colore = System.Drawing.Color.Red
                tipo.Stile = IScrittore.StileTesto.Grassetto
                scr.InserisciTesto("COESIONE NON DRENATA " & umis_tens_scritta, tipo)
                scr.TabellaChiudiCella()

                scr.TabellaApriRiga()

                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                tipo.Resetta()
                tipo.Colore = System.Drawing.Color.Red
                tipo.Stile = IScrittore.StileTesto.Grassetto
                scr.InserisciTesto("Quota [m]", tipo)
                scr.TabellaChiudiCella()

                If gs_spt_cu_terpeck Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto("Terzaghi & Peck", tipo)
                    scr.TabellaChiudiCella()
                End If

                If gs_spt_cu_dm7 Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto("DM - 7", tipo)
                    scr.TabellaChiudiCella()
                End If

                If gs_spt_cu_sanglerat Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto("Sanglerat", tipo)
                    scr.TabellaChiudiCella()
                End If

                If gs_spt_cu_shioifu Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto("Shioi & Fukuni", tipo)
                    scr.TabellaChiudiCella()
                End If

                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("Media", tipo)
                scr.TabellaChiudiCella()

                scr.TabellaChiudiRiga()

                For i = 0 To gs_numris - 1
                    scr.TabellaApriRiga()

                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N2}", gs_risz(i)))
                    scr.TabellaChiudiCella()

                    If gs_spt_cu_terpeck Then
                        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                        ' Cohesion values keep three decimals, unlike the integer columns of the
                        ' other parameters.
                        scr.InserisciTesto(String.Format("{0:N3}", gs_risspt_cu_terpeck(i)))
                        scr.TabellaChiudiCella()
                    End If

                    If gs_spt_cu_dm7 Then
                        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                        scr.InserisciTesto(String.Format("{0:N3}", gs_risspt_cu_dm7(i)))
                        scr.TabellaChiudiCella()
                    End If

                    If gs_spt_cu_sanglerat Then
                        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                        scr.InserisciTesto(String.Format("{0:N3}", gs_risspt_cu_sanglerat(i)))
                        scr.TabellaChiudiCella()
                    End If

                    If gs_spt_cu_shioifu Then
                        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)

                        scr.InserisciTesto(String.Format("{0:N3}", gs_risspt_cu_shioifu(i)))
                        scr.TabellaChiudiCella()
                    End If

                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N3}", gs_risspt_cu_medio(i)))
                    scr.TabellaChiudiCella()

                    scr.TabellaChiudiRiga()
                Next i

                scr.TabellaChiudi()

                scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
                scr.InserisciTesto("")
                scr.ParagrafoChiudi()

                scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
                scr.InserisciTesto("")
                scr.ParagrafoChiudi()

                nomeimm = scr.NomeFile(False) & "_imgCuSPT.jpg"

                SalvaDisegnoSptCu(nomeimm, 500, 900)
                scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
                scr.InserisciImmagine(nomeimm)
                scr.ParagrafoChiudi()
                cont = cont + 1
                scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("Tabella 1." & cont & ": risultati del calcolo per la Coesione non Drenata.")
                scr.ParagrafoChiudi()

                scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
                scr.InserisciTesto("")
                scr.ParagrafoChiudi()

                scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
                scr.InserisciTesto("")
                scr.ParagrafoChiudi()

            End If
            'FINE DELLA STAMPA COESIONE NON DRENATA Cu
            '#####################################################

        End If

        'INIZIO DELLA STAMPA MODULO DI DEFORMAZIONE EDOMETRICO M
        'Titolo di nuova sezione: M
        scr.TitoloApri(IScrittore.LivelloTitolo.Livello3)
        ' The edometric modulus section is always written, with a Media column even when neither
        ' method is on.
        scr.InserisciTesto("MODULO DI DEFORMAZIONE EDOMETRICO M")
        scr.TitoloChiudi()

        'Paragrafo 1
        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("Il modulo di deformazione edometrico è stato calcolato con:")
        scr.ParagrafoChiudi()

        'elenco puntato delle metodologie per l'opzione attivata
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

        'stampa della tabella 
        scr.TabellaApri(1, 40, IScrittore.Allineamento.Centrato)

        'titolo
        scr.TabellaApriRiga()

        scr.TabellaApriCella(4, IScrittore.Allineamento.Centrato)
        tipo.Resetta()
        tipo.Colore = System.Drawing.Color.Red
        tipo.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("MODULO DI DEFORMAZIONE EDOMETRICO " & umis_tens_scritta, tipo)
        scr.TabellaChiudiCella()

        scr.TabellaApriRiga()

        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        tipo.Resetta()
        tipo.Colore = System.Drawing.Color.Red
        tipo.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("Quota [m]", tipo)
        scr.TabellaChiudiCella()

        If gs_spt_m_farrent Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Farrent", tipo)
            scr.TabellaChiudiCella()
        End If

        If gs_spt_m_menzmal Then
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Menzebach e Malcev", tipo)
            scr.TabellaChiudiCella()
        End If

        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Media", tipo)
        scr.TabellaChiudiCella()

        scr.TabellaChiudiRiga()

        For i = 0 To gs_numris - 1
            scr.TabellaApriRiga()

            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N2}", gs_risz(i)))
            scr.TabellaChiudiCella()

            If gs_spt_m_farrent Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                ' Rows print the gs_risspt_m_* arrays as integers.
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

        Next i

        scr.TabellaChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        nomeimm = scr.NomeFile(False) & "_imgMSPT.jpg"

        SalvaDisegnoSptM(nomeimm, 500, 900)
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        scr.InserisciImmagine(nomeimm)
        scr.ParagrafoChiudi()
        cont = cont + 1
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Tabella 1." & cont & ": risultati del calcolo per il Modulo di deformazione Edometrico.")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        'FINE DELLA STAMPA MODULO DI DEFORMAZIONE EDOMETRICO M
        '#####################################################

        'INIZIO DELLA STAMPA MODULO ELASTICO NON DRENATO Eu
        'Titolo di nuova sezione: Eu
        If gs_spt_eu_stroud Then
            ' Written only when gs_spt_eu_stroud is set; the table holds just the elevation and
            ' the Stroud range.
            scr.TitoloApri(IScrittore.LivelloTitolo.Livello3)
            scr.InserisciTesto("MODULO ELASTICO NON DRENATO Eu")
            scr.TitoloChiudi()

            'Paragrafo 1
            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("Il modulo elastico non drenato è stato calcolato con:")
            scr.ParagrafoChiudi()

            'elenco puntato delle metodologie per l'opzione attivata
            scr.ElencoPuntatoApri()

            '-------------
            scr.ElencoPuntatoApriElemento()
            scr.InserisciTesto("Stroud (1989)")
            scr.ElencoPuntatoChiudiElemento()

            'end della tabella elenco puntato
            scr.ElencoPuntatoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            'stampa della tabella 
            scr.TabellaApri(1, 30, IScrittore.Allineamento.Centrato)

            'titolo
            scr.TabellaApriRiga()

            scr.TabellaApriCella(2, IScrittore.Allineamento.Centrato)
            tipo.Resetta()
            tipo.Colore = System.Drawing.Color.Red
            tipo.Stile = IScrittore.StileTesto.Grassetto
            scr.InserisciTesto("MODULO ELASTICO NON DRENATO " & umis_tens_scritta, tipo)
            scr.TabellaChiudiCella()

            scr.TabellaApriRiga()

            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            tipo.Resetta()
            tipo.Colore = System.Drawing.Color.Red
            tipo.Stile = IScrittore.StileTesto.Grassetto
            scr.InserisciTesto("Quota [m]", tipo)
            scr.TabellaChiudiCella()

            If gs_spt_eu_stroud Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("Stroud", tipo)
                scr.TabellaChiudiCella()
            End If

            scr.TabellaChiudiRiga()

            For i = 0 To gs_numris - 1
                scr.TabellaApriRiga()

                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto(String.Format("{0:N2}", gs_risz(i)))
                scr.TabellaChiudiCella()

                If gs_spt_eu_stroud Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    ' Undrained ranges come from the paired eumin and eumax arrays.
                    scr.InserisciTesto(String.Format("{0:N0} - {1:N0}", gs_risspt_eumin_stroud(i), gs_risspt_eumax_stroud(i)))
                    scr.TabellaChiudiCella()
                End If

                scr.TabellaChiudiRiga()

            Next i

            scr.TabellaChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            nomeimm = scr.NomeFile(False) & "_imgEuSPT.jpg"

            SalvaDisegnoSptEu(nomeimm, 300, 900)
            scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
            scr.InserisciImmagine(nomeimm)
            scr.ParagrafoChiudi()
            cont = cont + 1
            scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Tabella 1." & cont & ": risultati del calcolo per il Modulo Elastico non Drenato.")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()
        End If
        'FINE DELLA STAMPA MODULO ELASTICO NON drenato Eu
        '#####################################################

        'INIZIO DELLA STAMPA POTENZIALE DI LIQUEFAZIONE
        'Titolo di nuova sezione: liquefazione
        If gs_liqtok_silit _
        Or gs_liqsee_silit _
        Or gs_liqsid_silit _
        Or gs_liqiwa_silit Then
            ' The section appears if any liquefaction method set its success flag, while the
            ' columns follow the gs_spt_liq_* selection flags.
            scr.TitoloApri(IScrittore.LivelloTitolo.Livello3)
            scr.InserisciTesto("POTENZIALE DI LIQUEFAZIONE")
            scr.TitoloChiudi()

            'Paragrafo 1
            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("Il potenziale di liquefazione è stato calcolato con:")
            scr.ParagrafoChiudi()

            'elenco puntato delle metodologie per l'opzione attivata
            scr.ElencoPuntatoApri()

            If gs_spt_liq_sid Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Seed & Idriss (1982)")
                scr.ElencoPuntatoChiudiElemento()
            End If

            If gs_spt_liq_iwa Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Iwasaki & Al. (1984)")
                scr.ElencoPuntatoChiudiElemento()
            End If

            If gs_spt_liq_see Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Seed & Al. (1985)")
                scr.ElencoPuntatoChiudiElemento()
            End If

            If gs_spt_liq_tok Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Tokimatsu & Yoshimi (1983)")
                scr.ElencoPuntatoChiudiElemento()
            End If

            scr.ElencoPuntatoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            'stampa della tabella 
            scr.TabellaApri(1, 60, IScrittore.Allineamento.Centrato)

            'titolo
            scr.TabellaApriRiga()

            scr.TabellaApriCella(6, IScrittore.Allineamento.Centrato)
            tipo.Resetta()
            tipo.Colore = System.Drawing.Color.Red
            tipo.Stile = IScrittore.StileTesto.Grassetto
            scr.InserisciTesto("POTENZIALE DI LIQUEFAZIONE [-]", tipo)
            scr.TabellaChiudiCella()

            scr.TabellaApriRiga()

            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            tipo.Resetta()
            tipo.Colore = System.Drawing.Color.Red
            tipo.Stile = IScrittore.StileTesto.Grassetto
            scr.InserisciTesto("Quota [m]", tipo)
            scr.TabellaChiudiCella()

            If gs_spt_liq_sid Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("Seed & Idriss", tipo)
                scr.TabellaChiudiCella()
            End If

            If gs_spt_liq_iwa Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("Iwasaki & Al.", tipo)
                scr.TabellaChiudiCella()
            End If

            If gs_spt_liq_see Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("Seed & Al", tipo)
                scr.TabellaChiudiCella()
            End If

            If gs_spt_liq_tok Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("Tokimatsu & Yoshimi", tipo)
                scr.TabellaChiudiCella()
            End If

            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Media", tipo)
            scr.TabellaChiudiCella()


            scr.TabellaChiudiRiga()

            For i = 0 To gs_numris - 1
                scr.TabellaApriRiga()

                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto(String.Format("{0:N2}", gs_risz(i)))
                scr.TabellaChiudiCella()

                If gs_spt_liq_sid Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    ' Factors are printed with two decimals from the gs_liq_fi_* arrays, indexed
                    ' like gs_risz; gs_liq_fi_sid is the array CalcolaLiquefazioneSeedIdr writes
                    ' by index.
                    scr.InserisciTesto(String.Format("{0:N2}", gs_liq_fi_sid(i)))
                    scr.TabellaChiudiCella()
                End If

                If gs_spt_liq_iwa Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N2}", gs_liq_fi_iwa(i)))
                    scr.TabellaChiudiCella()
                End If

                If gs_spt_liq_see Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N2}", gs_liq_fi_see(i)))
                    scr.TabellaChiudiCella()
                End If

                If gs_spt_liq_tok Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    scr.InserisciTesto(String.Format("{0:N2}", gs_liq_fi_tok(i)))
                    scr.TabellaChiudiCella()
                End If

                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto(String.Format("{0:N2}", gs_liq_fi_med(i)))
                scr.TabellaChiudiCella()


                scr.TabellaChiudiRiga()

            Next i

            scr.TabellaChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            nomeimm = scr.NomeFile(False) & "_imgLiqSPT.jpg"

            SalvaDisegnoSptLiq(nomeimm, 600, 900)
            scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
            scr.InserisciImmagine(nomeimm)
            scr.ParagrafoChiudi()
            cont = cont + 1
            scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Tabella 1." & cont & ": risultati del calcolo per il Potenziale di Liquefazione.")
            scr.ParagrafoChiudi()

        End If
        'FINE DELLA STAMPA POTENZIALE DI LIQUEFAZIONE
        '#####################################################

        'INIZIO DELLA STAMPA VELOCITA' DELLE ONDE DI TAGLIO Vs
        'Titolo di nuova sezione: Vs
        If gs_spt_vs_ohtgot Or gs_spt_vs_yosmot Then
            scr.TitoloApri(IScrittore.LivelloTitolo.Livello3)
            scr.InserisciTesto("VELOCITA' ONDE DI TAGLIO Vs")
            scr.TitoloChiudi()

            'Paragrafo 1
            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("La velocità delle onde di taglio è stata calcolata con:")
            scr.ParagrafoChiudi()

            'elenco puntato delle metodologie per l'opzione attivata
            scr.ElencoPuntatoApri()
            'tenere traccia di quante destazioni sono compilate per gestire 
            'le dimensioni della tabella
            item1 = 1
            ' item1 starts at 1 for the elevation column, gains one per enabled method and one
            ' more for Media, so it ends equal to the column count; with both methods on it is 4.
            If gs_spt_vs_ohtgot Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Ohta & Goto (1978)")
                scr.ElencoPuntatoChiudiElemento()
                item1 = item1 + 1
            End If
            If gs_spt_vs_yosmot Then
                scr.ElencoPuntatoApriElemento()
                scr.InserisciTesto("Yoshida & Motonori (1988)")
                scr.ElencoPuntatoChiudiElemento()
                item1 = item1 + 1
            End If
            item1 = item1 + 1
            scr.ElencoPuntatoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            'stampa della tabella 
            scr.TabellaApri(1, 50, IScrittore.Allineamento.Centrato)

            'titolo
            scr.TabellaApriRiga()

            ' The title cell is opened with item1, the column count computed above.
            scr.TabellaApriCella(item1, IScrittore.Allineamento.Centrato)
            tipo.Resetta()
            tipo.Colore = System.Drawing.Color.Red
            tipo.Stile = IScrittore.StileTesto.Grassetto
            scr.InserisciTesto("VELOCITA' ONDE DI TAGLIO [m/s]", tipo)
            scr.TabellaChiudiCella()

            scr.TabellaApriRiga()

            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            tipo.Resetta()
            tipo.Colore = System.Drawing.Color.Red
            tipo.Stile = IScrittore.StileTesto.Grassetto
            scr.InserisciTesto("Quota [m]", tipo)
            scr.TabellaChiudiCella()

            If gs_spt_vs_ohtgot Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("Ohta & Goto", tipo)
                scr.TabellaChiudiCella()
            End If

            If gs_spt_vs_yosmot Then
                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto("Yoshida & Motonori", tipo)
                scr.TabellaChiudiCella()
            End If
            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Media", tipo)
            scr.TabellaChiudiCella()

            scr.TabellaChiudiRiga()

            For i = 0 To gs_numris - 1

                scr.TabellaApriRiga()

                scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                scr.InserisciTesto(String.Format("{0:N2}", gs_risz(i)))
                scr.TabellaChiudiCella()

                If gs_spt_vs_ohtgot Then
                    scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
                    ' Velocities keep two decimals, like the liquefaction factors.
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

            Next i

            scr.TabellaChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            nomeimm = scr.NomeFile(False) & "_imgVsSPT.jpg"

            SalvaDisegnoSptVs2(nomeimm, 500, 900)
            scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
            scr.InserisciImmagine(nomeimm)
            scr.ParagrafoChiudi()
            cont = cont + 1
            scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto("Tabella 1." & cont & ": risultati del calcolo per la velocità delle onde di taglio.")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

            scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
            scr.InserisciTesto("")
            scr.ParagrafoChiudi()

        End If
        'FINE DELLA STAMPA VELOCITA' DELLE ONDE DI TAGLIO Vs
        '#####################################################

        'INIZIO DELLA STAMPA VALUTAZIONE DELL'ADDENSAMENTO
        'Titolo di nuova sezione: addensamento
        scr.TitoloApri(IScrittore.LivelloTitolo.Livello3)
        scr.InserisciTesto("VALUTAZIONE GRADO DI ADDENSAMENTO")
        scr.TitoloChiudi()

        'Paragrafo 1
        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("Il grado di addensamento è valutato secondo le raccomandazione A.G.I. del 1977.")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        scr.ParagrafoApri(IScrittore.Allineamento.Giustificato)
        scr.InserisciTesto("")
        scr.ParagrafoChiudi()

        ' ValutaAddensamento fills gs_risspt_addens just before the table that prints it, so this
        ' table does not depend on earlier calculations.
        ValutaAddensamento()

        'stampa della tabella 
        scr.TabellaApri(1, 25, IScrittore.Allineamento.Centrato)

        'titolo
        scr.TabellaApriRiga()

        scr.TabellaApriCella(2, IScrittore.Allineamento.Centrato)
        tipo.Resetta()
        tipo.Colore = System.Drawing.Color.Red
        tipo.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("VALUTAZIONE GRADO DI ADDENSAMENTO", tipo)
        scr.TabellaChiudiCella()

        scr.TabellaApriRiga()

        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        tipo.Resetta()
        tipo.Colore = System.Drawing.Color.Red
        tipo.Stile = IScrittore.StileTesto.Grassetto
        scr.InserisciTesto("Quota [m]", tipo)
        scr.TabellaChiudiCella()

        scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
        scr.InserisciTesto("Raccomandazioni A.G.I.", tipo)
        scr.TabellaChiudiCella()

        scr.TabellaChiudiRiga()

        For i = 0 To gs_numris - 1
            scr.TabellaApriRiga()

            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            scr.InserisciTesto(String.Format("{0:N2}", gs_risz(i)))
            scr.TabellaChiudiCella()

            scr.TabellaApriCella(IScrittore.Allineamento.Centrato)
            ' Each row prints the class text chosen for that result elevation, or 'Non valutata'.
            scr.InserisciTesto(gs_risspt_addens(i))
            scr.TabellaChiudiCella()

            scr.TabellaChiudiRiga()
        Next i

        scr.TabellaChiudi()

        ' Closes the document opened by RelazioneApri; nothing may be written after this call.
        scr.RelazioneChiudi()

        'FINE DELLA STAMPA DEL DOCUMENTO

    End Sub

End Module
