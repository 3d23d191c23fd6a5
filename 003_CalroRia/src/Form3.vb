''' <summary>
''' Classificazione di Bieniawski (1976), indice RMR: una scelta per ogni parametro A1..A5 e per
''' l'orientamento delle discontinuità; Calcola somma i punteggi con RMRCalcola e la classe è
''' quella di RMRClasse. Le scelte stanno nelle variabili rmr_*_scelto, come in Form4 per Q.
''' </summary>
Public Class Form3

    ''' <summary>
    ''' Set while ImpostaControlli changes Checked from code. The handlers return early, so those
    ''' changes neither overwrite the rmr_* choices nor call ImpostaControlli again.
    ''' </summary>
    Private disattiva As Boolean

    Public Sub New()
        InitializeComponent()
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

    ''' <summary>Ridisegna i controlli dalle variabili rmr_*; Calcola si abilita a scelte complete.</summary>
    Private Sub ImpostaControlli()
        ' Data flows one way here: the global rmr_* choices set every radio button, and each
        ' button is checked only when its value equals the stored choice.
        disattiva = True
        ' A parameter left at NonScelto leaves every button of its group unchecked.
        rb_p1_MaggioreDi250.Checked = (rmr_p1_scelto = RMRSceltaP1.MaggioreDi250)
        rb_p1_Tra100E250.Checked = (rmr_p1_scelto = RMRSceltaP1.Tra100E250)
        rb_p1_Tra50E100.Checked = (rmr_p1_scelto = RMRSceltaP1.Tra50E100)
        rb_p1_Tra25E50.Checked = (rmr_p1_scelto = RMRSceltaP1.Tra25E50)
        rb_p1_Tra5E25.Checked = (rmr_p1_scelto = RMRSceltaP1.Tra5E25)
        rb_p1_Tra1E5.Checked = (rmr_p1_scelto = RMRSceltaP1.Tra1E5)
        rb_p1_MinoreDi1.Checked = (rmr_p1_scelto = RMRSceltaP1.MinoreDi1)
        rb_p2_Tra90E100.Checked = (rmr_p2_scelto = RMRSceltaP2.Tra90E100)
        rb_p2_Tra75E90.Checked = (rmr_p2_scelto = RMRSceltaP2.Tra75E90)
        rb_p2_Tra50E75.Checked = (rmr_p2_scelto = RMRSceltaP2.Tra50E75)
        rb_p2_Tra25E50.Checked = (rmr_p2_scelto = RMRSceltaP2.Tra25E50)
        rb_p2_MinoreDi25.Checked = (rmr_p2_scelto = RMRSceltaP2.MinoreDi25)
        rb_p3_MaggioreDi2.Checked = (rmr_p3_scelto = RMRSceltaP3.MaggioreDi2)
        rb_p3_Tra0p6E2.Checked = (rmr_p3_scelto = RMRSceltaP3.Tra0p6E2)
        rb_p3_Tra0p2E0p6.Checked = (rmr_p3_scelto = RMRSceltaP3.Tra0p2E0p6)
        rb_p3_Tra60E200.Checked = (rmr_p3_scelto = RMRSceltaP3.Tra60E200)
        rb_p3_MinoreDi60.Checked = (rmr_p3_scelto = RMRSceltaP3.MinoreDi60)
        rb_p4_MoltoScabre.Checked = (rmr_p4_scelto = RMRSceltaP4.MoltoScabre)
        rb_p4_PocoScabreD.Checked = (rmr_p4_scelto = RMRSceltaP4.PocoScabreD)
        rb_p4_PocoScabreS.Checked = (rmr_p4_scelto = RMRSceltaP4.PocoScabreS)
        rb_p4_Lisce.Checked = (rmr_p4_scelto = RMRSceltaP4.Lisce)
        rb_p4_RiempS.Checked = (rmr_p4_scelto = RMRSceltaP4.RiempS)
        rb_p5_Nessuna.Checked = (rmr_p5_scelto = RMRSceltaP5.Nessuna)
        rb_p5_MinoreDi10.Checked = (rmr_p5_scelto = RMRSceltaP5.MinoreDi10)
        rb_p5_Tra10E25.Checked = (rmr_p5_scelto = RMRSceltaP5.Tra10E25)
        rb_p5_Tra25E125.Checked = (rmr_p5_scelto = RMRSceltaP5.Tra25E125)
        rb_p5_MaggioreDi125.Checked = (rmr_p5_scelto = RMRSceltaP5.MaggioreDi125)
        rb_p6i_MoltoFavorevole.Checked = (rmr_p6i_scelto = RMRSceltaP6tipoInclinazione.MoltoFavorevole)
        rb_p6i_Favorevole.Checked = (rmr_p6i_scelto = RMRSceltaP6tipoInclinazione.Favorevole)
        rb_p6i_Mediocre.Checked = (rmr_p6i_scelto = RMRSceltaP6tipoInclinazione.Mediocre)
        rb_p6i_Sfavorevole.Checked = (rmr_p6i_scelto = RMRSceltaP6tipoInclinazione.Sfavorevole)
        rb_p6i_MoltoSfavorevole.Checked = (rmr_p6i_scelto = RMRSceltaP6tipoInclinazione.MoltoSfavorevole)
        rb_p6o_Gallerie.Checked = (rmr_p6o_scelto = RMRSceltaP6tipoOpera.Gallerie)
        rb_p6o_Fondazioni.Checked = (rmr_p6o_scelto = RMRSceltaP6tipoOpera.Fondazioni)
        rb_p6o_Pendii.Checked = (rmr_p6o_scelto = RMRSceltaP6tipoOpera.Pendii)
        ' All seven choices are compared, because And does not short-circuit. Calcola is enabled
        ' only when no choice is NonScelto; if only the work type is missing, it stays disabled.
        bt_calcola.Enabled = rmr_p1_scelto <> RMRSceltaP1.NonScelto And rmr_p2_scelto <> RMRSceltaP2.NonScelto And rmr_p3_scelto <> RMRSceltaP3.NonScelto And rmr_p4_scelto <> RMRSceltaP4.NonScelto And rmr_p5_scelto <> RMRSceltaP5.NonScelto And rmr_p6i_scelto <> RMRSceltaP6tipoInclinazione.NonScelto And rmr_p6o_scelto <> RMRSceltaP6tipoOpera.NonScelto
        ' The result shows only after a calculation. Changing a choice does not clear
        ' rmr_compilato, so the label keeps the last computed RMR until Calcola runs again.
        If rmr_compilato Then
            lb_risultato.Text = String.Format("RMR = {0} - classe {1}", rmr_calcolato, TestoClasseRMR(RMRClasse(rmr_calcolato)))
        Else
            lb_risultato.Text = String.Empty
        End If
        disattiva = False
    End Sub

    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The controls are filled from the stored choices when the form opens, so earlier answers
        ' reappear.
        ImpostaControlli()
    End Sub

    Private Sub rb_p1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p1_MaggioreDi250.CheckedChanged, rb_p1_Tra100E250.CheckedChanged, rb_p1_Tra50E100.CheckedChanged, rb_p1_Tra25E50.CheckedChanged, rb_p1_Tra5E25.CheckedChanged, rb_p1_Tra1E5.CheckedChanged, rb_p1_MinoreDi1.CheckedChanged
        ' CheckedChanged fires for the button losing its check and for the one gaining it. Only
        ' the one now checked goes on; moving from MaggioreDi250 to Tra50E100 records only
        ' Tra50E100.
        If disattiva OrElse Not CType(sender, RadioButton).Checked Then Return
        If sender Is rb_p1_MaggioreDi250 Then
            rmr_p1_scelto = RMRSceltaP1.MaggioreDi250
        ElseIf sender Is rb_p1_Tra100E250 Then
            rmr_p1_scelto = RMRSceltaP1.Tra100E250
        ElseIf sender Is rb_p1_Tra50E100 Then
            rmr_p1_scelto = RMRSceltaP1.Tra50E100
        ElseIf sender Is rb_p1_Tra25E50 Then
            rmr_p1_scelto = RMRSceltaP1.Tra25E50
        ElseIf sender Is rb_p1_Tra5E25 Then
            rmr_p1_scelto = RMRSceltaP1.Tra5E25
        ElseIf sender Is rb_p1_Tra1E5 Then
            rmr_p1_scelto = RMRSceltaP1.Tra1E5
        ElseIf sender Is rb_p1_MinoreDi1 Then
            rmr_p1_scelto = RMRSceltaP1.MinoreDi1
        End If
        ' The resync re-checks the group and works out again whether Calcola can be enabled.
        ImpostaControlli()
    End Sub

    Private Sub rb_p2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p2_Tra90E100.CheckedChanged, rb_p2_Tra75E90.CheckedChanged, rb_p2_Tra50E75.CheckedChanged, rb_p2_Tra25E50.CheckedChanged, rb_p2_MinoreDi25.CheckedChanged
        ' Same pattern as parameter 1, over five buttons.
        If disattiva OrElse Not CType(sender, RadioButton).Checked Then Return
        If sender Is rb_p2_Tra90E100 Then
            rmr_p2_scelto = RMRSceltaP2.Tra90E100
        ElseIf sender Is rb_p2_Tra75E90 Then
            rmr_p2_scelto = RMRSceltaP2.Tra75E90
        ElseIf sender Is rb_p2_Tra50E75 Then
            rmr_p2_scelto = RMRSceltaP2.Tra50E75
        ElseIf sender Is rb_p2_Tra25E50 Then
            rmr_p2_scelto = RMRSceltaP2.Tra25E50
        ElseIf sender Is rb_p2_MinoreDi25 Then
            rmr_p2_scelto = RMRSceltaP2.MinoreDi25
        End If
        ' The resync after each choice keeps the state of Calcola current.
        ImpostaControlli()
    End Sub

    Private Sub rb_p3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p3_MaggioreDi2.CheckedChanged, rb_p3_Tra0p6E2.CheckedChanged, rb_p3_Tra0p2E0p6.CheckedChanged, rb_p3_Tra60E200.CheckedChanged, rb_p3_MinoreDi60.CheckedChanged
        ' Same pattern for parameter 3, over five buttons, taking the button names as they stand.
        If disattiva OrElse Not CType(sender, RadioButton).Checked Then Return
        If sender Is rb_p3_MaggioreDi2 Then
            rmr_p3_scelto = RMRSceltaP3.MaggioreDi2
        ElseIf sender Is rb_p3_Tra0p6E2 Then
            rmr_p3_scelto = RMRSceltaP3.Tra0p6E2
        ElseIf sender Is rb_p3_Tra0p2E0p6 Then
            rmr_p3_scelto = RMRSceltaP3.Tra0p2E0p6
        ElseIf sender Is rb_p3_Tra60E200 Then
            rmr_p3_scelto = RMRSceltaP3.Tra60E200
        ElseIf sender Is rb_p3_MinoreDi60 Then
            rmr_p3_scelto = RMRSceltaP3.MinoreDi60
        End If
        ImpostaControlli()
    End Sub

    Private Sub rb_p4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p4_MoltoScabre.CheckedChanged, rb_p4_PocoScabreD.CheckedChanged, rb_p4_PocoScabreS.CheckedChanged, rb_p4_Lisce.CheckedChanged, rb_p4_RiempS.CheckedChanged
        ' Same pattern for parameter 4, over five buttons.
        If disattiva OrElse Not CType(sender, RadioButton).Checked Then Return
        If sender Is rb_p4_MoltoScabre Then
            rmr_p4_scelto = RMRSceltaP4.MoltoScabre
        ElseIf sender Is rb_p4_PocoScabreD Then
            rmr_p4_scelto = RMRSceltaP4.PocoScabreD
        ElseIf sender Is rb_p4_PocoScabreS Then
            rmr_p4_scelto = RMRSceltaP4.PocoScabreS
        ElseIf sender Is rb_p4_Lisce Then
            rmr_p4_scelto = RMRSceltaP4.Lisce
        ElseIf sender Is rb_p4_RiempS Then
            rmr_p4_scelto = RMRSceltaP4.RiempS
        End If
        ImpostaControlli()
    End Sub

    Private Sub rb_p5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p5_Nessuna.CheckedChanged, rb_p5_MinoreDi10.CheckedChanged, rb_p5_Tra10E25.CheckedChanged, rb_p5_Tra25E125.CheckedChanged, rb_p5_MaggioreDi125.CheckedChanged
        ' Same pattern for parameter 5, over five buttons.
        If disattiva OrElse Not CType(sender, RadioButton).Checked Then Return
        If sender Is rb_p5_Nessuna Then
            rmr_p5_scelto = RMRSceltaP5.Nessuna
        ElseIf sender Is rb_p5_MinoreDi10 Then
            rmr_p5_scelto = RMRSceltaP5.MinoreDi10
        ElseIf sender Is rb_p5_Tra10E25 Then
            rmr_p5_scelto = RMRSceltaP5.Tra10E25
        ElseIf sender Is rb_p5_Tra25E125 Then
            rmr_p5_scelto = RMRSceltaP5.Tra25E125
        ElseIf sender Is rb_p5_MaggioreDi125 Then
            rmr_p5_scelto = RMRSceltaP5.MaggioreDi125
        End If
        ImpostaControlli()
    End Sub

    Private Sub rb_p6i_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p6i_MoltoFavorevole.CheckedChanged, rb_p6i_Favorevole.CheckedChanged, rb_p6i_Mediocre.CheckedChanged, rb_p6i_Sfavorevole.CheckedChanged, rb_p6i_MoltoSfavorevole.CheckedChanged
        ' Same pattern for the orientation rating, over five buttons.
        If disattiva OrElse Not CType(sender, RadioButton).Checked Then Return
        If sender Is rb_p6i_MoltoFavorevole Then
            rmr_p6i_scelto = RMRSceltaP6tipoInclinazione.MoltoFavorevole
        ElseIf sender Is rb_p6i_Favorevole Then
            rmr_p6i_scelto = RMRSceltaP6tipoInclinazione.Favorevole
        ElseIf sender Is rb_p6i_Mediocre Then
            rmr_p6i_scelto = RMRSceltaP6tipoInclinazione.Mediocre
        ElseIf sender Is rb_p6i_Sfavorevole Then
            rmr_p6i_scelto = RMRSceltaP6tipoInclinazione.Sfavorevole
        ElseIf sender Is rb_p6i_MoltoSfavorevole Then
            rmr_p6i_scelto = RMRSceltaP6tipoInclinazione.MoltoSfavorevole
        End If
        ImpostaControlli()
    End Sub

    Private Sub rb_p6o_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p6o_Gallerie.CheckedChanged, rb_p6o_Fondazioni.CheckedChanged, rb_p6o_Pendii.CheckedChanged
        ' Same pattern for the type of work, over three buttons. It is the last choice Calcola
        ' needs.
        If disattiva OrElse Not CType(sender, RadioButton).Checked Then Return
        If sender Is rb_p6o_Gallerie Then
            rmr_p6o_scelto = RMRSceltaP6tipoOpera.Gallerie
        ElseIf sender Is rb_p6o_Fondazioni Then
            rmr_p6o_scelto = RMRSceltaP6tipoOpera.Fondazioni
        ElseIf sender Is rb_p6o_Pendii Then
            rmr_p6o_scelto = RMRSceltaP6tipoOpera.Pendii
        End If
        ImpostaControlli()
    End Sub

    Private Sub bt_calcola_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_calcola.Click
        ' In demo mode the form closes without computing. DialogResult is not set to OK, so the
        ' dialog closes as Cancel.
        If (g_dp.DemoAttiva) Then
            MessageBox.Show("In modalità DEMO è possibile eseguire solamente la Classificazione GSI.", "versione DEMO", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
            Exit Sub
        End If
        ' The score is computed from the stored choices and marked as compiled, so the label and
        ' later openings show it.
        rmr_calcolato = RMRCalcola()
        rmr_compilato = True
        ImpostaControlli()
        ' OK tells the caller that a new RMR was computed.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub bt_azzera_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_azzera.Click
        ' After the reset the controls are filled again from the reset values, which also updates
        ' the state of Calcola and the result label.
        ResetDatiRMR()
        ImpostaControlli()
    End Sub

End Class
