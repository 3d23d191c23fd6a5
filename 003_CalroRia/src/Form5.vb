''' <summary>
''' Indice GSI (Geological Strength Index) dai parametri dell'RMR, con le venute d'acqua fisse
''' (asciutto): una scelta per ogni parametro e per l'orientamento delle discontinuità; Calcola
''' usa GSICalcola e la classe è quella di GSIClasse. È la classificazione che la versione
''' dimostrativa consente. Le scelte stanno nelle variabili gsi_*_scelto.
''' </summary>
Public Class Form5

    ''' <summary>
    ''' Guard flag that is true while ImpostaControlli sets the Checked values. During that time the
    ''' CheckedChanged handlers return at once, so they neither write those programmatic changes
    ''' back into the gsi_* choices nor call ImpostaControlli again from inside itself.
    ''' </summary>
    Private disattiva As Boolean

    Public Sub New()
        InitializeComponent()
        ' This runs after InitializeComponent, so the form's controls already exist when the
        ' scaling is applied to Me.
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

    ''' <summary>Ridisegna i controlli dalle variabili gsi_*; Calcola si abilita a scelte complete.</summary>
    Private Sub ImpostaControlli()
        ' Setting Checked on a radio button raises CheckedChanged. The flag is raised before the
        ' first assignment and lowered only at the end, so every handler fired by this method
        ' ignores the change.
        disattiva = True
        ' Each button is checked only when the stored choice equals its own value. A group whose
        ' variable is still NonScelto therefore shows with no button checked.
        rb_p1_MaggioreDi250.Checked = (gsi_p1_scelto = GSISceltaP1.MaggioreDi250)
        rb_p1_Tra100E250.Checked = (gsi_p1_scelto = GSISceltaP1.Tra100E250)
        rb_p1_Tra50E100.Checked = (gsi_p1_scelto = GSISceltaP1.Tra50E100)
        rb_p1_Tra25E50.Checked = (gsi_p1_scelto = GSISceltaP1.Tra25E50)
        rb_p1_Tra5E25.Checked = (gsi_p1_scelto = GSISceltaP1.Tra5E25)
        rb_p1_Tra1E5.Checked = (gsi_p1_scelto = GSISceltaP1.Tra1E5)
        rb_p1_MinoreDi1.Checked = (gsi_p1_scelto = GSISceltaP1.MinoreDi1)
        rb_p2_Tra90E100.Checked = (gsi_p2_scelto = GSISceltaP2.Tra90E100)
        rb_p2_Tra75E90.Checked = (gsi_p2_scelto = GSISceltaP2.Tra75E90)
        rb_p2_Tra50E75.Checked = (gsi_p2_scelto = GSISceltaP2.Tra50E75)
        rb_p2_Tra25E50.Checked = (gsi_p2_scelto = GSISceltaP2.Tra25E50)
        rb_p2_MinoreDi25.Checked = (gsi_p2_scelto = GSISceltaP2.MinoreDi25)
        rb_p3_MaggioreDi2.Checked = (gsi_p3_scelto = GSISceltaP3.MaggioreDi2)
        rb_p3_Tra0p6E2.Checked = (gsi_p3_scelto = GSISceltaP3.Tra0p6E2)
        rb_p3_Tra0p2E0p6.Checked = (gsi_p3_scelto = GSISceltaP3.Tra0p2E0p6)
        rb_p3_Tra60E200.Checked = (gsi_p3_scelto = GSISceltaP3.Tra60E200)
        rb_p3_MinoreDi60.Checked = (gsi_p3_scelto = GSISceltaP3.MinoreDi60)
        rb_p4_MoltoScabre.Checked = (gsi_p4_scelto = GSISceltaP4.MoltoScabre)
        rb_p4_PocoScabreD.Checked = (gsi_p4_scelto = GSISceltaP4.PocoScabreD)
        rb_p4_PocoScabreS.Checked = (gsi_p4_scelto = GSISceltaP4.PocoScabreS)
        rb_p4_Lisce.Checked = (gsi_p4_scelto = GSISceltaP4.Lisce)
        rb_p4_RiempS.Checked = (gsi_p4_scelto = GSISceltaP4.RiempS)
        rb_p6i_MoltoFavorevole.Checked = (gsi_p6i_scelto = GSISceltaP6tipoInclinazione.MoltoFavorevole)
        rb_p6i_Favorevole.Checked = (gsi_p6i_scelto = GSISceltaP6tipoInclinazione.Favorevole)
        rb_p6i_Mediocre.Checked = (gsi_p6i_scelto = GSISceltaP6tipoInclinazione.Mediocre)
        rb_p6i_Sfavorevole.Checked = (gsi_p6i_scelto = GSISceltaP6tipoInclinazione.Sfavorevole)
        rb_p6i_MoltoSfavorevole.Checked = (gsi_p6i_scelto = GSISceltaP6tipoInclinazione.MoltoSfavorevole)
        rb_p6o_Gallerie.Checked = (gsi_p6o_scelto = GSISceltaP6tipoOpera.Gallerie)
        rb_p6o_Fondazioni.Checked = (gsi_p6o_scelto = GSISceltaP6tipoOpera.Fondazioni)
        rb_p6o_Pendii.Checked = (gsi_p6o_scelto = GSISceltaP6tipoOpera.Pendii)
        ' And, unlike AndAlso, evaluates all six comparisons, and the button is enabled only when
        ' none of the six choices is NonScelto. For example, with p1 to p4 and p6i set but p6o
        ' still NonScelto, Calcola stays disabled.
        bt_calcola.Enabled = gsi_p1_scelto <> GSISceltaP1.NonScelto And gsi_p2_scelto <> GSISceltaP2.NonScelto And gsi_p3_scelto <> GSISceltaP3.NonScelto And gsi_p4_scelto <> GSISceltaP4.NonScelto And gsi_p6i_scelto <> GSISceltaP6tipoInclinazione.NonScelto And gsi_p6o_scelto <> GSISceltaP6tipoOpera.NonScelto
        ' The result line appears only once a calculation has been stored. gsi_calcolato goes
        ' through GSIClasse and then TestoClasseGSI to build text of the form "GSI = value -
        ' classe text". Otherwise the label is blanked, which happens after a reset that leaves
        ' gsi_compilato false.
        If gsi_compilato Then
            lb_risultato.Text = String.Format("GSI = {0} - classe {1}", gsi_calcolato, TestoClasseGSI(GSIClasse(gsi_calcolato)))
        Else
            lb_risultato.Text = String.Empty
        End If
        disattiva = False
    End Sub

    ''' <summary>
    ''' The choices live in variables outside the form, so on load the controls are set from
    ''' whatever values a previous opening or a reset left behind.
    ''' </summary>
    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ImpostaControlli()
    End Sub

    ''' <summary>
    ''' One handler serves all seven p1 buttons. CheckedChanged fires both for the button losing the
    ''' check and for the one gaining it, so the Checked test keeps only the newly selected button.
    ''' After storing its choice, ImpostaControlli refreshes the group and the Calcola button.
    ''' </summary>
    Private Sub rb_p1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p1_MaggioreDi250.CheckedChanged, rb_p1_Tra100E250.CheckedChanged, rb_p1_Tra50E100.CheckedChanged, rb_p1_Tra25E50.CheckedChanged, rb_p1_Tra5E25.CheckedChanged, rb_p1_Tra1E5.CheckedChanged, rb_p1_MinoreDi1.CheckedChanged
        If disattiva OrElse Not CType(sender, RadioButton).Checked Then Return
        If sender Is rb_p1_MaggioreDi250 Then
            gsi_p1_scelto = GSISceltaP1.MaggioreDi250
        ElseIf sender Is rb_p1_Tra100E250 Then
            gsi_p1_scelto = GSISceltaP1.Tra100E250
        ElseIf sender Is rb_p1_Tra50E100 Then
            gsi_p1_scelto = GSISceltaP1.Tra50E100
        ElseIf sender Is rb_p1_Tra25E50 Then
            gsi_p1_scelto = GSISceltaP1.Tra25E50
        ElseIf sender Is rb_p1_Tra5E25 Then
            gsi_p1_scelto = GSISceltaP1.Tra5E25
        ElseIf sender Is rb_p1_Tra1E5 Then
            gsi_p1_scelto = GSISceltaP1.Tra1E5
        ElseIf sender Is rb_p1_MinoreDi1 Then
            gsi_p1_scelto = GSISceltaP1.MinoreDi1
        End If
        ImpostaControlli()
    End Sub

    ''' <summary>
    ''' Same pattern as the p1 handler, applied to the five p2 buttons. An unmatched sender leaves
    ''' gsi_p2_scelto unchanged but still refreshes the controls.
    ''' </summary>
    Private Sub rb_p2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p2_Tra90E100.CheckedChanged, rb_p2_Tra75E90.CheckedChanged, rb_p2_Tra50E75.CheckedChanged, rb_p2_Tra25E50.CheckedChanged, rb_p2_MinoreDi25.CheckedChanged
        If disattiva OrElse Not CType(sender, RadioButton).Checked Then Return
        If sender Is rb_p2_Tra90E100 Then
            gsi_p2_scelto = GSISceltaP2.Tra90E100
        ElseIf sender Is rb_p2_Tra75E90 Then
            gsi_p2_scelto = GSISceltaP2.Tra75E90
        ElseIf sender Is rb_p2_Tra50E75 Then
            gsi_p2_scelto = GSISceltaP2.Tra50E75
        ElseIf sender Is rb_p2_Tra25E50 Then
            gsi_p2_scelto = GSISceltaP2.Tra25E50
        ElseIf sender Is rb_p2_MinoreDi25 Then
            gsi_p2_scelto = GSISceltaP2.MinoreDi25
        End If
        ImpostaControlli()
    End Sub

    ''' <summary>
    ''' Same pattern for the five p3 buttons. Their value is the only thing written here; the result
    ''' label is not recalculated until Calcola is pressed.
    ''' </summary>
    Private Sub rb_p3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p3_MaggioreDi2.CheckedChanged, rb_p3_Tra0p6E2.CheckedChanged, rb_p3_Tra0p2E0p6.CheckedChanged, rb_p3_Tra60E200.CheckedChanged, rb_p3_MinoreDi60.CheckedChanged
        If disattiva OrElse Not CType(sender, RadioButton).Checked Then Return
        If sender Is rb_p3_MaggioreDi2 Then
            gsi_p3_scelto = GSISceltaP3.MaggioreDi2
        ElseIf sender Is rb_p3_Tra0p6E2 Then
            gsi_p3_scelto = GSISceltaP3.Tra0p6E2
        ElseIf sender Is rb_p3_Tra0p2E0p6 Then
            gsi_p3_scelto = GSISceltaP3.Tra0p2E0p6
        ElseIf sender Is rb_p3_Tra60E200 Then
            gsi_p3_scelto = GSISceltaP3.Tra60E200
        ElseIf sender Is rb_p3_MinoreDi60 Then
            gsi_p3_scelto = GSISceltaP3.MinoreDi60
        End If
        ImpostaControlli()
    End Sub

    ''' <summary>
    ''' Same pattern for the five p4 buttons. Changing a choice after a calculation leaves the
    ''' previous result shown, because gsi_compilato is not cleared here.
    ''' </summary>
    Private Sub rb_p4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p4_MoltoScabre.CheckedChanged, rb_p4_PocoScabreD.CheckedChanged, rb_p4_PocoScabreS.CheckedChanged, rb_p4_Lisce.CheckedChanged, rb_p4_RiempS.CheckedChanged
        If disattiva OrElse Not CType(sender, RadioButton).Checked Then Return
        If sender Is rb_p4_MoltoScabre Then
            gsi_p4_scelto = GSISceltaP4.MoltoScabre
        ElseIf sender Is rb_p4_PocoScabreD Then
            gsi_p4_scelto = GSISceltaP4.PocoScabreD
        ElseIf sender Is rb_p4_PocoScabreS Then
            gsi_p4_scelto = GSISceltaP4.PocoScabreS
        ElseIf sender Is rb_p4_Lisce Then
            gsi_p4_scelto = GSISceltaP4.Lisce
        ElseIf sender Is rb_p4_RiempS Then
            gsi_p4_scelto = GSISceltaP4.RiempS
        End If
        ImpostaControlli()
    End Sub

    ''' <summary>
    ''' The p6i group and the p6o group below are two separate choices for the orientation, and both
    ''' must be set before Calcola is enabled.
    ''' </summary>
    Private Sub rb_p6i_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p6i_MoltoFavorevole.CheckedChanged, rb_p6i_Favorevole.CheckedChanged, rb_p6i_Mediocre.CheckedChanged, rb_p6i_Sfavorevole.CheckedChanged, rb_p6i_MoltoSfavorevole.CheckedChanged
        If disattiva OrElse Not CType(sender, RadioButton).Checked Then Return
        If sender Is rb_p6i_MoltoFavorevole Then
            gsi_p6i_scelto = GSISceltaP6tipoInclinazione.MoltoFavorevole
        ElseIf sender Is rb_p6i_Favorevole Then
            gsi_p6i_scelto = GSISceltaP6tipoInclinazione.Favorevole
        ElseIf sender Is rb_p6i_Mediocre Then
            gsi_p6i_scelto = GSISceltaP6tipoInclinazione.Mediocre
        ElseIf sender Is rb_p6i_Sfavorevole Then
            gsi_p6i_scelto = GSISceltaP6tipoInclinazione.Sfavorevole
        ElseIf sender Is rb_p6i_MoltoSfavorevole Then
            gsi_p6i_scelto = GSISceltaP6tipoInclinazione.MoltoSfavorevole
        End If
        ImpostaControlli()
    End Sub

    ''' <summary>
    ''' Same pattern for the three p6o buttons; it is the last of the six groups checked at the
    ''' Calcola enablement test.
    ''' </summary>
    Private Sub rb_p6o_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p6o_Gallerie.CheckedChanged, rb_p6o_Fondazioni.CheckedChanged, rb_p6o_Pendii.CheckedChanged
        If disattiva OrElse Not CType(sender, RadioButton).Checked Then Return
        If sender Is rb_p6o_Gallerie Then
            gsi_p6o_scelto = GSISceltaP6tipoOpera.Gallerie
        ElseIf sender Is rb_p6o_Fondazioni Then
            gsi_p6o_scelto = GSISceltaP6tipoOpera.Fondazioni
        ElseIf sender Is rb_p6o_Pendii Then
            gsi_p6o_scelto = GSISceltaP6tipoOpera.Pendii
        End If
        ImpostaControlli()
    End Sub

    ''' <summary>
    ''' The order matters. The result is stored and gsi_compilato set before ImpostaControlli, so
    ''' the label reflects the new value, and the caller then sees DialogResult.OK with
    ''' gsi_calcolato already filled in.
    ''' </summary>
    Private Sub bt_calcola_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_calcola.Click
        gsi_calcolato = GSICalcola()
        gsi_compilato = True
        ImpostaControlli()
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' ResetDatiGSI runs before ImpostaControlli so the radio buttons, the Calcola button and the
    ''' result label are redrawn from the values it leaves. Unlike Calcola, this keeps the dialog
    ''' open.
    ''' </summary>
    Private Sub bt_azzera_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_azzera.Click
        ResetDatiGSI()
        ImpostaControlli()
    End Sub

End Class
