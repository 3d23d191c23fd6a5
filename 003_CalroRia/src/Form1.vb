''' <summary>
''' Finestra principale: i menu aprono le finestre di ogni lavoro (dati generali, sisma,
''' classificazioni, giaciture e test di Markland, stabilità piana, cuneo 3D, caduta massi),
''' salvano e aprono il progetto e scrivono le relazioni; lo sfondo mostra il riquadro con i dati
''' generali del sito.
''' </summary>
Public Class Form1

    Public Sub New()
        InitializeComponent()
        MideVan.WGui.ScalaFontDpi(Me, 96)
        ' ResizeRedraw repaints the whole form on every resize so the background stays centred.
        ' Double buffering draws each frame off-screen.
        Me.SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)
    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        AggiornaTitolo()
    End Sub

    Private Sub AggiornaTitolo()
        Me.Text = g_dp.IntestazioneProgramma
        ' Invalidate repaints the data panel. It runs after every dialog and file command, so the
        ' panel shows the current data.
        Me.Invalidate()
    End Sub

    ''' <summary>Sfondo e riquadro dei dati generali sotto il menu.</summary>
    Private Sub Form1_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        Dim rf As New Rectangle(0, MenuStrip1.Bottom, ClientSize.Width, ClientSize.Height - MenuStrip1.Bottom)
        ' Below 10 pixels in width or height there is nothing to paint.
        If rf.Width < 10 OrElse rf.Height < 10 Then Exit Sub
        Try
            Dim img As Image = ImmagineSfondo()
            ' The image uses the left three quarters of the area: with an area 800 pixels wide it
            ' is centred in 600. Errors from the image are swallowed so the data panel is still
            ' drawn.
            DisegnaImmagineCentrata(e.Graphics, img, New Rectangle(rf.X, rf.Y, CInt(3 * rf.Width / 4), rf.Height))
        Catch ex As Exception
        End Try
        DisegnaPrincipale(e.Graphics, rf, Me.BackColor)
    End Sub

    ''' <summary>Mostra una finestra di lavoro e, alla chiusura, ridisegna il riquadro dei dati.</summary>
    Private Sub Mostra(ByVal frm As Form)
        frm.ShowDialog(Me)
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' before the panel is refreshed.
        frm.Dispose()
        AggiornaTitolo()
    End Sub

#Region "File"
    Private Sub mnu_nuovo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnu_nuovo.Click
        ' All data is reset before the file name is replaced with the new-file name.
        ResetTutto()
        g_dp.NomeFile = g_dp.NomeNuovoFile
        AggiornaTitolo()
    End Sub

    Private Sub mnu_apri_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnu_apri.Click
        g_dp.ProgApriFile(OpenFileDialog1, SaveFileDialog1, AddressOf FileApri, AddressOf FileSalva, True, True)
        AggiornaTitolo()
    End Sub

    Private Sub mnu_salva_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnu_salva.Click
        g_dp.ProgSalvaFile(SaveFileDialog1, AddressOf FileSalva, True)
        AggiornaTitolo()
    End Sub

    Private Sub mnu_salvacon_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnu_salvacon.Click
        g_dp.ProgSalvaFileConNome(SaveFileDialog1, AddressOf FileSalva, True)
        AggiornaTitolo()
    End Sub

    Private Sub mnu_esci_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnu_esci.Click
        Me.Close()
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is cancelled when ProgEsciFile returns True.
        If g_dp.ProgEsciFile(SaveFileDialog1, AddressOf FileSalva, True, True) Then e.Cancel = True
    End Sub
#End Region

#Region "Lavori"
    Private Sub mnu_datigen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnu_datigen.Click
        Mostra(New Form10)
    End Sub

    Private Sub mnu_sisma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnu_sisma.Click
        Mostra(New Sisma)
    End Sub

    Private Sub mnu_class_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnu_class.Click
        Mostra(New Form2)
    End Sub

    Private Sub mnu_classril_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnu_classril.Click
        Mostra(New Classe_Rilevata)
    End Sub

    Private Sub mnu_classseg_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnu_classseg.Click
        Mostra(New Form12)
    End Sub

    Private Sub mnu_giac_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnu_giac.Click
        Mostra(New Form6)
        ' "Apri Stabilità cuneo 3D" (Form6.Button5): il cuneo parte dal fronte, da J1, J2 e
        ' dall'attrito del test di Markland scelto, e chiuso li rende a Form6 (stc_LancStab = 2).
        If stc_LancStab <> 1 Then Exit Sub
        ' The Markland test to hand over is the one at index stc_LancStab_i in the g_*markI
        ' arrays.
        Dim i As Integer = stc_LancStab_i
        stc_jfr_dip = g_dip_fronte : stc_jfr_dipdir = g_dipdir_fronte
        stc_j1_dip = g_dip_markI_1(i) : stc_j1_dipdir = g_dipdir_markI_1(i)
        stc_j2_dip = g_dip_markI_2(i) : stc_j2_dipdir = g_dipdir_markI_2(i)
        stc_phi = g_attrito_markI(i)
        ' The wedge window reads the stc_* values just copied.
        Mostra(New Cuneo3D)
        stc_LancStab = 2
        ' The method calls itself to reopen Form6 with stc_LancStab = 2. The round trip repeats
        ' only while Form6 closes with stc_LancStab still 1, and each round nests one more call.
        mnu_giac_Click(sender, e)
    End Sub

    Private Sub mnu_stab2d_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnu_stab2d.Click
        Mostra(New Stab_2D)
    End Sub

    Private Sub mnu_cuneo3d_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnu_cuneo3d.Click
        Mostra(New Cuneo3D)
    End Sub

    Private Sub mnu_cadmas_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnu_cadmas.Click
        Mostra(New CadutaMassi)
    End Sub
#End Region

#Region "Relazione"
    Private Sub mnu_relopz_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnu_relopz.Click
        Dim frm As New OpzRelazione
        ' "Crea Relazione" conferma i capitoli scelti e scrive la relazione completa.
        If frm.ShowDialog(Me) = DialogResult.OK Then mnu_reltot_Click(sender, e)
        ' The options dialog is disposed whether or not it was confirmed.
        frm.Dispose()
    End Sub

    Private Sub mnu_reltot_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnu_reltot.Click
        ' Each report command differs only in the writer routine passed to ProgSalvaRelazione.
        g_dp.ProgSalvaRelazione(SaveFileDialog1, AddressOf CreaRelazioneTotale, True, True, String.Empty)
    End Sub

    Private Sub mnu_relgiac_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnu_relgiac.Click
        g_dp.ProgSalvaRelazione(SaveFileDialog1, AddressOf CreaRelazioneGiaciture, True, True, String.Empty)
    End Sub

    Private Sub mnu_relcuneo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnu_relcuneo.Click
        g_dp.ProgSalvaRelazione(SaveFileDialog1, AddressOf CreaRelazioneCuneo3D, True, True, String.Empty)
    End Sub

    Private Sub mnu_relsisma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnu_relsisma.Click
        g_dp.ProgSalvaRelazione(SaveFileDialog1, AddressOf CreaRelazioneSisma, True, True, String.Empty)
    End Sub
#End Region

End Class
