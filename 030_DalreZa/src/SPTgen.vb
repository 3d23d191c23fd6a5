Imports MideVan

''' <summary>
''' Maschera di immissione dei parametri della prova S.P.T.
''' </summary>
Partial Public Class SPTgen

#Region " variabili private "
    'trap stato finestra
    Private b_eventoff As Boolean
    ' variabili di appoggio
    Private bk_diamco As Double
    Private bk_pesmag As Double
    Private bk_altcad As Double
    Private bk_penetr As Double
    Private bk_rappen As Double
    Private bk_puncor As Integer
    Private bk_lunast As Double
    Private bk_campio As Integer
    Private bk_diamet As Double
#End Region

    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
        MideVan.WGui.ScalaFontDpi(Me, 96.0!)
    End Sub

#Region "Gestione Evento Form"
    ''' <summary>
    ''' Load della maschera
    ''' 1) Prepara variabili allo stato di partenza
    ''' 2) Chiama AggiornaControlli
    ''' </summary>
    Private Sub SPTgen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'backup delle variabili
        backup_crea()
        ' stato lista degli eventi
        b_eventoff = True
        'riempimento della lista dei tipi di campionatore
        dd_campionatore.BeginUpdate()
        ' The item order defines the index stored in gs_campio: 0 is Standard, 1 is Senza
        ' astuccio.
        dd_campionatore.Items.Add("Standard")
        dd_campionatore.Items.Add("Senza astuccio")
        ' gs_campio must be a valid index here or the ComboBox throws; the assignment also raises
        ' SelectedIndexChanged, which writes the same index back.
        dd_campionatore.SelectedIndex = gs_campio
        dd_campionatore.EndUpdate()
        'settaggio della modalita' relativa al numero dei colpi
        If gs_puncor = 1 Then
            CheckCorrezione.Checked = True
        Else
            CheckCorrezione.Checked = False
        End If
        'aggiorna stato
        b_eventoff = False
        AggiornaControlli()
    End Sub

    ''' <summary>
    ''' salva stato attuale delle variabili
    ''' </summary>
    Private Sub backup_crea()
        ' Must run before any handler fires, because every handler writes the gs_ globals as soon
        ' as a value is accepted; Cancel can only undo what is saved here.
        bk_diamco = gs_diamco
        bk_pesmag = gs_pesmag
        bk_altcad = gs_altcad
        bk_penetr = gs_penetr
        bk_rappen = gs_rappen
        bk_puncor = gs_puncor
        bk_diamet = gs_diamet
        bk_lunast = gs_lunast
        bk_campio = gs_campio
    End Sub
    ''' <summary>
    ''' Ripristina le variabili alla condizione di partenza
    ''' </summary>
    Private Sub backup_ripristina()
        gs_diamco = bk_diamco
        gs_pesmag = bk_pesmag
        gs_altcad = bk_altcad
        gs_penetr = bk_penetr
        gs_rappen = bk_rappen
        gs_puncor = bk_puncor
        gs_diamet = bk_diamet
        gs_lunast = bk_lunast
        gs_campio = bk_campio
    End Sub
    ''' <summary>
    ''' Chiamato da Load e dagli eventi che modificano i valori della maschera
    ''' </summary>
    Public Sub AggiornaControlli()
        'stato lista degli eventi
        b_eventoff = True
        ' inserisce valori nella maschera
        Me.num_diametro.NumValore = gs_diamco
        ' Every control is set to its stored value, which has already passed its check, so all
        ' error marks are cleared.
        Me.err_prov.SetError(num_diametro, "")
        Me.num_peso.NumValore = gs_pesmag
        Me.err_prov.SetError(num_peso, "")
        Me.num_altezza.NumValore = gs_altcad
        Me.err_prov.SetError(num_altezza, "")
        Me.num_penetraz.NumValore = gs_penetr
        Me.err_prov.SetError(num_penetraz, "")
        Me.txt_rapenergia.Text = gs_rappen.ToString()
        Me.err_prov.SetError(txt_rapenergia, "")
        ' gs_diamet is held in mm, so 101 is given as 10.1 cm.
        Dim diametro As Double = MideVan.UMis.ConvertiLunghezza(gs_diamet, UMis.UnitaLunghezza.mm, UMis.UnitaLunghezza.cm)
        Me.num_diamperf.NumValore = diametro
        Me.err_prov.SetError(num_diamperf, "")
        num_lungaste.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.LunghezzaMedia)
        ' gs_lunast is held in m, so 4.5 is given as 450 cm.
        Me.num_lungaste.NumValore = MideVan.UMis.ConvertiLunghezza(gs_lunast, UMis.UnitaLunghezza.m, UMis.UnitaLunghezza.cm)
        Me.err_prov.SetError(num_lungaste, "")
        'stato lista degli eventi
        b_eventoff = False
    End Sub

    ''' <summary>
    ''' Cambia il valore del diametro del cono dello strumento
    ''' </summary>
    Private Sub num_diametro_ISNumTextChanging(ByVal sender As System.Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_diametro.ISNumTextChanging
        Me.err_prov.SetError(num_diametro, "")
        ' Zero or negative values are flagged and the global keeps its previous value.
        If e.ValoreNuovo > 0 Then
            e.ConsentiModifica = True
            gs_diamco = e.ValoreNuovo
            Me.AggiornaControlli()
        Else
            Me.err_prov.SetError(num_diametro, "Valore non corretto")
        End If
    End Sub

    ''' <summary>
    ''' Modifica del peso del maglio
    ''' </summary>
    Private Sub num_peso_ISNumTextChanging(ByVal sender As System.Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_peso.ISNumTextChanging
        Me.err_prov.SetError(num_peso, "")
        If e.ValoreNuovo > 0 Then
            e.ConsentiModifica = True
            gs_pesmag = e.ValoreNuovo
            Me.AggiornaControlli()
        Else
            Me.err_prov.SetError(num_peso, "Valore non corretto")
        End If
    End Sub

    ''' <summary>
    ''' Modifica del valore altezza caduta maglio
    ''' </summary>
    Private Sub num_altezza_ISNumTextChanging(ByVal sender As System.Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_altezza.ISNumTextChanging
        Me.err_prov.SetError(num_altezza, "")
        If e.ValoreNuovo > 0 Then
            e.ConsentiModifica = True
            gs_altcad = e.ValoreNuovo
            Me.AggiornaControlli()
        Else
            Me.err_prov.SetError(num_altezza, "Valore non corretto")
        End If
    End Sub

    ''' <summary>
    ''' Modifica del valore di penetrazione maglio
    ''' </summary>
    Private Sub num_penetraz_ISNumTextChanging(ByVal sender As System.Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_penetraz.ISNumTextChanging
        Me.err_prov.SetError(num_penetraz, "")
        If e.ValoreNuovo > 0 Then
            e.ConsentiModifica = True
            gs_penetr = e.ValoreNuovo
            Me.AggiornaControlli()
        Else
            Me.err_prov.SetError(num_penetraz, "Valore non corretto")
        End If
    End Sub

    ''' <summary>
    ''' modifica del valore relativo al rapporto energetico delle aste
    ''' </summary>
    Private Sub txt_rapenergia_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_rapenergia.TextChanged
        ' AggiornaControlli and Load set control values with b_eventoff True, so the handler
        ' ignores those writes instead of parsing them again.
        If b_eventoff = True Then Exit Sub
        Me.err_prov.SetError(txt_rapenergia, "")

        Dim app_valore As Integer
        Try
            ' Only whole numbers parse, so empty text or "60.5" shows the error and leaves
            ' gs_rappen unchanged.
            app_valore = Integer.Parse(txt_rapenergia.Text)
        Catch ex As Exception
            Me.err_prov.SetError(txt_rapenergia, "Testo non adatto perchè:" & ex.Message)
            Exit Sub
        End Try
        ' The accepted range is 1 to 100 inclusive; values outside it are flagged and not stored.
        If app_valore <= 0 Then
            Me.err_prov.SetError(txt_rapenergia, "Valore non corretto")
        ElseIf app_valore > 100 Then
            Me.err_prov.SetError(txt_rapenergia, "Percentuale elevata")
        Else
            gs_rappen = app_valore
        End If

    End Sub

    ''' <summary>
    ''' Leave di rapporto energetico
    ''' </summary>
    Private Sub txt_rapenergia_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_rapenergia.Leave
        ' Rewrites the box from gs_rappen, so rejected text is replaced by the last accepted value
        ' and its error mark is cleared.
        Me.AggiornaControlli()
    End Sub

    ''' <summary>
    ''' Riscrive il valore di diametro perforazione in gs_diamet
    ''' in mm
    ''' </summary>
    Private Sub num_diamperf_ISNumTextChanging(ByVal sender As System.Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_diamperf.ISNumTextChanging
        Me.err_prov.SetError(num_diamperf, "")
        If e.ValoreNuovo > 0 Then
            e.ConsentiModifica = True
            ' The box's value is in cm but the global holds mm, so 10 cm stores 100 in gs_diamet.
            gs_diamet = UMis.ConvertiLunghezza(e.ValoreNuovo, UMis.UnitaLunghezza.cm, UMis.UnitaLunghezza.mm)
            Me.AggiornaControlli()
        Else
            Me.err_prov.SetError(num_diamperf, "Valore non corretto")
        End If
    End Sub

    ''' <summary>
    ''' Cambia la lunghezza delle aste con la conversione da cm a m
    ''' </summary>
    Private Sub num_lungaste_ISNumTextChanging(ByVal sender As System.Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_lungaste.ISNumTextChanging
        Me.err_prov.SetError(num_lungaste, "")
        If e.ValoreNuovo >= 300 Then
            e.ConsentiModifica = True
            ' The box's value is in cm but the global holds m, and only values from 300 cm (3 m) up
            ' are accepted; 450 cm stores 4.5 in gs_lunast.
            gs_lunast = UMis.ConvertiLunghezza(e.ValoreNuovo, UMis.UnitaLunghezza.cm, UMis.UnitaLunghezza.m)
            Me.AggiornaControlli()
        Else
            Me.err_prov.SetError(num_lungaste, "Valore non corretto")
        End If
    End Sub
    ''' <summary>
    ''' Cambia la modalita' relativa al numero colpi
    ''' </summary>
    Private Sub CheckCorrezione_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckCorrezione.CheckedChanged
        ' Skipped while Load sets the initial state, so only user clicks change gs_puncor.
        If b_eventoff = True Then Exit Sub
        If CheckCorrezione.Checked = True Then
            gs_puncor = 1
        ElseIf CheckCorrezione.Checked = False Then
            gs_puncor = 0
        End If
    End Sub
    ''' <summary>
    ''' Modifica del tipo di campionatore
    ''' </summary>
    Private Sub dd_campionatore_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dd_campionatore.SelectedIndexChanged
        gs_campio = dd_campionatore.SelectedIndex
    End Sub

    ''' <summary>
    ''' Apre la maschera di info correzioni
    ''' </summary>
    Private Sub Correzioni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Correzioni.Click
        Dim Maschera As New Correzione
        Maschera.StartPosition = FormStartPosition.CenterScreen
        Maschera.ShowDialog(Me)
    End Sub
#End Region


#Region " bottoni "

    Private Sub Conferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Conferma.Click
        ' There is no commit step, because every accepted value is already stored in its global.
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Annulla.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        ' The handlers have already written the globals, so closing alone would keep the edits.
        backup_ripristina()
        Me.Close()
    End Sub

#End Region

End Class
