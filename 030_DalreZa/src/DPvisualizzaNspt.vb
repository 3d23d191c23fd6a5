''' <summary>
''' Window that lists, for each point, its depth, its blow count and an Nspt value derived from that
''' count. On Load the table is filled once with b_eventoff raised. AggiornaTabella sizes the grid
''' from gs_numdp, reads depths and counts from gs_zdp and gs_ndp, and asks TrovaNsptdaNdp for each
''' Nspt. TrovaNsptdaNdp chooses a conversion rule from gs_pundp, from the lithology of the layer at
''' the given depth and, for user settings, from the gs_dp_* globals. A failed conversion is caught
''' for its own row, shown as 0 on a red row header, and does not stop the remaining rows.
''' </summary>
Public Class DPvisualizzaNspt

    ''' <summary>
    ''' Raised only for the duration of the table fill done in the Load handler.
    ''' </summary>
    Dim b_eventoff As Boolean

    Private Sub DPvisualizzaNspt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        b_eventoff = True
        Call AggiornaTabella()
        b_eventoff = False
    End Sub

    Private Sub AggiornaTabella()
        Dim i As Integer
        ' The grid is resized and its columns reconfigured only when it is not already gs_numdp
        ' rows by 3 columns; otherwise the existing layout is kept and only the cell values below
        ' are rewritten. GriImposta must run before the column settings, which address columns 0
        ' to 2 of the new layout.
        If (gri_spt.GriNumRig <> gs_numdp Or gri_spt.GriNumCol <> 3) Then
            gri_spt.GriTitoloRigAlt = 24
            gri_spt.GriTitoloColLar = 21

            gri_spt.GriImposta(gs_numdp, 3, False)

            '-Z
            gri_spt.GriTitoloColonne(0).Larghezza = 69
            ' The header background is opaque (alpha 255), and the same colour is used for every
            ' column header and row header.
            gri_spt.GriTitoloColonne(0).ColSfondo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer))
            gri_spt.GriTitoloColonne(0).Titolo = "Z"
            gri_spt.GriTitoloColonne(0).Descrizione = "|Profondità sondaggio|"
            gri_spt.GriTitoloColonne(0).TipoDato = MideVan.CtrGriStringhe.TabTipoDato.Numero
            ' Only the depth column is tied to a physical quantity, so its display follows the
            ' length unit index taken from g_dp; the other two columns are unitless counts.
            gri_spt.GriTitoloColonne(0).TipoDatoGrandezza = MideVan.UMisGrandezza.Lunghezza
            gri_spt.GriTitoloColonne(0).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(MideVan.UMisConvenzioni.Tipologia.LUNGHEZZE)
            ' Displayed values are truncated rather than rounded: 2 decimals here, 0 for Ndp and 1
            ' for Nspt.
            gri_spt.GriTitoloColonne(0).TipoDatoOpzioniNumero.Arrotondamento = MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.ArrTroncaStampa
            gri_spt.GriTitoloColonne(0).TipoDatoOpzioniNumero.Decimali = 2

            '-Ndp
            gri_spt.GriTitoloColonne(1).Larghezza = 69
            gri_spt.GriTitoloColonne(1).ColSfondo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer))
            gri_spt.GriTitoloColonne(1).Titolo = "Ndp"
            gri_spt.GriTitoloColonne(1).Descrizione = "|Numero di colpi|"
            gri_spt.GriTitoloColonne(1).TipoDato = MideVan.CtrGriStringhe.TabTipoDato.Numero
            gri_spt.GriTitoloColonne(1).TipoDatoGrandezza = MideVan.UMisGrandezza.Nessuna
            gri_spt.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.ArrTroncaStampa
            gri_spt.GriTitoloColonne(1).TipoDatoOpzioniNumero.Decimali = 0

            '-Nspt
            gri_spt.GriTitoloColonne(2).Larghezza = 69
            gri_spt.GriTitoloColonne(2).ColSfondo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer))
            gri_spt.GriTitoloColonne(2).Titolo = "Nspt"
            gri_spt.GriTitoloColonne(2).Descrizione = "|Nspt corrispondente|"
            gri_spt.GriTitoloColonne(2).TipoDato = MideVan.CtrGriStringhe.TabTipoDato.Numero
            gri_spt.GriTitoloColonne(2).TipoDatoGrandezza = MideVan.UMisGrandezza.Nessuna
            gri_spt.GriTitoloColonne(2).TipoDatoOpzioniNumero.Arrotondamento = MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.ArrTroncaStampa
            gri_spt.GriTitoloColonne(2).TipoDatoOpzioniNumero.Decimali = 1
        End If

        ' Assumes gs_zdp and gs_ndp hold at least gs_numdp entries. Row titles are 1-based, so
        ' index 0 shows as 1 and "Punto 1".
        For i = 0 To gs_numdp - 1
            gri_spt.GriTitoloRighe(i).ColSfondo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer))
            gri_spt.GriTitoloRighe(i).Titolo = CStr(i + 1)
            gri_spt.GriTitoloRighe(i).Descrizione = "Punto " & CStr(i + 1)
            ' The grid gets 100 times gs_zdp(i), while TrovaNsptdaNdp below receives the unscaled
            ' gs_zdp(i).
            gri_spt.GriValoreNumero(i, 0) = gs_zdp(i) * 100
            gri_spt.GriValoreNumero(i, 1) = gs_ndp(i)
            Try
                gri_spt.GriValoreNumero(i, 2) = TrovaNsptdaNdp(gs_zdp(i))
            Catch ex As Exception
                gri_spt.GriValoreNumero(i, 2) = 0
                gri_spt.GriTitoloRighe(i).ColSfondo = System.Drawing.Color.Red
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Returns 0 when gs_pundp matches none of the four rule sets. Each branch finds the layer at z
    ''' with StratoQuota, uses ndp after CalcNdpQuota(z, ndp, nstrndp), and classifies the layer
    ''' with RetinoClassificazione2, except the user rule's non-lithology modes.
    ''' </summary>
    Public Function TrovaNsptdaNdp(ByVal z As Double) As Double
        '*********************************************
        'INPUT
        'z = Quota
        'OUTPUT
        'Valore dell'Nspt
        '*********************************************
        Dim coeff As Double, nstr As Integer, nspt As Double = 0, rin As Litologia
        Dim nstrndp As Integer, ndp As Integer, rsi As Double

        If gs_pundp = TipoDP.dpsh Or gs_pundp = TipoDP.meardi Then
            nstr = StratoQuota(z)
            Call CalcNdpQuota(z, ndp, nstrndp)
            rin = RetinoClassificazione2(gs_punret(nstr))
            ' The coefficient depends on the lithology class: gravels 1.75, sands and sandy
            ' mixtures 2.4, silts and clays 3.4. Any other class throws, which AggiornaTabella
            ' turns into a red row.
            If rin = Litologia.Ghiaia Or rin = Litologia.Ghiaietto Or rin = Litologia.SabbiaGhiaia Then
                coeff = 1.75
            ElseIf rin = Litologia.SabbiaFine Or rin = Litologia.SabbiaGrossa Or rin = Litologia.SabbiaMedia Or rin = Litologia.ArgillaSabbiosa Or rin = Litologia.LimoSabbioso Or rin = Litologia.SabbiaArgillosa Or rin = Litologia.SabbiaConFinePlastico Or rin = Litologia.SabbiaLimosa Then
                coeff = 2.4
            ElseIf rin = Litologia.ArgillaAltPl Or rin = Litologia.LimoArgilloso Or rin = Litologia.ArgillaLimosa Or rin = Litologia.Limo Or rin = Litologia.ArgillaBasPl Or rin = Litologia.ArgillaMarnosa Or rin = Litologia.Argilliti Or rin = Litologia.ArgillaMedPl Then
                coeff = 3.4
            Else
                Throw New Exception("Nessuna correlazione disponibile per la litologia alla quota: " & CStr(z) & " m")
            End If
            If gs_pundp = TipoDP.dpsh Then
                rsi = ndp * 60 / gs_erdpsh
                ' Example: ndp 10 in SabbiaMedia gives 10 * 2.4 = 24.
                nspt = ndp * coeff
            ElseIf gs_pundp = TipoDP.meardi Then
                rsi = ndp * 60 / gs_ermeardi
                ' Uses the same coefficients scaled by 0.58; for example, ndp 10 in Ghiaia gives
                ' 10 * 1.75 * 0.58 = 10.15.
                nspt = ndp * coeff * 0.58
            End If
        ElseIf gs_pundp = TipoDP.medleg Then
            nstr = StratoQuota(z)
            Call CalcNdpQuota(z, ndp, nstrndp)
            rin = RetinoClassificazione2(gs_punret(nstr))
            ' Here the coefficient divides ndp and is chosen from ndp ranges. Outside 8 to 30 for
            ' the granular list, outside 8 to 18 for the fine list, or for lithologies in neither
            ' list (such as LimoSabbioso or Argilliti), coeff is 0 and the result is 0 instead of
            ' a division by zero.
            If rin = Litologia.Ghiaia Or rin = Litologia.Ghiaietto Or rin = Litologia.SabbiaFine Or rin = Litologia.SabbiaGhiaia Or rin = Litologia.SabbiaGrossa Or rin = Litologia.SabbiaMedia Or rin = Litologia.ArgillaSabbiosa Or rin = Litologia.SabbiaConFinePlastico Then
                If ndp >= 8 And ndp < 15 Then
                    coeff = 0.97
                ElseIf ndp >= 15 And ndp <= 30 Then
                    coeff = 1.1
                Else
                    coeff = 0
                End If
            ElseIf rin = Litologia.ArgillaAltPl Or rin = Litologia.ArgillaBasPl Or rin = Litologia.Limo Or rin = Litologia.ArgillaMarnosa Or rin = Litologia.ArgillaMedPl Or rin = Litologia.LimoArgilloso Or rin = Litologia.ArgillaLimosa Or rin = Litologia.SabbiaArgillosa Then
                If ndp >= 8 And ndp < 14 Then
                    coeff = 0.75
                ElseIf ndp >= 14 And ndp <= 18 Then
                    coeff = 0.9
                Else
                    coeff = 0
                End If
            Else
                coeff = 0
            End If

            If coeff <> 0 Then
                ' Example: ndp 20 in Ghiaia gives coeff 1.1 and 20 / 1.1 ≈ 18.18; ndp 12 in Limo
                ' gives 12 / 0.75 = 16.
                nspt = ndp / coeff
            Else
                nspt = 0
            End If
        ElseIf gs_pundp = TipoDP.utente Then
            nstr = StratoQuota(z)
            Call CalcNdpQuota(z, ndp, nstrndp)

            '-Parametro 1
            If gs_dp_coeff = 0 Then
                'Coeff medio
                rin = RetinoClassificazione2(gs_punret(nstr))
                ' With gs_dp_coeff 0, the user coefficient for the lithology class is used. Unlike
                ' the dpsh and meardi rules, an unmatched class gives coeff 0, and so Nspt 0,
                ' rather than an exception.
                If rin = Litologia.Ghiaia Or rin = Litologia.Ghiaietto Or rin = Litologia.SabbiaGhiaia Then
                    coeff = gs_dp_coef_ghiaie
                ElseIf rin = Litologia.SabbiaFine Or rin = Litologia.SabbiaGrossa Or rin = Litologia.SabbiaMedia Or rin = Litologia.ArgillaSabbiosa Or rin = Litologia.LimoSabbioso Or rin = Litologia.SabbiaArgillosa Or rin = Litologia.SabbiaConFinePlastico Or rin = Litologia.SabbiaLimosa Then
                    coeff = gs_dp_coef_sabbie
                ElseIf rin = Litologia.ArgillaAltPl Or rin = Litologia.LimoArgilloso Or rin = Litologia.ArgillaLimosa Or rin = Litologia.Limo Or rin = Litologia.ArgillaBasPl Or rin = Litologia.ArgillaMarnosa Or rin = Litologia.Argilliti Or rin = Litologia.ArgillaMedPl Then
                    coeff = gs_dp_coef_limarg
                Else
                    coeff = 0
                End If
            ElseIf gs_dp_coeff = 1 Then
                'Coeff dinamico
                Dim MVd As Double, affm As Double
                ' With gs_dp_coeff 1, the quotient gs_dp_pesmag * gs_dp_caduta / (gs_dp_areaba *
                ' gs_dp_passo) is divided by 7.93; for example, a quotient of 15.86 gives coeff 2.
                ' A zero area or step yields a non-finite Double rather than an exception.
                MVd = gs_dp_pesmag * gs_dp_caduta / (gs_dp_areaba * gs_dp_passo)
                affm = 7.93
                coeff = MVd / affm
            ElseIf gs_dp_coeff = 2 Then
                'Coeff immesso
                coeff = gs_dp_coef_tutti
            End If

            ' A gs_dp_coeff other than 0, 1 or 2 leaves coeff at its default 0, so Nspt is 0.
            nspt = ndp * coeff
        End If
        Return nspt

    End Function

    ''' <summary>
    ''' Closes the form and does nothing else.
    ''' </summary>
    Private Sub Esci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Esci.Click
        Me.Close()
    End Sub

End Class
