' Handles the main window's commands for calculation, export, display options and toolbar editing
' on the slope model, with many toolbar buttons and menu items sharing one handler or starting the
' same drawing function. Most commands read and change module-level state (counts of layers,
' interventions, fills and slip surfaces, the selected methods and the gp_calces flag) and then
' redraw through m_minicad. The order the code expects is: define the stratigraphy, generate slip
' surfaces in the general calculation dialog, run Elabora, then show the minimum safety factor or
' write the report. gp_calces marks a finished calculation. Deleting interventions or fills after
' a calculation asks for confirmation and clears the results, and the report commands refuse to
' run without a calculation. Batch redraws are wrapped between setting CadSospendiDisegno to True
' and back to False.
Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    '-----------------------------------------------------------------------------------------------------------------------
    '   Interventi
    '-----------------------------------------------------------------------------------------------------------------------
#Region "Interventi"
    ''' <summary>
    ''' Starts the interactive deletion of an intervention. Nothing is deleted here: FunzAvvia only
    ''' starts the CancellaIntervento drawing function, and that function does the removal.
    ''' </summary>
    Private Sub EliminaInterventiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EliminaInterventiToolStripMenuItem.Click
        Dim Risp As DialogResult

        ' The five counters cover every intervention type this handler knows. The deletion
        ' function starts only if at least one of them is non-zero; if all are zero, a warning is
        ' shown instead.
        If gp_ntir = 0 And gp_nmur = 0 And gp_ngra = 0 And gp_nter = 0 And gp_npal = 0 Then
            MessageBox.Show("Non sono stati inseriti interventi.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            ' Once a calculation exists, the stored safety factors would no longer match the model
            ' after a deletion. So the user must confirm, and the results are cleared and redrawn
            ' before the deletion function starts.
            If gp_calces = True Then
                Risp = MessageBox.Show("Eliminando un intervento dovrà essere ripetuto il calcolo" & vbCrLf & _
                                        "del fattore di sicurezza. Continuare?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
                ' The box only offers Yes and No, so the ElseIf branch covers the only other
                ' outcome. Choosing No leaves both the results and the interventions untouched.
                If Risp = Windows.Forms.DialogResult.Yes Then
                    CancellaRisultati(True)
                    CadDisegnaTutto(False)
                    FunzAvvia(NumeroFunzione.CancellaIntervento)
                ElseIf Risp = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
            Else
                FunzAvvia(NumeroFunzione.CancellaIntervento)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Toolbar button that forwards to the menu handler, so the checks and the confirmation dialog
    ''' exist in one place only.
    ''' </summary>
    Private Sub EliminaInterventi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EliminaInterventi.Click
        EliminaInterventiToolStripMenuItem_Click(sender, e)
    End Sub

#End Region

    '-----------------------------------------------------------------------------------------------------------------------
    '   Scavi/Rinterri  
    '-----------------------------------------------------------------------------------------------------------------------
#Region "ScaviRinterri"
    ''' <summary>
    ''' Opens the fill/excavation editor as a modeless window owned by the main form. Fills need
    ''' layers to cut into, so the editor does not open while gp_numstra is zero or less.
    ''' </summary>
    Private Sub ScaviRinterriToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScaviRinterriToolStripMenuItem.Click
        If gp_numstra <= 0 Then
            MessageBox.Show("Impossibile inserire scavi/rinterri perchè" & vbCrLf & _
                            "non è stata definita la stratigrafia.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If


        ' of_rin is declared WithEvents elsewhere, since of_rin_FormClosed handles its FormClosed
        ' event. Assigning a new instance hooks that handler to the window just opened.
        of_rin = New ScaviRinterri
        Me.AddOwnedForm(of_rin)
        of_rin.Show()
    End Sub
    Private Sub ScaviRinterri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScaviRinterri.Click
        ScaviRinterriToolStripMenuItem_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Runs when the editor closes. It drops the ownership link and the reference, so the next menu
    ''' click builds a fresh editor. It redraws the model only if at least one fill now exists.
    ''' </summary>
    Private Sub of_rin_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles of_rin.FormClosed
        Me.RemoveOwnedForm(of_rin)
        of_rin = Nothing

        If gp_nrin > 0 Then
            CadDisegnaTutto(False)
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the intervention deletion, but guarded by the fill count gp_nrin. On
    ''' confirmation it starts the CancellaRinterro drawing function.
    ''' </summary>
    Private Sub EliminaScaviRinterriToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EliminaScaviRinterriToolStripMenuItem.Click
        Dim Risp As DialogResult

        If gp_nrin = 0 Then
            MessageBox.Show("Non sono stati inseriti rinterri.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            If gp_calces = True Then
                Risp = MessageBox.Show("Eliminando un rinterro dovrà essere ripetuto il calcolo" & vbCrLf & _
                                        "del fattore di sicurezza. Continuare?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
                If Risp = Windows.Forms.DialogResult.Yes Then
                    CancellaRisultati(True)
                    CadDisegnaTutto(False)
                    FunzAvvia(NumeroFunzione.CancellaRinterro)
                ElseIf Risp = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
            Else
                FunzAvvia(NumeroFunzione.CancellaRinterro)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Toolbar shortcut that forwards to the fill deletion menu handler.
    ''' </summary>
    Private Sub EliminaScaRin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EliminaScaRin.Click
        EliminaScaviRinterriToolStripMenuItem_Click(sender, e)
    End Sub
#End Region

    '-----------------------------------------------------------------------------------------------------------------------
    '   Generali di Calcolo 
    '-----------------------------------------------------------------------------------------------------------------------
#Region "GeneraliDiCalcolo"
    ''' <summary>
    ''' Opens the general calculation settings and, depending on how the dialog closes, either
    ''' generates and draws slip surfaces at once (OK) or starts an interactive drawing function
    ''' (Yes). gp_calcatt stays True while this runs and is reset at the end on both paths that get
    ''' past the stratigraphy check.
    ''' </summary>
    Private Sub GeneraliCalcoloToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeneraliCalcoloToolStripMenuItem.Click
        Dim frm As AnalisiGenerali
        Dim Risp As DialogResult
        Dim i As Integer
        Dim txtinf1, txtinf2, txtinf3 As String

        ' Slip surfaces are built across the layers, so without a stratigraphy the handler leaves
        ' before gp_calcatt is raised.
        If gp_numstra <= 0 Then
            MessageBox.Show("Impossibile creare superfici di scorrimento perchè" & vbCrLf & _
                            "non è stata definita la stratigrafia.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        gp_calcatt = True

        ' The dialog is placed at a fixed screen position and shown modally. It is disposed as
        ' soon as it returns, because only the DialogResult is read from it afterwards.
        frm = New AnalisiGenerali
        frm.StartPosition = FormStartPosition.Manual
        frm.Location = New Point(100, 100)
        Risp = frm.ShowDialog(Me)
        frm.Dispose()

        If Risp = Windows.Forms.DialogResult.OK Then


            ' A previous generation left surfaces behind. Its results are cleared and the model is
            ' redrawn first, so old surfaces and safety factors are not mixed with the new set.
            If gp_nsuptot > 0 Then
                CancellaRisultati(True)
                CadDisegnaTutto(False)
            End If

            ' Circular surfaces: draw the grid of centres and, for the limited option, its bounds.
            ' Then empty the "Superfici" layer and rebuild one circle family per centre.
            If gp_suprot = SuperficiRottura.circolare Then
                m_minicad.CadSospendiDisegno = True
                DisegnaMagliaCentri(m_minicad, True)

                If gp_supcir = SuperficiCircolari.limitata Then
                    DisegnaLimiti(m_minicad)
                End If

                ' The layer must be made active before CadSvuotaLivelloAttivo, because that call
                ' empties whatever layer is active at that moment.
                m_minicad.CadLivelli.Attiva("Superfici")
                m_minicad.CadSvuotaLivelloAttivo()

                ' PuntiCerchi runs once for each centre index from 0 to gp_ncentri - 1, in
                ' parallel; the upper bound is exclusive. With zero centres nothing runs, and the
                ' loop below is skipped too.
                Parallel.For(0, gp_ncentri, AddressOf PuntiCerchi)

                ' Drawing and summing happen sequentially after the parallel step, so m_minicad
                ' and gp_nsuptot are changed from this thread only. For example, three centres
                ' with gp_numsup of 4, 0 and 2 add 6 to gp_nsuptot.
                For i = 0 To gp_ncentri - 1
                    DisegnaCerchi(m_minicad, i)
                    gp_nsuptot += gp_numsup(i)
                Next

                ' Tangent-to-segment and above-segment modes also draw their reference segment.
                ' The one-point and two-point modes draw their fixed points with the same routine.
                If gp_supcir = SuperficiCircolari.tgsegmento Or gp_supcir = SuperficiCircolari.soprasegmento Then
                    DisegnaSegmentoTangente(m_minicad)
                End If
                If gp_supcir = SuperficiCircolari.perunpunto Then
                    DisegnaPunti(m_minicad)
                ElseIf gp_supcir = SuperficiCircolari.perduepunti Then
                    DisegnaPunti(m_minicad)
                End If


                '****Scrivo numero di centri e numero di superfici attive nei testi calcoli
                Dim txtinf1Circ, txtinf2Circ, txtinfo3Circ As String

                txtinf1Circ = "" : txtinf2Circ = "" : txtinfo3Circ = ""
                ' TestoAttiviNeiCalcoli fills the first two strings, which are added to the
                ' summary message. The third string is added as it stands, after being set to
                ' empty just above.
                TestoAttiviNeiCalcoli(txtinf1Circ, txtinf2Circ)
                '****Scrivo numero di centri e numero di superfici attive nei testi calcoli
                m_minicad.CadSospendiDisegno = False
                gp_cosdisegn = CosaDisegno.superfici
                ' The message wording depends on the count: plural, singular, or none generated.
                ' In every case it reports the number of centres and the extra text lines.
                If gp_nsuptot > 1 Then
                    MessageBox.Show("Sono state generate " & CStr(gp_nsuptot) & " superfici di scivolamento." & vbCrLf & _
                                    "Il numero di centri è pari a " & CStr(gp_ncentri) & "." & vbCrLf & _
                                txtinf1Circ & vbCrLf & txtinf2Circ & vbCrLf & txtinfo3Circ, _
                                     g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf gp_nsuptot = 1 Then
                    MessageBox.Show("E' stata generata 1 superficie di scivolamento." & vbCrLf & _
                                    "Il numero di centri è pari a " & CStr(gp_ncentri) & "." & vbCrLf & _
                                txtinf1Circ & vbCrLf & txtinf2Circ & vbCrLf & txtinfo3Circ, _
                            g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf gp_nsuptot = 0 Then
                    MessageBox.Show("Non sono state generate superfici di scivolamento." & vbCrLf & _
                                    "Il numero di centri è pari a " & CStr(gp_ncentri) & "." & vbCrLf & _
                                txtinf1Circ & vbCrLf & txtinf2Circ & vbCrLf & txtinfo3Circ, _
                                 g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                ' The status bar shows the chosen standard after each generation. Norma.nessuna
                ' and any other value fall into the Case Else text.
                Select Case gp_norma
                    Case Norma.dm88
                        sb_pan1.Text = "Normativa selezionata: D.M. 1988 + D.M. 1996"
                    Case Norma.ec7
                        sb_pan1.Text = "Normativa selezionata: Eurocodice 7 + Ordinanza 3274"
                    Case Norma.ntc08
                        sb_pan1.Text = "Normativa selezionata: Nuove Norme Tecniche 2008"
                    Case Else
                        sb_pan1.Text = "Nessuna normativa selezionata"
                End Select
            End If

            ' Generic (non-circular) surfaces are computed by PuntiSuperficiGeneriche and counted
            ' in gp_nsuper, not gp_nsuptot. The message below therefore reads gp_nsuper, and it
            ' leaves out the centre count.
            If gp_suprot = SuperficiRottura.generica Then
                m_minicad.CadSospendiDisegno = True
                PuntiSuperficiGeneriche()
                DisegnaSuperficiGenriche(m_minicad)
                m_minicad.CadSospendiDisegno = False
                '****Scrivo numero di centri e numero di superfici attive nei testi calcoli
                txtinf1 = "" : txtinf2 = "" : txtinf3 = ""
                TestoAttiviNeiCalcoli(txtinf1, txtinf2)
                '****Scrivo numero di centri e numero di superfici attive nei testi calcoli
                gp_cosdisegn = CosaDisegno.superfici
                If gp_nsuper > 1 Then
                    MessageBox.Show("Sono state generate " & CStr(gp_nsuper) & " superfici di scivolamento.", _
                     g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf gp_nsuper = 1 Then
                    MessageBox.Show("E' stata generata 1 superficie di scivolamento.", _
                     g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf gp_nsuper = 0 Then
                    MessageBox.Show("Non sono state generate superfici di scivolamento.", _
                       g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

                ' Same status bar update as in the circular branch.
                Select Case gp_norma
                    Case Norma.dm88
                        sb_pan1.Text = "Normativa selezionata: D.M. 1988 + D.M. 1996"
                    Case Norma.ec7
                        sb_pan1.Text = "Normativa selezionata: Eurocodice 7 + Ordinanza 3274"
                    Case Norma.ntc08
                        sb_pan1.Text = "Normativa selezionata: Nuove Norme Tecniche 2008"
                    Case Else
                        sb_pan1.Text = "Nessuna normativa selezionata"
                End Select
            End If

        ElseIf Risp = Windows.Forms.DialogResult.Yes Then

            If gp_nsuptot > 0 Then
                CancellaRisultati(True)
                CadDisegnaTutto(False)
            End If

            If gp_supcir = SuperficiCircolari.tgsegmento Or gp_supcir = SuperficiCircolari.soprasegmento Then
                FunzAvvia(NumeroFunzione.DisegnaSegmentoTangente)
            End If
            ' Both conditions must hold. A generic surface with points entered another way starts
            ' no drawing function here.
            If gp_suprot = SuperficiRottura.generica And gp_insnpu = InserimStrati.disegno Then
                FunzAvvia(NumeroFunzione.DisegnaSuperficieGener)
            End If
        End If
        ' The combo of methods is hidden after any change to the surfaces, since its contents
        ' belong to the previous calculation.
        gp_calcatt = False
        cb_metodi.Visible = False
    End Sub
    Private Sub GeneraliCalcolo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeneraliCalcolo.Click
        GeneraliCalcoloToolStripMenuItem_Click(sender, e)
    End Sub

#End Region

    '-----------------------------------------------------------------------------------------------------------------------
    '   Elaborazione
    '-----------------------------------------------------------------------------------------------------------------------
    Private Sub ElaboraToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ElaboraToolStripMenuItem.Click
        Dim frm As Elabora
        Dim rdrelabora As DialogResult

        If gp_nsuptot = 0 And gp_suprot = SuperficiRottura.circolare Then
            MessageBox.Show("Impossibile effettuare il calcolo perchè" & vbCrLf & _
                          "non sono state generate supefici di scivolamento", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        If gp_nsuper = 0 And gp_suprot = SuperficiRottura.generica Then
            MessageBox.Show("Impossibile effettuare il calcolo perchè" & vbCrLf & _
                        "non sono state generate supefici di scivolamento", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        If gp_fellen = False And gp_bishop = False And gp_janbus = False And gp_janbuc = False And _
            gp_morpri = False And gp_spence = False And gp_sarma = False Then
            MessageBox.Show("Impossibile effettuare il calcolo perchè" & vbCrLf & _
                        "non sono stati scelti i metodi", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        If gp_norma = Norma.nessuna Then
            MessageBox.Show("Prima di effettuare i calcoli occorre procedere con" & vbCrLf & _
            "la scelta della normativa a cui riferirsi.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' The profile orientation is checked before any result is cleared or the calculation
        ' dialog opens.
        ControllaOrientamentoProfilo()

        ' Drawing stays suspended for the whole calculation and is resumed at the end whatever the
        ' dialog returns.
        m_minicad.CadSospendiDisegno = True
        cb_metodi.Visible = False
        ' NumeroMetodi recounts the selected methods into gp_nfs and resets every per-method _on
        ' flag before the Elabora dialog runs.
        NumeroMetodi()
        CancellaRisultati(False)
        frm = New Elabora
        rdrelabora = frm.ShowDialog(Me)
        ' OK means the calculation finished. gp_calces is set from whether the combo got at least
        ' one method, and then the minimum safety factor view is drawn.
        If rdrelabora = Windows.Forms.DialogResult.OK Then
            If RiempiComboMetodi() = True Then
                gp_calces = True
            Else
                gp_calces = False
            End If
            gp_cosdisegn = CosaDisegno.fsminimo
            FsMinimo()
        ElseIf rdrelabora = Windows.Forms.DialogResult.No Then
            gp_calces = False

            If gp_bishop = True And gp_bishop_on = True Then
                gp_fsbish_min = 0
            ElseIf gp_fellen = True And gp_fellen_on = True Then
                gp_fsfell_min = 0
            ElseIf gp_janbus = True And gp_janbus_on = True Then
                gp_fsjanb_s_min = 0
            ElseIf gp_janbuc = True And gp_janbuc_on = True Then
                gp_fsjanb_c_min = 0
            ElseIf gp_morpri = True And gp_morpri_on = True Then
                gp_fsmopr_min = 0
            ElseIf gp_spence = True And gp_spence_on = True Then
                gp_fsspen_min = 0
            ElseIf gp_sarma = True And gp_sarma_on = True Then
                gp_fssarm_min = 0
            End If

            gp_fellen_on = False
            gp_bishop_on = False
            gp_janbus_on = False
            gp_janbuc_on = False
            gp_morpri_on = False
            gp_spence_on = False
            gp_sarma_on = False
        End If
        m_minicad.CadSospendiDisegno = False
        ' gp_calcatt was raised by NumeroMetodi and is lowered here, whatever the result of the
        ' dialog.
        gp_calcatt = False
    End Sub
    Private Sub Elabora_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Elabora.Click
        ElaboraToolStripMenuItem_Click(sender, e)
    End Sub

    '-----------------------------------------------------------------------------------------------------------------------
    '   Fattore di sicurezza minimo 
    '-----------------------------------------------------------------------------------------------------------------------
#Region "FattMinimo"

    ''' <summary>
    ''' Toolbar button for the minimum safety factor view. It redraws only after a completed
    ''' calculation; otherwise it shows a warning.
    ''' </summary>
    Private Sub FsMinimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FsMinimo1.Click
        If gp_calces = True Then
            gp_cosdisegn = CosaDisegno.fsminimo
            FsMinimo()
        Else
            MessageBox.Show("Non è stato eseguito il calcolo" & vbCrLf & _
                                "del fattore di sicurezza.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub
    ''' <summary>
    ''' Menu version of the same command, with identical checks.
    ''' </summary>
    Private Sub FsMinimoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FsMinimoToolStripMenuItem.Click

        If gp_calces = True Then
            gp_cosdisegn = CosaDisegno.fsminimo
            FsMinimo()
        Else
            MessageBox.Show("Non è stato eseguito il calcolo" & vbCrLf & _
                                "del fattore di sicurezza.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the method combo and returns True if at least one method is listed. Methods are
    ''' added in a fixed order: Fellenius, Bishop, Janbu simplified, Janbu complete,
    ''' Morgenstern-Price, Spencer, Sarma. gp_metodo becomes the first one added, matching
    ''' SelectedIndex 0. For example, with only Bishop and Spencer selected: two items, gp_nfs = 2,
    ''' gp_metodo = bishop.
    ''' </summary>
    Private Function RiempiComboMetodi() As Boolean
        '****Metodi
        If cb_metodi.Items.Count > 0 Then cb_metodi.Items.Clear()
        ' BeginUpdate is paired with EndUpdate on both return paths, so the combo is never left
        ' with painting held back.
        cb_metodi.BeginUpdate()
        gp_nfs = 0
        ' gp_palsce is reset to 0 here and in NumeroMetodi, alongside the recount of gp_nfs.
        gp_palsce = 0
        Dim primo As Boolean = False

        If gp_fellen = True Then
            gp_nfs += 1
            cb_metodi.Items.Add("FELLENIUS")
            If primo = False Then
                primo = True
                gp_metodo = MetodiStrisce.fellenius
            End If
        End If

        If gp_bishop = True Then
            cb_metodi.Items.Add("BISHOP")
            If primo = False Then
                primo = True
                gp_metodo = MetodiStrisce.bishop
            End If
            gp_nfs += 1
        End If

        If gp_janbus = True Then
            gp_nfs += 1
            cb_metodi.Items.Add("JANBU SEMPLIFICATO")
            If primo = False Then
                primo = True
                gp_metodo = MetodiStrisce.janbusem
            End If
        End If

        If gp_janbuc = True Then
            gp_nfs += 1
            cb_metodi.Items.Add("JANBU COMPLETO")
            If primo = False Then
                primo = True
                gp_metodo = MetodiStrisce.janbucom
            End If
        End If
        If gp_morpri = True Then
            gp_nfs += 1
            cb_metodi.Items.Add("GLE/Morgestern-Price")
            If primo = False Then
                primo = True
                gp_metodo = MetodiStrisce.morgprice
            End If
        End If
        If gp_spence = True Then
            gp_nfs += 1
            cb_metodi.Items.Add("SPENCER")
            If primo = False Then
                primo = True
                gp_metodo = MetodiStrisce.spencer
            End If
        End If
        If gp_sarma = True Then
            gp_nfs += 1
            cb_metodi.Items.Add("SARMA")
            If primo = False Then
                primo = True
                gp_metodo = MetodiStrisce.sarma
            End If
        End If

        ' With no items, the combo is hidden and False tells the caller not to mark the
        ' calculation as done.
        If cb_metodi.Items.Count > 0 Then
            cb_metodi.SelectedIndex = 0
            cb_metodi.Visible = True
            cb_metodi.EndUpdate()
            Return True
        Else
            cb_metodi.Visible = False
            cb_metodi.EndUpdate()
            Return False
        End If

    End Function

    ''' <summary>
    ''' Prepares a calculation run. It counts the selected methods into gp_nfs (0 to 7), resets
    ''' gp_palsce, raises gp_calcatt and clears every per-method _on flag. The _on flags are later
    ''' read by the stop branch of ElaboraToolStripMenuItem_Click.
    ''' </summary>
    Public Sub NumeroMetodi()  'numerazione metodi
        gp_nfs = 0
        gp_palsce = 0
        gp_calcatt = True
        gp_fellen_on = False
        gp_bishop_on = False
        gp_janbus_on = False
        gp_janbuc_on = False
        gp_morpri_on = False
        gp_spence_on = False
        gp_sarma_on = False

        If gp_fellen = True Then gp_nfs += 1
        If gp_bishop = True Then gp_nfs += 1
        If gp_janbus = True Then gp_nfs += 1
        If gp_janbuc = True Then gp_nfs += 1
        If gp_morpri = True Then gp_nfs += 1
        If gp_spence = True Then gp_nfs += 1
        If gp_sarma = True Then gp_nfs += 1

    End Sub

    ''' <summary>
    ''' Draws the minimum safety factor result. For circular surfaces it also draws the centre grid
    ''' again after the result. Both drawings happen while drawing is suspended, so the view
    ''' repaints once.
    ''' </summary>
    Public Sub FsMinimo()
        m_minicad.CadSospendiDisegno = True
        DisegnaFSMin(m_minicad)
        If gp_suprot = SuperficiRottura.circolare Then DisegnaMagliaCentri(m_minicad, True)
        m_minicad.CadSospendiDisegno = False
    End Sub

#End Region

    '*********************************************************************************
    '       RELAZIONE DI CALCOLO
    '*********************************************************************************
#Region "RELAZIONE DI CALCOLO"

    ''' <summary>
    ''' Writing the report needs a finished calculation. The Relazione dialog collects the options,
    ''' and on OK ProgSalvaRelazione asks for a file through SaveFileDialog1 and builds the HTML
    ''' with ModuloRelazione.CreaRelazione.
    ''' </summary>
    Private Sub RelazioneToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RelazioneToolStripMenuItem1.Click
        Dim frm As Relazione
        Dim Risp As DialogResult

        If gp_calces = True Then
            frm = New Relazione
            Risp = frm.ShowDialog(Me)
            If Risp = Windows.Forms.DialogResult.OK Then
                '**** Genera Relazione Html
                g_dp.ProgSalvaRelazione(SaveFileDialog1, AddressOf ModuloRelazione.CreaRelazione, True, True, String.Empty)
                '**** Genera Relazione Html
            End If
        Else
            MessageBox.Show("Occorre eseguire il calcolo" & vbCrLf & _
                            "del fattore di sicurezza.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
    End Sub
#End Region
    '***************************************************************
    '       Esporta DXF
    '***************************************************************
#Region "EsportaDXF"
    ''' <summary>
    ''' Exports the whole current drawing to DXF, including hatches.
    ''' </summary>
    Private Sub EsportaInDXFToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EsportaInDXFToolStripMenuItem1.Click
        Dim opzesporta As New MideVan.Cad.OpzEsportaDxf
        opzesporta.EsportaRetini = True
        g_dp.ProgSalvaDXF(SaveFileDialog1, m_minicad, opzesporta)
    End Sub
    ''' <summary>
    ''' Exports only the layers to DXF, without hatches. It builds a separate CadDisegno that holds
    ''' just the "Strati" layer, so the on-screen drawing is left untouched.
    ''' </summary>
    Private Sub EsportaInDXFToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EsportaInDXFToolStripMenuItem2.Click
        Dim mincad As MideVan.CadDisegno
        Dim opzesporta As New MideVan.Cad.OpzEsportaDxf
        opzesporta.EsportaRetini = False

        mincad = New MideVan.CadDisegno
        ' The layer is created and made trappable, selectable and readable before DisegnaStrati
        ' draws into it.
        mincad.Livelli.Crea("Strati")
        mincad.Livelli.StatoIntrappolabile("Strati") = True
        mincad.Livelli.StatoSelezionabile("Strati") = True
        mincad.Livelli.StatoLeggibile("Strati") = True

        DisegnaStrati(mincad)
        g_dp.ProgSalvaDXF(SaveFileDialog1, mincad, opzesporta)
    End Sub
#End Region

    '*********************************************************************************
    '       EsportaHTML
    '*********************************************************************************
#Region "EsportaHTML"
    ''' <summary>
    ''' Toolbar entry for the report. It runs the same checks and the same save call as
    ''' RelazioneToolStripMenuItem1_Click.
    ''' </summary>
    Private Sub CreaHtml_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreaRelazione.Click
        Dim frm As Relazione
        Dim Risp As DialogResult

        If gp_calces = True Then
            frm = New Relazione
            Risp = frm.ShowDialog(Me)
            If Risp = Windows.Forms.DialogResult.OK Then
                '**** Genera Relazione Html
                g_dp.ProgSalvaRelazione(SaveFileDialog1, AddressOf ModuloRelazione.CreaRelazione, True, True, String.Empty)
                '**** Genera Relazione Html
            End If
        Else
            MessageBox.Show("Occorre eseguire il calcolo" & vbCrLf & _
                            "del fattore di sicurezza.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
    End Sub
#End Region

    '*********************************************************************************
    '       OPZIONI VISUALIZZAZIONE
    '*********************************************************************************
#Region "Opzioni Visualizzazione"
    ''' <summary>
    ''' Sets the form background, not the CAD canvas. It has no Handles clause, so it runs only
    ''' where it is wired up in code.
    ''' </summary>
    Private Sub ColoreSfondoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If dlg_colore.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.BackColor = dlg_colore.Color
        End If
    End Sub
#End Region
    '*********************************************************************************
    '       Info
    '       Manuale
    '*********************************************************************************
#Region "Info Manuale"
    Private Sub ContattiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContattiToolStripMenuItem.Click
        ' The same description text is passed from both the menu item and the toolbar button.
        g_dp.ApriInformazioni("Calcolo della stabilità dei pendii in terreni sciolti secondo i metodi all'equilibrio limite.", Me)
    End Sub
    Private Sub Contatti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Contatti.Click
        g_dp.ApriInformazioni("Calcolo della stabilità dei pendii in terreni sciolti secondo i metodi all'equilibrio limite.", Me)
    End Sub

    Private Sub ManualeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManualeToolStripMenuItem.Click
        g_dp.ApriManualePDF()
    End Sub
    Private Sub Manuale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Manuale.Click
        g_dp.ApriManualePDF()
    End Sub
#End Region
    '*********************************************************************************
    '       Colore Sfondo
    '       Calcolatrice
    '       Manda email
    '*********************************************************************************
#Region "Colore Sfondo Calcolatrice InviaMail"
    ''' <summary>
    ''' Changes the content panel and the CAD canvas together, so both show the same background.
    ''' </summary>
    Private Sub ColoreSfondo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColoreSfondo.Click
        If dlg_colore.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ToolStripContainer1.ContentPanel.BackColor = dlg_colore.Color
            m_minicad.BackColor = dlg_colore.Color
        End If
    End Sub

    ''' <summary>
    ''' AvviaCalcolatrice returns False when the calculator could not be started. Only then is a
    ''' warning shown.
    ''' </summary>
    Private Sub CalcolatriceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalcolatriceToolStripMenuItem.Click
        Dim risp As Boolean
        risp = MideVan.App.AvviaCalcolatrice
        If risp = False Then
            MessageBox.Show("Errore nell'apertura della calcolatrice di Windows", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
    Private Sub Calcolatrice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Calcolatrice.Click
        Dim risp As Boolean
        risp = MideVan.App.AvviaCalcolatrice
        If risp = False Then
            MessageBox.Show("Errore nell'apertura della calcolatrice di Windows", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' FileSalva is passed as a delegate, so the support e-mail helper can save the current project
    ''' through SaveFileDialog1 before sending it.
    ''' </summary>
    Private Sub InvioFilePerAssistenzaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InvioFilePerAssistenzaToolStripMenuItem.Click
        g_dp.ApriInvioEMailPerAssistenza(Me, SaveFileDialog1, AddressOf FileSalva)
    End Sub
#End Region
    '*********************************************************************************
    '       DEMO
    '*********************************************************************************

    Private Sub ModalitàDEMOToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModalitàDEMOToolStripMenuItem.Click
        Dim frm As Demo
        Dim Risp As DialogResult
        frm = New Demo
        Risp = frm.ShowDialog(Me)

    End Sub

    '*********************************************************************************
    '       Toolbar
    '*********************************************************************************
    Private Sub ColoreMiniCadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColoreMiniCadToolStripMenuItem.Click
        If dlg_colore.ShowDialog() = Windows.Forms.DialogResult.OK Then
            m_minicad.BackColor = dlg_colore.Color
        End If
    End Sub
    Private Sub CopiaImmagineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopiaImmagineToolStripMenuItem.Click
        m_minicad.CadAppuntiCopiaTutto()
    End Sub
    ''' <summary>
    ''' Saves the drawing as a JPEG. The dialog is set up for .jpg first, and the bitmap is created
    ''' only after the user confirms a file name. It is disposed right after saving.
    ''' </summary>
    Private Sub SalvaImmagineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalvaImmagineToolStripMenuItem.Click
        Dim immagine As Bitmap
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.DefaultExt = "jpg"
        SaveFileDialog1.FileName = "*.jpg"

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            immagine = m_minicad.CadImmagineBitmap(1200)
            immagine.Save(SaveFileDialog1.FileName, Drawing.Imaging.ImageFormat.Jpeg)
            immagine.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Toggle button pattern used by the editing tools below. If the button is already checked, the
    ''' click cancels the current drawing function with FunzAnnulla; if not, it starts the tool. The
    ''' matching menu items always start the tool.
    ''' </summary>
    Private Sub Polilinea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Polilinea.Click
        If Polilinea.Checked = True Then
            FunzAnnulla()
        Else
            FunzAvvia(NumeroFunzione.DisegnaStratoPolilinea)
        End If
    End Sub
    Private Sub PolilineaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PolilineaToolStripMenuItem.Click
        FunzAvvia(NumeroFunzione.DisegnaStratoPolilinea)
    End Sub

    Private Sub Taglia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Taglia.Click
        If Taglia.Checked = True Then
            FunzAnnulla()
        Else
            FunzAvvia(NumeroFunzione.AggiungiPuntoForbice)
        End If
    End Sub
    Private Sub AggiungiPuntoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AggiungiPuntoToolStripMenuItem.Click
        FunzAvvia(NumeroFunzione.AggiungiPuntoForbice)
    End Sub

    Private Sub SpostaPunto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpostaPunto.Click
        If SpostaPunto.Checked = True Then
            FunzAnnulla()
        Else
            FunzAvvia(NumeroFunzione.SpostaPunto)
        End If
    End Sub
    Private Sub SpostaPuntoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpostaPuntoToolStripMenuItem.Click
        FunzAvvia(NumeroFunzione.SpostaPunto)
    End Sub


    Private Sub EliminaPunto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EliminaPunto.Click
        If EliminaPunto.Checked = True Then
            FunzAnnulla()
        Else
            FunzAvvia(NumeroFunzione.EliminaPunto)
        End If
    End Sub
    Private Sub EliminaPuntoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EliminaPuntoToolStripMenuItem.Click
        FunzAvvia(NumeroFunzione.EliminaPunto)
    End Sub

    Private Sub EliminaStrati_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EliminaStrati.Click
        If EliminaStrati.Checked = True Then
            FunzAnnulla()
        Else
            FunzAvvia(NumeroFunzione.EliminaStrati)
        End If
    End Sub
    Private Sub EliminaStratiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EliminaStratiToolStripMenuItem.Click
        FunzAvvia(NumeroFunzione.EliminaStrati)
    End Sub

    ''' <summary>
    ''' The toolbar button's Checked state is read during the redraw, so a full redraw is enough
    ''' here.
    ''' </summary>
    Private Sub Vertici_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Vertici.Click
        CadDisegnaTutto(False)
    End Sub
    ''' <summary>
    ''' The menu item flips the toolbar button's Checked state itself before redrawing, so the menu
    ''' and the toolbar both control the same vertex display setting.
    ''' </summary>
    Private Sub VerticiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerticiToolStripMenuItem.Click
        Vertici.Checked = Not Vertici.Checked
        CadDisegnaTutto(False)
    End Sub

End Class
