''' <summary>
''' A dialog for editing seismic parameters held in shared SSM1_* variables and for showing the
''' coefficients kh and kv derived from them. On load, CaricaDati copies the shared values into the
''' controls and then calls calcolaK. After that, each edit to a combo or numeric field runs
''' calcolaK. calcolaK calls ConfermaDati, which writes the control values back to the shared
''' variables and recomputes SSm1_kh and SSm1_kv. Because of this, the shared values already follow
''' every edit before OK is pressed, and closing without OK does not undo them.
''' </summary>
Public Class Sisma

    ''' <summary>
    ''' Set only while CaricaDati fills the controls. Without it, each assignment there would fire
    ''' calcolaK, whose ConfermaDati would overwrite the shared values that have not been loaded
    ''' yet.
    ''' </summary>
    Public m_eventoff As Boolean = False

    Public Sub New()
        InitializeComponent()
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub


    Private Sub Cb_sisma_si_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cb_sisma_si.CheckedChanged
        ' The parameter panel can be edited only while the seismic checkbox is ticked.
        Panel1.Enabled = Cb_sisma_si.Checked
    End Sub


    Private Sub CaricaDati()
        m_eventoff = True

        Cb_sisma_si.Checked = SSM1_Si

        cb_cattop.SelectedIndex = SSM1_CatTopo
        cb_catsot.SelectedIndex = SSM1_CatSott

        c_fo.NumValore = SSM1_Fo
        c_ag.NumValore = SSM1_ag

        m_eventoff = False

        ' Called once after every control is filled, so kh and kv reflect the loaded state.
        calcolaK()
    End Sub


    Private Sub ConfermaDati()
        SSM1_Si = Cb_sisma_si.Checked

        SSM1_CatTopo = cb_cattop.SelectedIndex
        SSM1_CatSott = cb_catsot.SelectedIndex

        SSM1_Fo = c_fo.NumValore
        SSM1_ag = c_ag.NumValore


        ' The stored combo indices are mapped to library categories through ConvertiCT and
        ' ConvertiCS.
        Dim l_catTopo As MideVan.NorNTC14gen08.CategoriaTopografica = ConvertiCT(SSM1_CatTopo)
        Dim l_catSot As MideVan.NorNTC14gen08.CategoriaSottosuolo = ConvertiCS(SSM1_CatSott)
        Dim l_AccAmax As Double = MideVan.NorNTC14gen08.AccelerazioneAmaxCap7p11(l_catTopo, l_catSot, SSM1_Fo, SSM1_ag)
        Dim l_Beta As Double = MideVan.NorNTC14gen08.CoefBetaEsseCap7p11pI(SSM1_ag / 9.81, l_catSot)

        ' kh is beta times the maximum acceleration divided by 9.81, and kv is half of kh. For
        ' example, beta 0.2 and amax 2.0 give kh ≈ 0.0408 and kv ≈ 0.0204.
        SSm1_kh = l_Beta * l_AccAmax / 9.81
        SSm1_kv = 0.5 * SSm1_kh
    End Sub


    Private Sub Sisma_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        CaricaDati()
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ConfermaDati()

        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.Close()
    End Sub


    Private Sub btn_datiGen_annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_datiGen_annulla.Click
        Me.Close()
    End Sub


    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim rp As DialogResult
        rp = MessageBox.Show("Impostare i valori di default?", g_dp.TitoloProg, MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
        If rp = Windows.Forms.DialogResult.OK Then
            ' m_eventoff is False here, so each assignment fires its change handler and
            ' recalculates.
            cb_cattop.SelectedIndex = 0
            cb_catsot.SelectedIndex = 0
            c_fo.NumValore = 2.45
            c_ag.NumValore = 0.5
        End If
    End Sub


    Private Sub calcolaK()
        ConfermaDati()

        ' Rounding applies only to the display, so 0.04077 shows as 0.041, while SSm1_kh stays
        ' unrounded.
        c_kh.NumValore = Math.Round(SSm1_kh, 3)
        c_kv.NumValore = Math.Round(SSm1_kv, 3)
    End Sub


    Private Sub cb_cattop_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_cattop.SelectedIndexChanged
        If m_eventoff Then Exit Sub
        calcolaK()
    End Sub


    Private Sub cb_catsot_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_catsot.SelectedIndexChanged
        If m_eventoff Then Exit Sub
        calcolaK()
    End Sub


    Private Sub c_fo_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_fo.ISNumTextChanged
        If m_eventoff Then Exit Sub
        calcolaK()
    End Sub


    Private Sub c_ag_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_ag.ISNumTextChanged
        If m_eventoff Then Exit Sub
        calcolaK()
    End Sub


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim str As String = "http://www.cslp.it/cslp/index.php?option=com_docman&task=doc_details&gid=3280&&Itemid=165"
        Try
            ' Any failure to launch the default handler is caught and reported with a message box.
            System.Diagnostics.Process.Start(str)
        Catch ex As Exception
            MessageBox.Show("Problemi con l'apertura della pagina.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim curForm As New MideVan.EstFrmPrineraNTC08ParSpeRet

        If curForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' When the calculation flags an error, nothing is copied into the fields.
            If curForm.SpeErroreCalcolo Then
                MessageBox.Show("Errore di calcolo!", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' Values are rounded to four decimals, and these assignments already trigger
            ' recalculation through the change handlers.
            c_ag.NumValore = Math.Round(curForm.SpeSLUDati.Ag, 4)
            c_fo.NumValore = Math.Round(curForm.SpeSLUDati.F0, 4)
            SSM1_ag = c_ag.NumValore
            SSM1_Fo = c_fo.NumValore
            calcolaK()
        End If
    End Sub
End Class
