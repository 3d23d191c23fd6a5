' Edits the concrete and steel material parameters held in the shared object dt and shows the
' values derived from them. Load fills the three drop-down lists and calls aggiorna_pannello_08,
' which rewrites every field from dt. Each commit writes one value into dt and then calls that
' same refresh: Enter or leaving a text box, a list selection, or a copy or load button. The flag
' disattClickLoc is shared by all handlers; while it is 1 they ignore events, so the changes the
' refresh itself makes are not written back. OK can save dt to one or two files, sets
' Module1.accettato and closes the hosting form.
Imports p_calsez.materialiCA08_funzioniedati

Public Class finMat
    ''' <summary>
    ''' Starts at 1 so events raised before Load runs are ignored; 0 means user edits are accepted.
    ''' </summary>
    Dim disattClickLoc As Integer = 1
    ''' <summary>
    ''' Commits only on Enter; any other key leaves the text uncommitted until the box loses focus.
    ''' </summary>
    Public Sub TbKeyDown(ByVal Tb As TextBox, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            TbValuta(Tb)
        End If
    End Sub
    Public Sub TbValuta(ByVal Tb As TextBox)
        ' Also skips read-only boxes, so text in the fields of a predefined class or steel type is
        ' never written into dt.
        If disattClickLoc = 1 Or Tb.ReadOnly = True Then Exit Sub

        ' Held at 1 during the update so that focus or list events caused by the refresh do not
        ' re-enter this method. It is reset to 0 at the end whichever branch ran, including when
        ' no branch matched.
        disattClickLoc = 1

        ' Boxes are matched by reference, not by name; a box not listed here changes nothing in
        ' dt.
        If Tb Is Descr_c Then
            dt.m81_ClADes = Descr_c.Text
            aggiorna_pannello_08()

        ElseIf Tb Is fck_c Then
            ' Never throws. Text is read with the current culture's decimal separator first;
            ' otherwise Val is used, so empty or non-numeric text stores 0, and reading stops at
            ' the first character it cannot parse.
            dt.m81_ClAfck = LeggiNumero(fck_c.Text)
            aggiorna_pannello_08()

        ElseIf Tb Is Ec2_c Then
            ' The typed value is divided by m81_MOLEPS, the inverse of the multiplication the
            ' refresh uses to display it. A value typed and shown again therefore comes back as
            ' the same number, within rounding to 3 decimals.
            dt.m81_ClAec2 = LeggiNumero(Ec2_c.Text) / m81_MOLEPS
            aggiorna_pannello_08()

        ElseIf Tb Is Ecu_c Then
            dt.m81_ClAecu = LeggiNumero(Ecu_c.Text) / m81_MOLEPS
            aggiorna_pannello_08()

        ElseIf Tb Is gammac_c Then
            dt.m81_ClAgammaC = LeggiNumero(gammac_c.Text)
            aggiorna_pannello_08()

        ElseIf Tb Is Alfacc_c Then
            dt.m81_alfacc = LeggiNumero(Alfacc_c.Text)
            aggiorna_pannello_08()

            '-----------------'ACCIAIO

        ElseIf Tb Is DescrAcc_c Then
            dt.m81_AcADes = DescrAcc_c.Text
            aggiorna_pannello_08()

        ElseIf Tb Is fyk_c Then
            dt.m81_AcAfyk = LeggiNumero(fyk_c.Text)
            aggiorna_pannello_08()

        ElseIf Tb Is Euk_c Then
            dt.m81_AcAEuk = LeggiNumero(Euk_c.Text) / m81_MOLEPS
            aggiorna_pannello_08()

        ElseIf Tb Is kacc_c Then
            ' k is stored in the slot of m81_AccK chosen by the current steel type, so each type
            ' keeps its own value; this needs a type to be selected in TipoAcciaio_c.
            dt.m81_AccK(TipoAcciaio_c.SelectedIndex) = LeggiNumero(kacc_c.Text)
            aggiorna_pannello_08()

        ElseIf Tb Is gammas_c Then
            dt.m81_AcAgammaS = LeggiNumero(gammas_c.Text)
            aggiorna_pannello_08()

        ElseIf Tb Is Es_c Then
            dt.m81_AcAEs = LeggiNumero(Es_c.Text)
            aggiorna_pannello_08()

        ElseIf Tb Is omog_c Then
            dt.m81_AcAomog = LeggiNumero(omog_c.Text)
            aggiorna_pannello_08()

        ElseIf Tb Is alfa_c Then
            dt.m81_alfa = LeggiNumero(alfa_c.Text)
            aggiorna_pannello_08()

        End If

        disattClickLoc = 0
    End Sub

    Private Sub finMat_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Set to 0 before the lists are filled; aggiorna_pannello_08 raises it to 1 again while it
        ' does its own updates.
        disattClickLoc = 0

        crea_classi()
        crea_ambienti()
        crea_TipoAcciaio()

        ' Runs only after the lists exist, since the refresh selects list entries by index.
        aggiorna_pannello_08()


    End Sub

    Private Sub classe_c_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles classe_c.SelectedIndexChanged

        If disattClickLoc = 1 Then Exit Sub

        ' The list index is stored directly as the class pointer; index 16, the last entry, is the
        ' user-editable class (see bloccacontrolloCls).
        dt.m81_puncla = classe_c.SelectedIndex

        aggiorna_pannello_08()
    End Sub
    Public Sub crea_classi()

        Dim i As Integer
        classe_c.Items.Clear()
        ' Fills 17 entries, indices 0 to 16, which is the range m81_puncla is used with.
        For i = 0 To 16

            classe_c.Items.Add(dt.m82_NomCla_(i))

        Next i

    End Sub

    Public Sub crea_ambienti()
        ' Entry order fixes the value stored in m81_ambiente: 0, 1 or 2.
        ambiente_c.Items.Clear()
        ambiente_c.Items.Add("Ordinario")
        ambiente_c.Items.Add("Aggressivo")
        ambiente_c.Items.Add("Molto aggressivo")
    End Sub

    ''' <summary>
    ''' Three types, indices 0 to 2; only index 2 unlocks the steel fields (see bloccacontrolloAcc).
    ''' </summary>
    Public Sub crea_TipoAcciaio()
        TipoAcciaio_c.Items.Clear()
        TipoAcciaio_c.Items.Add(dt.m82_NomAcc_(0))
        TipoAcciaio_c.Items.Add(dt.m82_NomAcc_(1))
        TipoAcciaio_c.Items.Add(dt.m82_NomAcc_(2))
    End Sub

    Public Sub aggiorna_pannello_08()

        ' Saves the caller's flag and restores it at the end instead of forcing 0. A refresh
        ' called from within TbValuta, where the flag is 1, therefore leaves it at 1 for TbValuta
        ' to reset.
        Dim disattClickLocLL As Integer = disattClickLoc
        disattClickLoc = 1
        '----------------
        ambiente_c.SelectedIndex = dt.m81_ambiente

        alfa_c.Text = dt.m82_alfa_()

        '----------------'GENERALI

        classe_c.SelectedIndex = dt.m81_puncla

        Descr_c.Text = dt.m82_DesCls_()
        ' Each editable concrete field gets its read-only state from the current class right after
        ' it is filled.
        bloccacontrolloCls(dt.m81_puncla, Descr_c)
        Rck_c.Text = TestoArr_(dt.m82_rck_(-1), 3)

        fck_c.Text = TestoArr_(dt.m82_fck_(-1), 3)
        bloccacontrolloCls(dt.m81_puncla, fck_c)
        ' The stored strain is multiplied by m81_MOLEPS for display; TbValuta divides by it on
        ' commit.
        Ec2_c.Text = TestoArr_(dt.m82_ec2_() * m81_MOLEPS, 3)
        bloccacontrolloCls(dt.m81_puncla, Ec2_c)
        Ecu_c.Text = TestoArr_(dt.m82_ecu_() * m81_MOLEPS, 3)
        bloccacontrolloCls(dt.m81_puncla, Ecu_c)
        gammac_c.Text = TestoArr_(dt.m82_gammac_(), 3)
        bloccacontrolloCls(dt.m81_puncla, gammac_c)
        Alfacc_c.Text = TestoArr_(dt.m82_alfacc_(), 3)
        bloccacontrolloCls(dt.m81_puncla, Alfacc_c)

        ' The derived values from here on are display-only; none of these boxes has a commit
        ' handler, so they are never read back.
        fcd_c.Text = TestoArr_(dt.m82_fcd_(), 3)
        fcm_c.Text = TestoArr_(dt.m82_fcm_(), 3)
        fctm_c.Text = TestoArr_(dt.m82_fctm_(), 3)
        fctk_c.Text = TestoArr_(dt.m82_fctk_(), 3)
        fctd_c.Text = TestoArr_(dt.m82_fctd_(), 3)
        fcfm_c.Text = TestoArr_(dt.m82_fcfm_(), 3)
        ' Rounded to 0 decimals, so shown as a whole number.
        Ecm_c.Text = TestoArr_(dt.m82_ecm_(), 0)
        fbk_c.Text = TestoArr_(dt.m82_fbk_(), 3)
        fbd_c.Text = TestoArr_(dt.m82_fbd_(), 3)
        fbtd_c.Text = TestoArr_(dt.m82_fbtd_(), 3)

        SammClsRara_c.Text = TestoArr_(dt.m82_SammClsRara_(), 3)
        SammClsQp_c.Text = TestoArr_(dt.m82_SammClsQp_(), 3)
        SammClsTA_c.Text = TestoArr_(dt.m82_SammClsTA_(), 3)

        TauC0_c.Text = TestoArr_(dt.m82_TauC0TA_(), 3)
        TauC1_c.Text = TestoArr_(dt.m82_TauC1TA_(), 3)
        TauB_c.Text = TestoArr_(dt.m82_TauBTA_(), 3)

        fbdese_c.Text = TestoArr_(dt.m82_fbdese_(), 3)

        cmin_c.Text = TestoArr_(dt.m82_cmin_(), 3)
        WdFrequente_c.Text = TestoArr_(dt.m82_WdFrequenteMax_(), 3)
        WdQP_c.Text = TestoArr_(dt.m82_WdQPMax_(), 3)

        '-----------------'ACCIAIO
        TipoAcciaio_c.SelectedIndex = dt.m81_TipAcc

        DescrAcc_c.Text = dt.m82_DesAcc_()
        bloccacontrolloAcc(dt.m81_TipAcc, DescrAcc_c)

        ' Several steel fields, starting here, are assigned straight from dt without TestoArr_.
        ' They therefore appear unrounded, through Visual Basic's implicit conversion from Double
        ' to String.
        fyk_c.Text = dt.m82_fyk_()
        bloccacontrolloAcc(dt.m81_TipAcc, fyk_c)

        ' The hint text shows the admitted k range for the selected type; attenz_c is visible only
        ' for type 0.
        If TipoAcciaio_c.SelectedIndex = 0 Then
            klimiti_c.Text = "( k >= 1.05 )"
            attenz_c.Visible = True
        ElseIf TipoAcciaio_c.SelectedIndex = 1 Then
            klimiti_c.Text = "( 1.15 <= k < 1.35 )"
            attenz_c.Visible = False
        Else
            klimiti_c.Text = "( k >= 1 )"
            attenz_c.Visible = False
        End If

        kacc_c.Text = dt.m82_kacc_()

        fud_c.Text = TestoArr_(dt.m82_fud_(), 2)
        ftk_c.Text = TestoArr_(dt.m82_ftk_(), 2)

        Euk_c.Text = dt.m82_eukacc_() * m81_MOLEPS
        bloccacontrolloAcc(dt.m81_TipAcc, Euk_c)

        gammas_c.Text = dt.m82_gsacc_()
        bloccacontrolloAcc(dt.m81_TipAcc, gammas_c)

        fyd_c.Text = TestoArr_(dt.m82_fyd_(), 2)
        ftd_c.Text = TestoArr_(dt.m82_ftd_(), 2)

        Es_c.Text = dt.m82_esacc_()
        bloccacontrolloAcc(dt.m81_TipAcc, Es_c)

        Epsud_c.Text = dt.m82_eudacc_() * m81_MOLEPS
        Epsyd_c.Text = TestoArr_(dt.m82_eydacc_() * m81_MOLEPS, 3)

        SammAccRara_c.Text = TestoArr_(dt.m82_SammAccRara_(), 3)
        omog_c.Text = dt.m82_omog_()
        bloccacontrolloAcc(dt.m81_TipAcc, omog_c)

        SammAccTA_c.Text = dt.m82_SammAccTA_()
        bloccacontrolloAcc(dt.m81_TipAcc, SammAccTA_c)

        ' Restores the flag saved on entry.
        disattClickLoc = disattClickLocLL
    End Sub


    ''' <summary>
    ''' Makes a concrete field editable only for class 16 and above. For example, puncla 5 gives
    ''' ReadOnly True and puncla 16 gives False; TbValuta then skips the read-only boxes.
    ''' </summary>
    Public Sub bloccacontrolloCls(ByVal puncla As Integer, ByVal txtB As TextBox)

        If puncla < 16 Then
            txtB.ReadOnly = True
        Else
            txtB.ReadOnly = False
        End If

    End Sub
    ''' <summary>
    ''' Same rule for steel: types 0 and 1 lock the field, type 2 unlocks it.
    ''' </summary>
    Public Sub bloccacontrolloAcc(ByVal puntip As Integer, ByVal txtB As TextBox)

        If puntip < 2 Then
            txtB.ReadOnly = True
        Else
            txtB.ReadOnly = False
        End If

    End Sub

    ''' <summary>
    ''' Rounds with Math.Round, whose default midpoint rule rounds to even, then converts to text
    ''' with the current culture's number format. For example, 25.12345 with 3 decimals gives
    ''' 25.123, shown as "25,123" under a comma-decimal culture, and 2.5 with 0 decimals gives 2.
    ''' </summary>
    Function TestoArr_(ByVal valore As Double, Optional ByVal decimali As Integer = 3) As String
        Dim TestoArr__ As String

        TestoArr__ = (Math.Round(valore, decimali))

        TestoArr_ = TestoArr__
    End Function

    ''' <summary>
    ''' Tries the current culture first and falls back to Val, which always reads a period as the
    ''' decimal point. Under a comma-decimal culture, "1,5" parses to 1.5 through TryParse. There
    ''' "1.5" fails, because NumberStyles.Float allows no group separator, and Val returns 1.5.
    ''' </summary>
    Private Function LeggiNumero(ByVal testo As String) As Double
        Dim v As Double
        If Double.TryParse(testo, Globalization.NumberStyles.Float, Globalization.CultureInfo.CurrentCulture, v) Then Return v
        Return Val(testo)
    End Function


    Private Sub imposDaMatBase_c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imposDaMatBase_c.Click
        ' Reloads dt from the base-materials file named by nomefilMB, overwriting the current
        ' edits, then redraws.
        m84_leggiMaterialiBase(dt, nomefilMB, 1)

        aggiorna_pannello_08()
    End Sub

    Private Sub ok_c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok_c.Click
        ' Each checked box saves dt to its own file, so both files, one or none may be written.
        If SalvaLav_c.Checked = True Then m84_SalvaFile(dt, nomefileL, Module1.primaRigaSF, 1)
        If SalvaCus_c.Checked = True Then m84_SalvaFile(dt, nomefileC, Module1.primaRigaSF, 1)
        ' accettato tells the caller the dialog was confirmed; annulla sets it to 0 without saving
        ' and without reverting dt.
        Module1.accettato = 1
        Me.ParentForm.Close()
    End Sub

    Private Sub annulla_c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles annulla_c.Click
        Module1.accettato = 0
        Me.ParentForm.Close()
    End Sub

    Private Sub Descr_c_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Descr_c.KeyDown
        ' Each text box gets the same pair of handlers: Enter goes through TbKeyDown and losing
        ' focus goes through TbValuta, so a value is committed either way. The sender is cast to
        ' TextBox for the reference comparison there.
        Dim Tb As TextBox = sender
        Call TbKeyDown(Tb, e)
    End Sub
    Private Sub Descr_c_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Descr_c.LostFocus
        Dim Tb As TextBox = sender
        Call TbValuta(Tb)
    End Sub

    Private Sub fck_c_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles fck_c.KeyDown
        Dim Tb As TextBox = sender
        Call TbKeyDown(Tb, e)
    End Sub
    Private Sub fck_c_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles fck_c.LostFocus
        Dim Tb As TextBox = sender
        Call TbValuta(Tb)
    End Sub

    Private Sub ec2_c_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Ec2_c.KeyDown
        Dim Tb As TextBox = sender
        Call TbKeyDown(Tb, e)
    End Sub
    Private Sub ec2_c_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ec2_c.LostFocus
        Dim Tb As TextBox = sender
        Call TbValuta(Tb)
    End Sub

    Private Sub ecu_c_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Ecu_c.KeyDown
        Dim Tb As TextBox = sender
        Call TbKeyDown(Tb, e)
    End Sub
    Private Sub ecu_c_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ecu_c.LostFocus
        Dim Tb As TextBox = sender
        Call TbValuta(Tb)
    End Sub

    Private Sub gammac_c_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gammac_c.KeyDown
        Dim Tb As TextBox = sender
        Call TbKeyDown(Tb, e)
    End Sub
    Private Sub gammac_c_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles gammac_c.LostFocus
        Dim Tb As TextBox = sender
        Call TbValuta(Tb)
    End Sub

    Private Sub Alfacc_c_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Alfacc_c.KeyDown
        Dim Tb As TextBox = sender
        Call TbKeyDown(Tb, e)
    End Sub
    Private Sub Alfacc_c_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Alfacc_c.LostFocus
        Dim Tb As TextBox = sender
        Call TbValuta(Tb)
    End Sub


    Private Sub DescrAcc_c_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DescrAcc_c.KeyDown
        Dim Tb As TextBox = sender
        Call TbKeyDown(Tb, e)
    End Sub
    Private Sub DescrAcc_c_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DescrAcc_c.LostFocus
        Dim Tb As TextBox = sender
        Call TbValuta(Tb)
    End Sub

    Private Sub fyk_c_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles fyk_c.KeyDown
        Dim Tb As TextBox = sender
        Call TbKeyDown(Tb, e)
    End Sub
    Private Sub fyk_c_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles fyk_c.LostFocus
        Dim Tb As TextBox = sender
        Call TbValuta(Tb)
    End Sub

    Private Sub Euk_c_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Euk_c.KeyDown
        Dim Tb As TextBox = sender
        Call TbKeyDown(Tb, e)
    End Sub
    Private Sub Euk_c_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Euk_c.LostFocus
        Dim Tb As TextBox = sender
        Call TbValuta(Tb)
    End Sub

    Private Sub kacc_c_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles kacc_c.KeyDown
        Dim Tb As TextBox = sender
        Call TbKeyDown(Tb, e)
    End Sub
    Private Sub kacc_c_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles kacc_c.LostFocus
        Dim Tb As TextBox = sender
        Call TbValuta(Tb)
    End Sub

    Private Sub gammas_c_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gammas_c.KeyDown
        Dim Tb As TextBox = sender
        Call TbKeyDown(Tb, e)
    End Sub
    Private Sub gammas_c_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles gammas_c.LostFocus
        Dim Tb As TextBox = sender
        Call TbValuta(Tb)
    End Sub

    Private Sub Es_c_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Es_c.KeyDown
        Dim Tb As TextBox = sender
        Call TbKeyDown(Tb, e)
    End Sub
    Private Sub Es_c_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Es_c.LostFocus
        Dim Tb As TextBox = sender
        Call TbValuta(Tb)
    End Sub

    Private Sub omog_c_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles omog_c.KeyDown
        Dim Tb As TextBox = sender
        Call TbKeyDown(Tb, e)
    End Sub
    Private Sub omog_c_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles omog_c.LostFocus
        Dim Tb As TextBox = sender
        Call TbValuta(Tb)
    End Sub


    Private Sub alfa_c_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles alfa_c.KeyDown
        Dim Tb As TextBox = sender
        Call TbKeyDown(Tb, e)
    End Sub
    Private Sub alfa_c_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles alfa_c.LostFocus
        Dim Tb As TextBox = sender
        Call TbValuta(Tb)
    End Sub

    Private Sub TipoAcciaio_c_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TipoAcciaio_c.SelectedIndexChanged
        ' The guard keeps the refresh's own SelectedIndex assignment from storing the type again
        ' and starting another refresh.
        If disattClickLoc = 1 Then Exit Sub

        dt.m81_TipAcc = TipoAcciaio_c.SelectedIndex
        aggiorna_pannello_08()

    End Sub
    Private Sub ambiente_c_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ambiente_c.SelectedIndexChanged
        If disattClickLoc = 1 Then Exit Sub

        ' The index is stored as is; the crea_ambienti order gives it its meaning.
        dt.m81_ambiente = ambiente_c.SelectedIndex
        aggiorna_pannello_08()

    End Sub

    ''' <summary>
    ''' Empty paint handlers leave drawing to the panels' default behaviour.
    ''' </summary>
    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint

    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint

    End Sub

    ''' <summary>
    ''' TextChanged does nothing, so typing alone never updates dt; values are committed only in
    ''' TbValuta.
    ''' </summary>
    Private Sub kacc_c_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles kacc_c.TextChanged

    End Sub

    Private Sub Ecu_c_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ecu_c.TextChanged

    End Sub

    Private Sub fck_c_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fck_c.TextChanged

    End Sub

    Private Sub ftk_c_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ftk_c.TextChanged

    End Sub

    ''' <summary>
    ''' Copies the current steel's values into the user-defined slots and switches to type 2, so a
    ''' predefined steel becomes an editable starting point. k goes into m81_AccK(2), the slot type
    ''' 2 reads.
    ''' </summary>
    Private Sub copiaAcc_c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles copiaAcc_c.Click
        dt.m81_AcADes = dt.m82_DesAcc_()
        dt.m81_AcAfyk = dt.m82_fyk_()
        dt.m81_AcAEs = dt.m82_esacc_()
        dt.m81_AcAEuk = dt.m82_eukacc_()
        dt.m81_AcAgammaS = dt.m82_gsacc_()
        dt.m81_AcAomog = dt.m82_omog_()
        dt.m81_AcASammTA = dt.m82_SammAccTA_()
        dt.m81_AccK(2) = dt.m82_kacc_()
        dt.m81_TipAcc = 2
        aggiorna_pannello_08()
    End Sub

    ''' <summary>
    ''' Does the same for concrete: the current class's values become the user-defined class, and
    ''' m81_puncla is set to 16, which bloccacontrolloCls leaves editable.
    ''' </summary>
    Private Sub copiaCls_c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles copiaCls_c.Click
        dt.m81_ClADes = dt.m82_DesCls_
        dt.m81_ClAfck = dt.m82_fck_(-1)
        dt.m81_ClAec2 = dt.m82_ec2_
        dt.m81_ClAecu = dt.m82_ecu_
        dt.m81_ClAgammaC = dt.m82_gammac_
        dt.m81_alfacc = dt.m82_alfacc_
        dt.m81_puncla = 16
        aggiorna_pannello_08()
    End Sub

    Private Sub DescrAcc_c_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DescrAcc_c.TextChanged

    End Sub

    Private Sub Descr_c_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Descr_c.TextChanged

    End Sub

End Class
