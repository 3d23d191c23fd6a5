' Routes the main form's menu and toolbar clicks to modal dialogs for parameters, processing,
' models, per-quantity charts and summaries. Most handlers choose what to open from the shared
' value gs_punpro, and in the dp case also from gs_pundp; the OCR handler also reads gs_punstru.
' Each handler creates a fresh dialog and shows it with ShowDialog(Me), so the main form owns the
' dialog and stays blocked until it closes. A menu that does not match the current gs_punpro shows
' a message box instead, and dp subtypes dpsh, meardi, medleg and utente reuse the spt forms. The
' handlers only read these globals and never change them.
Imports System.Drawing.Drawing2D
Imports IS_MideVanBase
Imports IS_Esterni
Imports IS_MideVanCond03
Imports IS_Geotecnica

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Bound to both the menu item and the tsb_parametri toolbar button through its Handles list,
    ''' so the two entry points always behave the same. It picks the parameter dialog from
    ''' gs_punpro; a value other than spt, dp or cpt matches no branch, and nothing opens.
    ''' </summary>
    Private Sub SceltaParametriToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SceltaParametriToolStripMenuItem.Click, tsb_parametri.Click

        ' spt and the four dp subtypes below open the same SPTparametri form, so a change to that
        ' form affects both test types.
        If gs_punpro = TipoProva.spt Then
            Dim ofrmSpt As New SPTparametri
            Call ofrmSpt.ShowDialog(Me)

        ElseIf gs_punpro = TipoProva.dp Then
            ' Only these four TipoDP values lead to a parameter dialog. For example, gs_pundp =
            ' meardi opens SPTparametri, while any other subtype gets the notice below. VB's Or
            ' evaluates all four comparisons, which has no effect here because they have no side
            ' effects.
            If gs_pundp = TipoDP.dpsh Or gs_pundp = TipoDP.meardi Or gs_pundp = TipoDP.medleg Or gs_pundp = TipoDP.utente Then
                Dim ofrmDp As New SPTparametri
                Call ofrmDp.ShowDialog(Me)
            Else
                ' This notice uses the Information icon, whereas the result menus below use
                ' Exclamation when the test type does not match.
                MessageBox.Show("Scelta non disponibile", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        ElseIf gs_punpro = TipoProva.cpt Then
            ' The variable is named ofrmDp as in the dp branch, but this branch opens the cpt
            ' parameter form, CPTparametri.
            Dim ofrmDp As New CPTparametri
            Call ofrmDp.ShowDialog(Me)
        End If

    End Sub

    ''' <summary>
    ''' Opens Elabora without checking gs_punpro, so unlike the result menus it is reachable for
    ''' every test type. It is also wired to the tsb_elabora toolbar button, so both triggers create
    ''' a fresh Elabora each time.
    ''' </summary>
    Private Sub ElaboraToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ElaboraToolStripMenuItem.Click, tsb_elabora.Click
        Dim ofrm As New Elabora
        Call ofrm.ShowDialog(Me)

    End Sub


    ''' <summary>
    ''' Model dialog of the spt menu. ModelloSPT1 opens only when gs_punpro is spt; other values are
    ''' handled below.
    ''' </summary>
    Private Sub SPTToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SPTToolStripMenuItem.Click

        If gs_punpro = TipoProva.spt Then
            Dim ofrmM As New ModelloSPT1
            Call ofrmM.ShowDialog(Me)
        ElseIf gs_punpro = TipoProva.cpt Or gs_punpro = TipoProva.dp Then

            ' Reached when the current test is cpt or dp, to say that spt calculations were not
            ' run. A gs_punpro value outside the three tested members gives neither a form nor a
            ' message.
            MessageBox.Show("Calcoli non eseguiti per la prova S.P.T.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If

    End Sub

    ''' <summary>
    ''' Mirror of the spt model handler for cpt: ModelloCPT1 opens only when gs_punpro is cpt, and
    ''' spt or dp get the matching error message.
    ''' </summary>
    Private Sub CPTToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CPTToolStripMenuItem.Click

        If gs_punpro = TipoProva.cpt Then
            Dim ofrmM As New ModelloCPT1
            Call ofrmM.ShowDialog(Me)

        ElseIf gs_punpro = TipoProva.spt Or gs_punpro = TipoProva.dp Then

            MessageBox.Show("Calcoli non eseguiti per la prova C.P.T.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If

    End Sub

    ''' <summary>
    ''' For dp the model form depends on the subtype, and no dp case ends in a message. gs_pundp =
    ''' utente opens ModelloDP1, while any subtype outside the four listed opens ModelloDP2.
    ''' </summary>
    Private Sub DPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DPToolStripMenuItem.Click
        If gs_punpro = TipoProva.dp Then
            If gs_pundp = TipoDP.dpsh Or gs_pundp = TipoDP.meardi Or gs_pundp = TipoDP.medleg Or gs_pundp = TipoDP.utente Then
                Dim ofrmM As New ModelloDP1
                Call ofrmM.ShowDialog(Me)
            Else
                Dim ofrmM As New ModelloDP2
                Call ofrmM.ShowDialog(Me)
            End If

        ElseIf gs_punpro = TipoProva.spt Or gs_punpro = TipoProva.cpt Then
            MessageBox.Show("Calcoli non eseguiti per la prova D.P.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub

    ''' <summary>
    ''' First of the spt chart handlers. They all share one shape: open the named chart form only
    ''' when gs_punpro is spt, warn with the spt error text for cpt or dp, and do nothing for any
    ''' other value.
    ''' </summary>
    Private Sub DensitàRelativaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DensitàRelativaToolStripMenuItem.Click

        If gs_punpro = TipoProva.spt Then
            Dim ofrm As New GraficoSptDr_2
            Call ofrm.ShowDialog(Me)

        ElseIf gs_punpro = TipoProva.cpt Or gs_punpro = TipoProva.dp Then

            MessageBox.Show("Calcoli non eseguiti per la prova S.P.T.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If

    End Sub

    Private Sub AngoloDiAttritoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AngoloDiAttritoToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' GraficoSptFi_1 is also opened from the dp menu (AngoloDiAttrito1ToolStripMenuItem1), so
    ''' edits to that form show up under both test types.
    ''' </summary>
    Private Sub AngoloDiAttrito1ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AngoloDiAttrito1ToolStripMenuItem.Click

        If gs_punpro = TipoProva.spt Then
            Dim ofrm As New GraficoSptFi_1
            Call ofrm.ShowDialog(Me)

        ElseIf gs_punpro = TipoProva.cpt Or gs_punpro = TipoProva.dp Then

            MessageBox.Show("Calcoli non eseguiti per la prova S.P.T.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If

    End Sub

    ''' <summary>
    ''' Same pattern with GraficoSptFi_2, which the dp menu also reuses for its second
    ''' friction-angle entry.
    ''' </summary>
    Private Sub AngoloDiAttrito2ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AngoloDiAttrito2ToolStripMenuItem.Click

        If gs_punpro = TipoProva.spt Then
            Dim ofrm As New GraficoSptFi_2
            Call ofrm.ShowDialog(Me)

        ElseIf gs_punpro = TipoProva.cpt Or gs_punpro = TipoProva.dp Then

            MessageBox.Show("Calcoli non eseguiti per la prova S.P.T.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub

    ''' <summary>
    ''' GraficoSptFi_1e2 is a separate form, not the two single charts opened together. The dp menu
    ''' reuses it as well.
    ''' </summary>
    Private Sub AngoloDiAttrito1E2ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AngoloDiAttrito1E2ToolStripMenuItem.Click

        If gs_punpro = TipoProva.spt Then
            Dim ofrm As New GraficoSptFi_1e2
            Call ofrm.ShowDialog(Me)

        ElseIf gs_punpro = TipoProva.cpt Or gs_punpro = TipoProva.dp Then

            MessageBox.Show("Calcoli non eseguiti per la prova S.P.T.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub

    ''' <summary>
    ''' Opens GraficoSptE_2 for spt only. The dp elastic-modulus handler opens this same form for
    ''' the four spt-like subtypes.
    ''' </summary>
    Private Sub ModuloElasticoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModuloElasticoToolStripMenuItem.Click

        If gs_punpro = TipoProva.spt Then
            Dim ofrm As New GraficoSptE_2
            Call ofrm.ShowDialog(Me)

        ElseIf gs_punpro = TipoProva.cpt Or gs_punpro = TipoProva.dp Then

            MessageBox.Show("Calcoli non eseguiti per la prova S.P.T.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub

    ''' <summary>
    ''' GraficoSptEu serves this spt entry and the dp ModElasNonDrenato entry alike.
    ''' </summary>
    Private Sub ModuloElasNonDrenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModuloElasNonDrenToolStripMenuItem.Click

        If gs_punpro = TipoProva.spt Then
            Dim ofrm As New GraficoSptEu
            Call ofrm.ShowDialog(Me)

        ElseIf gs_punpro = TipoProva.cpt Or gs_punpro = TipoProva.dp Then

            MessageBox.Show("Calcoli non eseguiti per la prova S.P.T.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub

    ''' <summary>
    ''' Shear-modulus chart GraficoSptG_2, gated on spt like the other spt charts. The dp menu
    ''' reuses the same form.
    ''' </summary>
    Private Sub ModuloDiTaglioToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModuloDiTaglioToolStripMenuItem.Click

        If gs_punpro = TipoProva.spt Then
            Dim ofrm As New GraficoSptG_2
            Call ofrm.ShowDialog(Me)

        ElseIf gs_punpro = TipoProva.cpt Or gs_punpro = TipoProva.dp Then

            MessageBox.Show("Calcoli non eseguiti per la prova S.P.T.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub

    ''' <summary>
    ''' GraficoSptCu opens for spt. For dp, the CoesioneNonDrenataToolStripMenuItem1 handler reuses
    ''' it when the subtype allows.
    ''' </summary>
    Private Sub CoesioneNonDrenataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CoesioneNonDrenataToolStripMenuItem.Click

        If gs_punpro = TipoProva.spt Then
            Dim ofrm As New GraficoSptCu
            Call ofrm.ShowDialog(Me)

        ElseIf gs_punpro = TipoProva.cpt Or gs_punpro = TipoProva.dp Then

            MessageBox.Show("Calcoli non eseguiti per la prova S.P.T.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub

    ''' <summary>
    ''' GraficoSptM opens only for spt here. It is shared with the dp edometric entry further down.
    ''' </summary>
    Private Sub ModuloDiDefEdometricoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModuloDiDefEdometricoToolStripMenuItem.Click

        If gs_punpro = TipoProva.spt Then
            Dim ofrm As New GraficoSptM
            Call ofrm.ShowDialog(Me)

        ElseIf gs_punpro = TipoProva.cpt Or gs_punpro = TipoProva.dp Then

            MessageBox.Show("Calcoli non eseguiti per la prova S.P.T.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub

    ''' <summary>
    ''' Liquefaction chart exists only on the spt side. No handler in this class opens GraficoSptLiq
    ''' for cpt or dp.
    ''' </summary>
    Private Sub LiquefazioneToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LiquefazioneToolStripMenuItem.Click

        If gs_punpro = TipoProva.spt Then
            Dim ofrm As New GraficoSptLiq
            Call ofrm.ShowDialog(Me)

        ElseIf gs_punpro = TipoProva.cpt Or gs_punpro = TipoProva.dp Then

            MessageBox.Show("Calcoli non eseguiti per la prova S.P.T.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub

    ''' <summary>
    ''' GraficoSptVs opens for spt here and is also reused by the dp shear-wave handler.
    ''' </summary>
    Private Sub VelocitàOndeDiTaglioToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VelocitàOndeDiTaglioToolStripMenuItem.Click

        If gs_punpro = TipoProva.spt Then
            Dim ofrm As New GraficoSptVs
            Call ofrm.ShowDialog(Me)

        ElseIf gs_punpro = TipoProva.cpt Or gs_punpro = TipoProva.dp Then

            MessageBox.Show("Calcoli non eseguiti per la prova S.P.T.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub

    ''' <summary>
    ''' RiepilogoSpt is the spt summary. The dp summary handler opens this same form for the four
    ''' spt-like subtypes, so its contents appear under both menus.
    ''' </summary>
    Private Sub RiepilogoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RiepilogoToolStripMenuItem.Click

        If gs_punpro = TipoProva.spt Then
            Dim ofrm As New RiepilogoSpt
            Call ofrm.ShowDialog(Me)

        ElseIf gs_punpro = TipoProva.cpt Or gs_punpro = TipoProva.dp Then

            MessageBox.Show("Calcoli non eseguiti per la prova S.P.T.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub

    ''' <summary>
    ''' First of the cpt chart handlers, which mirror the spt ones: open the form when gs_punpro is
    ''' cpt, show the cpt error text for spt or dp, and stay silent for any other value.
    ''' </summary>
    Private Sub DensitàRelativaToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DensitàRelativaToolStripMenuItem1.Click

        If gs_punpro = TipoProva.cpt Then
            Dim ofrm As New GraficoCPTdr_2
            Call ofrm.ShowDialog(Me)

        ElseIf gs_punpro = TipoProva.spt Or gs_punpro = TipoProva.dp Then

            MessageBox.Show("Calcoli non eseguiti per la prova C.P.T.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub

    ''' <summary>
    ''' Friction-angle chart for cpt. Only GraficoCptFI_2 is offered, with no first or combined
    ''' variant as on the spt side.
    ''' </summary>
    Private Sub AngoloDiAttritoToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AngoloDiAttritoToolStripMenuItem1.Click

        If gs_punpro = TipoProva.cpt Then
            Dim ofrm As New GraficoCptFI_2
            Call ofrm.ShowDialog(Me)

        ElseIf gs_punpro = TipoProva.spt Or gs_punpro = TipoProva.dp Then

            MessageBox.Show("Calcoli non eseguiti per la prova C.P.T.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub

    ''' <summary>
    ''' Opens GraficoCptE under the cpt gate. No dp handler reuses cpt forms, unlike the spt ones.
    ''' </summary>
    Private Sub ModuloElasticoToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModuloElasticoToolStripMenuItem1.Click

        If gs_punpro = TipoProva.cpt Then
            Dim ofrm As New GraficoCptE
            Call ofrm.ShowDialog(Me)

        ElseIf gs_punpro = TipoProva.spt Or gs_punpro = TipoProva.dp Then

            MessageBox.Show("Calcoli non eseguiti per la prova C.P.T.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub

    ''' <summary>
    ''' Undrained-resistance chart GraficoCptSu, gated on cpt.
    ''' </summary>
    Private Sub ResistenzaNonDrenataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResistenzaNonDrenataToolStripMenuItem.Click

        If gs_punpro = TipoProva.cpt Then
            Dim ofrm As New GraficoCptSu
            Call ofrm.ShowDialog(Me)

        ElseIf gs_punpro = TipoProva.spt Or gs_punpro = TipoProva.dp Then

            MessageBox.Show("Calcoli non eseguiti per la prova C.P.T.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub

    ''' <summary>
    ''' Shear-modulus chart for cpt. GraficoCptG is distinct from the spt shear form.
    ''' </summary>
    Private Sub ModuloDiTaglioToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModuloDiTaglioToolStripMenuItem1.Click

        If gs_punpro = TipoProva.cpt Then
            Dim ofrm As New GraficoCptG
            Call ofrm.ShowDialog(Me)

        ElseIf gs_punpro = TipoProva.spt Or gs_punpro = TipoProva.dp Then

            MessageBox.Show("Calcoli non eseguiti per la prova C.P.T.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub

    ''' <summary>
    ''' Opens GraficoCptM only when gs_punpro is cpt.
    ''' </summary>
    Private Sub ModuloConfinatoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModuloConfinatoToolStripMenuItem.Click

        If gs_punpro = TipoProva.cpt Then
            Dim ofrm As New GraficoCptM
            Call ofrm.ShowDialog(Me)

        ElseIf gs_punpro = TipoProva.spt Or gs_punpro = TipoProva.dp Then

            MessageBox.Show("Calcoli non eseguiti per la prova C.P.T.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub

    ''' <summary>
    ''' OCR is the one cpt chart with a second gate. gs_punstru is read only after gs_punpro has
    ''' been confirmed as cpt; for spt or dp its value is never consulted.
    ''' </summary>
    Private Sub OCRToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OCRToolStripMenuItem.Click

        If gs_punpro = TipoProva.cpt Then
            ' Only the piezoc instrument type opens GraficoCptOCR. For example, cpt with any other
            ' TipoPenetrometroCPT value shows the warning below instead.
            If gs_punstru = TipoPenetrometroCPT.piezoc Then
                Dim ofrm As New GraficoCptOCR
                Call ofrm.ShowDialog(Me)
            Else
                ' This warning differs from the test-type error: the test type is right, but the
                ' instrument type cannot provide this parameter.
                MessageBox.Show("Parametro disponibile solo per il piezocono", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        ElseIf gs_punpro = TipoProva.spt Or gs_punpro = TipoProva.dp Then

            MessageBox.Show("Calcoli non eseguiti per la prova C.P.T.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub

    ''' <summary>
    ''' Opens GraficoCptk0 for cpt, with the usual error for spt or dp.
    ''' </summary>
    Private Sub CoeffSpintaARiposoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CoeffSpintaARiposoToolStripMenuItem.Click

        If gs_punpro = TipoProva.cpt Then
            Dim ofrm As New GraficoCptk0
            Call ofrm.ShowDialog(Me)

        ElseIf gs_punpro = TipoProva.spt Or gs_punpro = TipoProva.dp Then

            MessageBox.Show("Calcoli non eseguiti per la prova C.P.T.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub

    ''' <summary>
    ''' RiepilogoCpt is the cpt summary and has no dp or spt reuse.
    ''' </summary>
    Private Sub RiepilogoToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RiepilogoToolStripMenuItem1.Click

        If gs_punpro = TipoProva.cpt Then
            Dim ofrm As New RiepilogoCpt
            Call ofrm.ShowDialog(Me)

        ElseIf gs_punpro = TipoProva.spt Or gs_punpro = TipoProva.dp Then

            MessageBox.Show("Calcoli non eseguiti per la prova C.P.T.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub

    ''' <summary>
    ''' First of the dp chart handlers. After the gs_punpro check they branch on gs_pundp; spt or
    ''' cpt get the dp error text.
    ''' </summary>
    Private Sub DensitàRelativaToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DensitàRelativaToolStripMenuItem2.Click

        If gs_punpro = TipoProva.dp Then
            ' The four spt-like subtypes get GraficoDpDr_2. For example, gs_pundp = medleg opens
            ' GraficoDpDr_2, while any subtype outside the set opens GraficoDpDr.
            If gs_pundp = TipoDP.dpsh Or gs_pundp = TipoDP.meardi Or gs_pundp = TipoDP.medleg Or gs_pundp = TipoDP.utente Then

                Dim ofrm As New GraficoDpDr_2
                Call ofrm.ShowDialog(Me)
            Else

                ' Relative density is one of the dp charts with a dp-specific form for the other
                ' subtypes. Most dp charts below show a message in that case instead.
                Dim ofrm As New GraficoDpDr
                Call ofrm.ShowDialog(Me)
            End If

        ElseIf gs_punpro = TipoProva.spt Or gs_punpro = TipoProva.cpt Then

            MessageBox.Show("Calcoli non eseguiti per la prova D.P.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub

    Private Sub AngoloDiAttritoToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AngoloDiAttritoToolStripMenuItem2.Click

    End Sub

    ''' <summary>
    ''' For dp the friction-angle chart is the spt form GraficoSptFi_1. It is opened as is, so the
    ''' form has to work from whatever results the dp subtype produced.
    ''' </summary>
    Private Sub AngoloDiAttrito1ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AngoloDiAttrito1ToolStripMenuItem1.Click

        If gs_punpro = TipoProva.dp Then
            ' Same four-subtype test as the other dp handlers. Any subtype outside it has no form
            ' for this quantity.
            If gs_pundp = TipoDP.dpsh Or gs_pundp = TipoDP.meardi Or gs_pundp = TipoDP.medleg Or gs_pundp = TipoDP.utente Then

                Dim ofrm As New GraficoSptFi_1
                Call ofrm.ShowDialog(Me)
            Else
                ' Shown when the dp subtype is outside the four spt-like values, since no chart
                ' exists for it here. The same text recurs in each reused-spt handler below.
                MessageBox.Show("Correlazione non presente", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        ElseIf gs_punpro = TipoProva.spt Or gs_punpro = TipoProva.cpt Then

            MessageBox.Show("Calcoli non eseguiti per la prova D.P.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub

    ''' <summary>
    ''' Reuses GraficoSptFi_2 for the four spt-like subtypes, and shows the correlation notice for
    ''' the rest.
    ''' </summary>
    Private Sub AngoloDiAttrito2ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AngoloDiAttrito2ToolStripMenuItem1.Click

        If gs_punpro = TipoProva.dp Then
            If gs_pundp = TipoDP.dpsh Or gs_pundp = TipoDP.meardi Or gs_pundp = TipoDP.medleg Or gs_pundp = TipoDP.utente Then

                Dim ofrm As New GraficoSptFi_2
                Call ofrm.ShowDialog(Me)
            Else
                MessageBox.Show("Correlazione non presente", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        ElseIf gs_punpro = TipoProva.spt Or gs_punpro = TipoProva.cpt Then

            MessageBox.Show("Calcoli non eseguiti per la prova D.P.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub

    ''' <summary>
    ''' Reuses the combined spt form GraficoSptFi_1e2 under the same subtype gate.
    ''' </summary>
    Private Sub AngoloDiAttrito1E2ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AngoloDiAttrito1E2ToolStripMenuItem1.Click

        If gs_punpro = TipoProva.dp Then
            If gs_pundp = TipoDP.dpsh Or gs_pundp = TipoDP.meardi Or gs_pundp = TipoDP.medleg Or gs_pundp = TipoDP.utente Then

                Dim ofrm As New GraficoSptFi_1e2
                Call ofrm.ShowDialog(Me)
            Else
                MessageBox.Show("Correlazione non presente", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        ElseIf gs_punpro = TipoProva.spt Or gs_punpro = TipoProva.cpt Then

            MessageBox.Show("Calcoli non eseguiti per la prova D.P.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub

    ''' <summary>
    ''' Elastic modulus for dp opens GraficoSptE_2, the same form as the spt menu, only for the four
    ''' listed subtypes.
    ''' </summary>
    Private Sub ModuloElasticoToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModuloElasticoToolStripMenuItem2.Click

        If gs_punpro = TipoProva.dp Then
            If gs_pundp = TipoDP.dpsh Or gs_pundp = TipoDP.meardi Or gs_pundp = TipoDP.medleg Or gs_pundp = TipoDP.utente Then

                Dim ofrm As New GraficoSptE_2
                Call ofrm.ShowDialog(Me)
            Else
                MessageBox.Show("Correlazione non presente", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        ElseIf gs_punpro = TipoProva.spt Or gs_punpro = TipoProva.cpt Then

            MessageBox.Show("Calcoli non eseguiti per la prova D.P.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub

    ''' <summary>
    ''' Reuses GraficoSptEu. The other subtypes get the correlation notice, not a dp-specific chart.
    ''' </summary>
    Private Sub ModElasNonDrenatoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModElasNonDrenatoToolStripMenuItem.Click

        If gs_punpro = TipoProva.dp Then
            If gs_pundp = TipoDP.dpsh Or gs_pundp = TipoDP.meardi Or gs_pundp = TipoDP.medleg Or gs_pundp = TipoDP.utente Then

                Dim ofrm As New GraficoSptEu
                Call ofrm.ShowDialog(Me)
            Else
                MessageBox.Show("Correlazione non presente", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        ElseIf gs_punpro = TipoProva.spt Or gs_punpro = TipoProva.cpt Then

            MessageBox.Show("Calcoli non eseguiti per la prova D.P.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub

    ''' <summary>
    ''' Shear modulus for dp opens GraficoSptG_2 under the subtype gate.
    ''' </summary>
    Private Sub ModuloDiTaglioToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModuloDiTaglioToolStripMenuItem2.Click

        If gs_punpro = TipoProva.dp Then
            If gs_pundp = TipoDP.dpsh Or gs_pundp = TipoDP.meardi Or gs_pundp = TipoDP.medleg Or gs_pundp = TipoDP.utente Then

                Dim ofrm As New GraficoSptG_2
                Call ofrm.ShowDialog(Me)
            Else
                MessageBox.Show("Correlazione non presente", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        ElseIf gs_punpro = TipoProva.spt Or gs_punpro = TipoProva.cpt Then

            MessageBox.Show("Calcoli non eseguiti per la prova D.P.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub

    ''' <summary>
    ''' Reuses GraficoSptCu for the spt-like dp subtypes.
    ''' </summary>
    Private Sub CoesioneNonDrenataToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CoesioneNonDrenataToolStripMenuItem1.Click

        If gs_punpro = TipoProva.dp Then
            If gs_pundp = TipoDP.dpsh Or gs_pundp = TipoDP.meardi Or gs_pundp = TipoDP.medleg Or gs_pundp = TipoDP.utente Then

                Dim ofrm As New GraficoSptCu
                Call ofrm.ShowDialog(Me)
            Else
                MessageBox.Show("Correlazione non presente", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        ElseIf gs_punpro = TipoProva.spt Or gs_punpro = TipoProva.cpt Then

            MessageBox.Show("Calcoli non eseguiti per la prova D.P.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub

    ''' <summary>
    ''' Edometric modulus for dp opens GraficoSptM, the same as the spt menu, when the subtype
    ''' allows.
    ''' </summary>
    Private Sub ModuloDiDefEdometricoToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModuloDiDefEdometricoToolStripMenuItem1.Click

        If gs_punpro = TipoProva.dp Then
            If gs_pundp = TipoDP.dpsh Or gs_pundp = TipoDP.meardi Or gs_pundp = TipoDP.medleg Or gs_pundp = TipoDP.utente Then

                Dim ofrm As New GraficoSptM
                Call ofrm.ShowDialog(Me)
            Else
                MessageBox.Show("Correlazione non presente", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        ElseIf gs_punpro = TipoProva.spt Or gs_punpro = TipoProva.cpt Then

            MessageBox.Show("Calcoli non eseguiti per la prova D.P.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub

    ''' <summary>
    ''' Shear-wave chart for dp reuses GraficoSptVs under the same gate. The other subtypes get the
    ''' notice.
    ''' </summary>
    Private Sub VelocitàOndeDiTaglioToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VelocitàOndeDiTaglioToolStripMenuItem1.Click

        If gs_punpro = TipoProva.dp Then
            If gs_pundp = TipoDP.dpsh Or gs_pundp = TipoDP.meardi Or gs_pundp = TipoDP.medleg Or gs_pundp = TipoDP.utente Then

                Dim ofrm As New GraficoSptVs
                Call ofrm.ShowDialog(Me)
            Else
                MessageBox.Show("Correlazione non presente", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        ElseIf gs_punpro = TipoProva.spt Or gs_punpro = TipoProva.cpt Then

            MessageBox.Show("Calcoli non eseguiti per la prova D.P.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If

    End Sub

    ''' <summary>
    ''' Like relative density and the dp model, the summary has an alternative for every dp subtype,
    ''' so no dp case ends in a message.
    ''' </summary>
    Private Sub RiepilogoToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RiepilogoToolStripMenuItem2.Click

        If gs_punpro = TipoProva.dp Then
            ' For example, gs_pundp = dpsh opens RiepilogoSpt, the same summary the spt menu
            ' shows.
            If gs_pundp = TipoDP.dpsh Or gs_pundp = TipoDP.meardi Or gs_pundp = TipoDP.medleg Or gs_pundp = TipoDP.utente Then

                Dim ofrm As New RiepilogoSpt
                Call ofrm.ShowDialog(Me)
            Else
                ' Subtypes outside the four listed get the dp-specific summary RiepilogoDP.
                Dim ofrm As New RiepilogoDP
                Call ofrm.ShowDialog(Me)
            End If
        ElseIf gs_punpro = TipoProva.spt Or gs_punpro = TipoProva.cpt Then

            MessageBox.Show("Calcoli non eseguiti per la prova D.P.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub

End Class
