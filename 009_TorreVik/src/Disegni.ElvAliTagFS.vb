' Draws one load case's per-elevation values from RIS_sol_Ali_Tag_FS into a CAD drawing as a
' filled curve on a labelled panel, topped by a pass/fail banner. The routine first registers
' hatch, line and text styles on dis. It then asks RisultatiPerCaso for the overall result and for
' the left and right ends of the value range, which set the horizontal scale. Each elevation
' station becomes a curve point, a segment back to a vertical baseline and a coloured label, and
' the collected points are filled as one polygon. Shared module state such as global parameters,
' RIS_quo_elv, RIS_num_elv, the opz_ sizes and tmp_dis_grad is read here but never assigned.
Imports System.Math
Imports System.Drawing.Drawing2D
Imports MideVan

Namespace TorreVik
Partial Module Disegni
#Region "Disegni verifiche Globali"

    Public Sub DisegnaSollecitazioni_elv_ali_Tag_FS(ByVal dis As ICadDisegno,
                                                    ByVal ccas As Integer,
                                                    ByVal Xp As Double,
                                                    ByVal lc As String,
                                                    Optional ByVal rel As Boolean = False)

        ' colPos drives the fill of the curve area and of the banner background; colNeg is used
        ' only for the banner border.
        Dim colPos As Color = g_dp.ParGlo(0).ParColor(23)
        Dim colNeg As Color = g_dp.ParGlo(0).ParColor(24)

        Dim scasdx As Double, scassx As Double

        Dim ris As RisultatoVerificaMuro

        Dim scf As Double

        Dim stilRet As CadStileRetino = dis.Stili.AggiungiStileRetino(False)
        stilRet.UsaRiempimento = True
        ' tmp_dis_grad picks either a flat half-transparent fill or a horizontal gradient fading
        ' from full to 10% alpha for the area under the curve.
        If tmp_dis_grad = False Then
            stilRet.Riempimento.Tipo = CadDatiTinta.TipoRetino.ColoreSolido
            stilRet.Riempimento.Colore = Col.MoltiplicaAlpha(colPos, 0.5)
        Else
            stilRet.Riempimento.Tipo = CadDatiTinta.TipoRetino.GradienteLineare
            stilRet.Riempimento.GradLinColore0 = Col.MoltiplicaAlpha(colPos, 1)
            stilRet.Riempimento.GradLinColore1 = Col.MoltiplicaAlpha(colPos, 0.1)
            stilRet.Riempimento.GradLinAngolo = 0
        End If

        Dim stilRet1 As CadStileRetino
        Dim stilRett1 As CadStileTratto

        Dim stesp1 As New CadStileTesto

        ' rel chooses which global text size the three label styles use; they differ only in
        ' background: pink for values at or below 1, light green above 1, light gray when there is
        ' no overall result.
        If rel Then
            stesp1 = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLung), "Arial", True)
        Else
            stesp1 = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLarg), "Arial", True)
        End If
        stesp1.UsaSfondo = True
        stesp1.UsaBordo = True
        stesp1.TrattoBordo.Spessore = 0.01
        stesp1.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.ColoreSolido
        stesp1.RiempimentoBordo.Colore = Color.Black
        stesp1.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.ColoreSolido
        stesp1.RiempimentoSfondo.Colore = Color.FromArgb(255, 255, 155, 155)

        Dim stesp3 As CadStileTesto

        Dim stesp21 As New CadStileTesto

        If rel Then
            stesp21 = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLung), "Arial", True)
        Else
            stesp21 = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLarg), "Arial", True)
        End If
        stesp21.UsaSfondo = True
        stesp21.UsaBordo = True
        stesp21.TrattoBordo.Spessore = 0.01
        stesp21.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.ColoreSolido
        stesp21.RiempimentoBordo.Colore = Color.Black
        stesp21.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.ColoreSolido
        stesp21.RiempimentoSfondo.Colore = Color.LightGreen

        Dim stesp2 As New CadStileTesto

        If rel Then
            stesp2 = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLung), "Arial", True)
        Else
            stesp2 = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLarg), "Arial", True)
        End If
        stesp2.UsaSfondo = True
        stesp2.UsaBordo = True
        stesp2.TrattoBordo.Spessore = 0.01
        stesp2.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.ColoreSolido
        stesp2.RiempimentoBordo.Colore = Color.Black
        stesp2.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.ColoreSolido
        stesp2.RiempimentoSfondo.Colore = Color.LightGray


        ' Banner style with fixed size 1; its border ends up colNeg because that assignment comes
        ' last, and its background follows tmp_dis_grad with a vertical gradient to white.
        stesp3 = dis.Stili.AggiungiStileTesto(1, "Arial", True)
        stesp3.UsaSfondo = True
        stesp3.UsaBordo = True
        stesp3.TrattoBordo.Spessore = 0.01
        stesp3.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.ColoreSolido
        stesp3.RiempimentoBordo.Colore = Color.Black
        stesp3.RiempimentoBordo.Colore = colNeg
        If tmp_dis_grad = False Then
            stesp3.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.ColoreSolido
            stesp3.RiempimentoSfondo.Colore = Col.MoltiplicaAlpha(colPos, 0.5)
        Else
            stesp3.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.GradienteLineare
            stesp3.RiempimentoSfondo.GradLinColore0 = Col.MoltiplicaAlpha(colPos, 1)
            stesp3.RiempimentoSfondo.GradLinColore1 = Color.White
            stesp3.RiempimentoSfondo.GradLinAngolo = 90.0
        End If

        stilRett1 = dis.Stili.AggiungiStileTratto(0.01, True)
        stilRett1.Riempimento.Tipo = CadDatiTinta.TipoRetino.ColoreSolido
        stilRett1.Riempimento.Colore = Color.DarkGray
        stilRett1.UsaRiempimento = True

        ' ris selects the label colours and banner text; scassx and scasdx are then used as the
        ' left and right ends of the plotted value range.
        ris = RisultatiPerCaso(TipoVerificaMuro.AliCAPTaglio, ccas, -1, scassx, scasdx)

        scf = 1.0

        ' scf maps values to drawing units so that the range spans opz_larg_grafici; e.g. width
        ' 100 and range -2 to 3 give scf 20. An empty or inverted range keeps scf at 1, avoiding a
        ' division by zero or a mirrored plot.
        If scasdx - scassx > 0 Then
            scf = opz_larg_grafici / (scasdx - scassx)
        End If

        ' Left edge of the diagram; with scf set, a value equal to scasdx lands exactly at Xp.
        Dim ptX As Double = Xp - opz_larg_grafici

        Dim tpar As Double
        Dim pPoli As New G2dPoligono

        ' tpar is the baseline value: 1 when the range contains it, otherwise the nearer range
        ' end, so the baseline stays within the plotted range. E.g. range 1.5 to 4 gives tpar 1.5,
        ' drawn at ptX.
        tpar = 1.0

        If (scasdx > 1 And scassx > 1) Then
            tpar = scassx
        ElseIf (scasdx < 1 And scassx < 1) Then
            tpar = scasdx
        End If

        'inizializzazione e disegno poligoni

        stilRet1 = dis.Stili.AggiungiStileRetino(False)
        stilRet1.UsaRiempimento = True
        stilRet1.Riempimento.Tipo = CadDatiTinta.TipoRetino.ColoreSolido
        stilRet1.Riempimento.Colore = Col.MoltiplicaAlpha(Color.WhiteSmoke, 0.8)


        ' The panel starts half the chart spacing left of ptX, is 150 units wide, and runs from 10
        ' above the first elevation to 10 below station RIS_num_elv-2, the last one drawn.
        Dim pRiq0 As New G2dPunto(ptX - opz_dist_grafici * 0.5, RIS_quo_elv(0) + 10)
        Dim pRiq2 As New G2dPunto(pRiq0.x + 150.0, RIS_quo_elv(RIS_num_elv - 2) - 10)

        Dim poliS As G2dPoligono
        poliS = New G2dPoligono(5)
        poliS.Vertice(0) = pRiq0
        poliS.Vertice(1) = New G2dPunto(pRiq2.x, pRiq0.y)
        poliS.Vertice(2) = pRiq2
        poliS.Vertice(3) = New G2dPunto(pRiq0.x, pRiq2.y)
        ' Repeating the first vertex closes the outline.
        poliS.Vertice(4) = poliS.Vertice(0)

        dis.AggiungiPoligono(poliS, "", Color.Red, stilRett1.Indice, stilRet1.Indice)

        Dim ieta_elv As Double
        Dim it As Integer
        Dim psol, psot As G2dPunto

        ' Stations run from 0 to RIS_num_elv-2; psol is the baseline point at the station's
        ' elevation.
        For it = 0 To RIS_num_elv - 2

            psol = New G2dPunto(ptX + (tpar - scassx) * scf, RIS_quo_elv(it))

            ' The first station does not plot its own value: it takes scasdx or scassx depending
            ' on the sign of the value at index 1.
            If it = 0 Then

                If RIS_sol_Ali_Tag_FS(1, ccas) >= 0 Then
                    ieta_elv = scasdx
                Else
                    ieta_elv = scassx
                End If

            Else

                ' Other values are clipped to ±100 so that an extreme value cannot stretch the
                ' curve far off the panel; 250 becomes 100.
                If RIS_sol_Ali_Tag_FS(it, ccas) > 100.0 Then
                    ieta_elv = 100.0
                ElseIf RIS_sol_Ali_Tag_FS(it, ccas) < -100 Then
                    ieta_elv = -100
                Else
                    ieta_elv = RIS_sol_Ali_Tag_FS(it, ccas)
                End If


            End If


            psot = New G2dPunto(ptX + (ieta_elv - scassx) * scf, RIS_quo_elv(it))

            ' The polygon opens and closes on the baseline, so its fill covers the area between
            ' baseline and curve.
            If it = 0 Then pPoli.Aggiungi(psol)
            pPoli.Aggiungi(psot)

            If it = RIS_num_elv - 2 Then pPoli.Aggiungi(psol)

            dis.AggiungiSegmento(psol, psot, "", Color.FromArgb(255, 255, 180, 20), stilRett1.Indice)

            ' Inside this loop the upper bound always holds, so every station except the first
            ' gets a label, showing the clipped value rounded to one decimal.
            If it < RIS_num_elv - 1 And it > 0 Then
                ' With no overall result labels are gray; otherwise the unclipped value decides:
                ' above 1 gives a green label to the right, otherwise a pink label placed to the
                ' left of the point.
                If ris = RisultatoVerificaMuro.Nessuno Then

                    dis.AggiungiTesto(psot.Traslato(5, 0), Math.Round(ieta_elv, 1).ToString, 0.0, New G2d.Allineamento(1, 0), , Color.Black, stesp2.Indice)

                ElseIf RIS_sol_Ali_Tag_FS(it, ccas) > 1.0 Then

                    dis.AggiungiTesto(psot.Traslato(5, 0), Math.Round(ieta_elv, 1).ToString, 0.0, New G2d.Allineamento(1, 0), , Color.Black, stesp21.Indice)


                Else
                    dis.AggiungiTesto(psot.Traslato(-5, 0), Math.Round(ieta_elv, 1).ToString, 0.0, New G2d.Allineamento(-1, 0), , Color.Black, stesp1.Indice)
                End If

            End If

        Next

        ' Filled only after the loop, once all points are collected, using the fill chosen from
        ' tmp_dis_grad.
        dis.AggiungiPoligono(pPoli, "", Color.FromArgb(255, 255, 180, 20), stilRett1.Indice, stilRet.Indice)

        'Disegno del banner

        Select Case ris
            ' lin_txt_ picks the Italian or English banner text according to lc; the marker at
            ' 10,15 inside the panel is a black ring of radius 8 around a radius-7 dot coloured
            ' green, red or gray for passed, failed or no result.
            Case RisultatoVerificaMuro.Superata

                dis.AggiungiCasellaTesto(pRiq0, pRiq2.x - pRiq0.x, 30, lin_txt_("- FS ali pref.- [taglio]" & vbCrLf & " Verificato", "- SF flange - [shear]" & vbCrLf & " Satisfactory", lc), 0, New G2d.Allineamento(0, 0), Cad.MCAdattamento.Verticale_Adatta, G2d.MarginiRett.Uguali(2), "", Color.Black, stesp3.Indice)
                dis.AggiungiCerchio(pRiq0.Traslato(10, 15), 8, "", Color.Black, 0, 0)
                dis.AggiungiCerchio(pRiq0.Traslato(10, 15), 7, "", Color.LightGreen, 0, 0)
            Case RisultatoVerificaMuro.NonSuperata

                dis.AggiungiCasellaTesto(pRiq0, pRiq2.x - pRiq0.x, 30, lin_txt_("- FS ali pref.- [taglio]" & vbCrLf & " NON Verificato", "- SF flange - [shear]" & vbCrLf & " Failure", lc), 0, New G2d.Allineamento(0, 0), Cad.MCAdattamento.Verticale_Adatta, G2d.MarginiRett.Uguali(2), "", Color.Black, stesp3.Indice)
                dis.AggiungiCerchio(pRiq0.Traslato(10, 15), 8, "", Color.Black, 0, 0)
                dis.AggiungiCerchio(pRiq0.Traslato(10, 15), 7, "", Color.Red, 0, 0)
            Case Else

                dis.AggiungiCasellaTesto(pRiq0, pRiq2.x - pRiq0.x, 30, lin_txt_("- FS ali pref.- [taglio]" & vbCrLf & "- - -", "- SF flange - [shear]" & vbCrLf & "- - -", lc), 0, New G2d.Allineamento(0, 0), Cad.MCAdattamento.Verticale_Adatta, G2d.MarginiRett.Uguali(2), "", Color.Black, stesp3.Indice)
                dis.AggiungiCerchio(pRiq0.Traslato(10, 15), 8, "", Color.Black, 0, 0)
                dis.AggiungiCerchio(pRiq0.Traslato(10, 15), 7, "", Color.LightGray, 0, 0)
        End Select


    End Sub

#End Region

End Module
End Namespace
