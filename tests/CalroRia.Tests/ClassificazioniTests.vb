Imports MideVan
Imports Xunit

' Le classificazioni si fanno nelle loro finestre, come da Form2: si scelgono i punteggi e si preme
' Calcola; il risultato resta nelle variabili che leggono il riepilogo e la relazione.
Public Class ClassificazioniTests

    ''' <summary>
    ''' The six chosen scores add up to 12 + 17 + 15 + 25 + 15 − 5 = 79, and RMRClasse puts 79 in
    ''' the BUONA class. The result is read from the globals after the form is disposed, so the form
    ''' has to store it before it closes.
    ''' </summary>
    <Fact>
    Public Sub RMR_DaiPunteggiScelti_IndiceEClasse()
        AvviaConChiave()
        Using f As New Form3
            f.Show()
            f.rb_p1_Tra100E250.Checked = True     ' 12
            f.rb_p2_Tra75E90.Checked = True       ' 17
            f.rb_p3_Tra0p6E2.Checked = True       ' 15
            f.rb_p4_PocoScabreD.Checked = True    ' 25
            ' Calcola stays disabled while any group has no choice. At this point only the water
            ' group is still unset.
            Assert.False(f.bt_calcola.Enabled)
            f.rb_p5_Nessuna.Checked = True        ' 15
            f.rb_p6i_Favorevole.Checked = True
            f.rb_p6o_Pendii.Checked = True        ' -5
            Assert.True(f.bt_calcola.Enabled)
            f.bt_calcola.PerformClick()
            ' The OK result means the dialog closed itself through Calcola, so the values checked
            ' after the Using block were written by that click.
            Assert.Equal(DialogResult.OK, f.DialogResult)
        End Using
        Assert.True(rmr_compilato)
        Assert.Equal(79, rmr_calcolato)
        Assert.Equal("BUONA", TestoClasseRMR(RMRClasse(rmr_calcolato)))
    End Sub

    <Fact>
    Public Sub RMR89_IlRiempimentoSofficeRestaScelto()
        AvviaConChiave()
        ' The globals are set before the form is created so that loading it restores the saved
        ' fill choice (value 2) into rb_p4_v5_4.
        rmr89_p4_calc = True
        rmr89_p4_v5_val = 2
        rmr89_p4_v5_txt = "- riempimento : Soffice (< 5 mm)"
        Using f As New FormRMR_89
            f.Show()
            Assert.True(f.rb_p4_v5_4.Checked)
        End Using
        ' Opening and disposing the form without a change must leave the stored description as it
        ' was.
        Assert.Equal("- riempimento : Soffice (< 5 mm)", rmr89_p4_v5_txt)
    End Sub

    <Fact>
    Public Sub RSR_ParametroB_RocciaDebolmenteFratturataConGiuntiSuborizzontali()
        AvviaConChiave()
        Using f As New classif_WICKHAM
            f.Show()
            f.br_A2_1_3.Checked = True    ' 15
            f.rb_B_4_6.Checked = True     ' 30, come nella prima colonna
            f.TabControl1.SelectedIndex = 2
            ' A + B = 45: le condizioni dei giunti del secondo gruppo
            Assert.True(f.gb_C2.Enabled)
        End Using
        ' B is read after the form is disposed, so the score chosen on the first tab has to
        ' survive the tab change and the close.
        Assert.Equal(30.0, wick_B_valore)
    End Sub

    <Fact>
    Public Sub GSI_InVersioneDimostrativa_IndiceEClasseNelRiepilogo()
        ' In demo mode the same windows still compute. The four scores chosen here add up to 69.
        AvviaDemo()
        Using f As New Form5
            f.Show()
            f.rb_p1_Tra100E250.Checked = True     ' 12
            f.rb_p2_Tra75E90.Checked = True       ' 17
            f.rb_p3_Tra0p6E2.Checked = True       ' 15
            f.rb_p4_PocoScabreD.Checked = True    ' 25
            f.rb_p6i_MoltoFavorevole.Checked = True
            f.rb_p6o_Gallerie.Checked = True      ' 0
            f.bt_calcola.PerformClick()
        End Using
        ' Acqua fissa a 15, meno 5.
        Assert.Equal(79, gsi_calcolato)
        ' Form2 and Form12 build their text from gsi_calcolato, so they show the value that Form5
        ' computed before it was disposed.
        Using h As New Form2
            h.Show()
            Assert.Contains("GSI =  79", h.txt_noteClassEseguite.Text)
            Assert.Contains("BUONA", h.txt_noteClassEseguite.Text)
        End Using
        ' Ammasso > Classificazioni seguite.
        Using s As New Form12
            s.Show()
            Assert.Contains("GSI =  79", s.TextBox1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub JeK_ServonoTreCoefficientiPerGruppo_PoiNERMRc()
        AvviaConChiave()
        Using f As New classif_JeK
            f.Show()
            ' Only five coefficients are set at first, so the first Calcola has to refuse and
            ' leave jek_compilato False.
            f.cmb_par(0).SelectedIndex = 1    ' 5
            f.cmb_par(1).SelectedIndex = 2    ' 4
            f.cmb_par(5).SelectedIndex = 1    ' 5
            f.cmb_par(6).SelectedIndex = 3    ' 3
            f.cmb_par(9).SelectedIndex = 2    ' 4
            f.bt_calcola.PerformClick()
            Assert.False(jek_compilato)
            Assert.Contains("almeno tre", f.lb_risultato.Text)
            ' A sixth coefficient makes the set acceptable. The six average (5 + 4 + 5 + 3 + 4 +
            ' 3) / 6 = 4, the asserted index. cb_rmrc also asks for the derived RMRc, cohesion,
            ' friction and modulus.
            f.cmb_par(3).SelectedIndex = 3    ' 3
            f.cb_rmrc.Checked = True
            f.bt_calcola.PerformClick()
        End Using
        Assert.True(jek_compilato)
        Assert.Equal(4.0, jek_calcolato)
        Assert.Equal(70.0, jek_rmrc)
        Assert.Equal(350.0, jek_coe)
        Assert.Equal(40.0, jek_phi)
        Assert.Equal(31622.8, jek_E, 1)
        Assert.Equal("> 250 MPa (coefficiente 5)", jek_1_txt)
        ' A parameter left without a choice is reported as non attribuito, and the result is still
        ' computed.
        Assert.Equal("non attribuito", jek_3_txt)
    End Sub

    <Fact>
    Public Sub SMR_FattoriDiRomana_EAzzeramentoDelNuovoLavoro()
        AvviaConChiave()
        Using f As New classif_ROMANA
            f.Show()
            f.TabControl1.SelectedTab = f.TabPage2
            ' The F1 boxes are on TabPage2. DoEvents lets the tab switch finish before the text is
            ' typed.
            Application.DoEvents()
            ' Immersioni a 10° l'una dall'altra attraverso il nord: (1 - sin 10°)² = 0.68.
            f.txt_f1_1.Text = "355"
            f.txt_f1_2.Text = "5"
            f.bt_calcola_f1.PerformClick()
            Assert.Equal(0.68, roma_F1_valore)
            ' Giunto inclinato come il versante: -25; dieci gradi meno: -50.
            f.txt_f2_1.Text = "40"
            f.txt_f3_2.Text = "40"
            f.bt_calcola_f3.PerformClick()
            Assert.Equal(-25, roma_F3_valore)
            f.txt_f3_2.Text = "50"
            f.bt_calcola_f3.PerformClick()
            Assert.Equal(-50, roma_F3_valore)
            ' Choosing an excavation method writes its factor to the global at once, with no
            ' Calcola.
            f.rb_F4_2.Checked = True
            Assert.Equal(10, roma_F4_valore)
        End Using
        ' Un nuovo lavoro toglie anche il metodo di scavo.
        ResetTutto()
        ' After ResetTutto a new form must show no method, so the reset and the form's loading
        ' agree on the empty state.
        Using f As New classif_ROMANA
            f.Show()
            Assert.False(f.rb_F4_2.Checked)
            Assert.Equal(0, roma_F4_valore)
        End Using
    End Sub

    <Fact>
    Public Sub Q_FinestraCompleta_CalcolaDaiGruppiDiScelte()
        AvviaConChiave()
        ' All choices except SRF are preset as globals before the form loads. The form reflects
        ' them in RadioButton9, and Button1 waits for an SRF choice.
        q_rqd = 80
        q_jn_scelto = QSceltaJn.DueFam          ' 4
        q_jr_scelto = QSceltaJr.ScabriOnd       ' 3
        q_ja_scelto = QSceltaJa.ParetiNonAlt    ' 1
        q_jw_scelto = QSceltaJw.SenzaA          ' 1
        Using f As New Form4
            f.Show()
            Assert.True(f.RadioButton9.Checked)
            Assert.False(f.Button1.Enabled)
            ' Le scelte di gruppi diversi stanno in schede diverse e non si escludono.
            f.RadioButton50.Checked = True          ' SRF 1
            Assert.True(f.RadioButton9.Checked)
            Assert.True(f.Button1.Enabled)
            ' Button3 derives the RQD from the value in TextBox1 and overwrites the preset 80 with
            ' 82.
            f.TextBox1.Text = "10"
            f.Button3.PerformClick()
            Assert.Equal(82, q_rqd)
        End Using
        ' With the chosen groups, 82 / 4 × 3 / 1 × 1 / 1 = 61.5, asserted as 61.
        Assert.Equal(61, QCalcola())
    End Sub

End Class
