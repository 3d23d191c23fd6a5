Public Class Principale

    '.........................................................................................
    ' Variabili
    '
    Friend m_eventoff As Boolean = True      'comportamentoo eventi

    Private m_wsold As FormWindowState = Me.WindowState

    '.........................................................................................
    ' Costruttore
    '
    Public Sub New()

        '
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Assicura adeguato DPI a tutti i controlli
        Call MideVan.WGui.ScalaFontDpi(Me, 96)

        '   inizializza informazioni senza scatenare eventi
        Me.CtrlAggiorna()
        ' Status counts depend on the navigator being configured by CtrlAggiorna first.
        Me.CtrlAggiornaStatus()

        ' Until this flag goes False, a timer tick exits without disabling the timer, so the
        ' folder scan is held back rather than lost.
        m_eventoff = False

    End Sub

    '.........................................................................................
    ' aggiorna dati controlli
    '
    Friend Sub CtrlAggiorna()
        Me.Text = NaviGeo.g_dp.IntestazioneProgramma(False)

        ' This must be set before the first timer tick, which reads the working folder from it.
        Me.c_nav.NavDatiProgramma = NaviGeo.g_dp

        'Impostiamo le opzioni già presenti
        Me.c_nav.NavOpzioni.CalcoloParallelo = NaviGeo.g_dp.ParGlo(0).ParBoolean(0)
        Me.c_nav.NavOpzioni.Timeout = NaviGeo.g_dp.ParGlo(0).ParInteger(0)

        'Impostiamo UMConvenzioni del dbDati
        Me.c_nav.NavIndicazioniRelazione.UMConvenzioni = NaviGeo.g_dp.UnitaMisura

        Me.c_nav.NavIndicazioniRelazione.InserisciImmagini = NaviGeo.g_dp.ParGlo(1).ParBoolean(0)
        Me.c_nav.NavIndicazioniRelazione.PixelImmagini = NaviGeo.g_dp.ParGlo(1).ParInteger(0)
        Me.c_nav.NavIndicazioniRelazione.MaxLarghezzaImmagini = NaviGeo.g_dp.ParGlo(1).ParDouble(0)
        Me.c_nav.NavIndicazioniRelazione.MaxAltezzaImmagini = NaviGeo.g_dp.ParGlo(1).ParDouble(1)

        ' Image alignment is always centred and is not read from the stored parameters.
        Me.c_nav.NavIndicazioniRelazione.StiImgAllineamento = MideVan.RelStileImg.RelAllImmagine.Centro
        Me.c_nav.NavIndicazioniRelazione.StiImgAltezzaTesto = NaviGeo.g_dp.ParGlo(1).ParInteger(1)
        Me.c_nav.NavIndicazioniRelazione.StiImgNomeFont = NaviGeo.g_dp.ParGlo(1).ParString(0)

        Me.c_nav.NavIndicazioniRelazione.StiParAltezzaTesto = NaviGeo.g_dp.ParGlo(1).ParInteger(2)
        Me.c_nav.NavIndicazioniRelazione.StiParNomeFont = NaviGeo.g_dp.ParGlo(1).ParString(1)

        Me.c_nav.NavIndicazioniRelazione.StiTabAltezzaTesto = NaviGeo.g_dp.ParGlo(1).ParInteger(3)
        Me.c_nav.NavIndicazioniRelazione.StiTabNomeFont = NaviGeo.g_dp.ParGlo(1).ParString(2)

        'Option pagina "Prinera":

        Me.c_nav.NavOpzioni.IperFondMetodoAnalisiGeo = NaviGeo.g_dp.ParGlo(2).ParIndiceStringa(0)
        Me.c_nav.NavOpzioni.IperFondImportaSollEqu = NaviGeo.g_dp.ParGlo(2).ParBoolean(0)

        ' Only 1 and 2 select a single test. Any other index, including 0, falls back to both
        ' SPT and CPT tests.
        Select Case NaviGeo.g_dp.ParGlo(2).ParIndiceStringa(1)
            Case 1
                Me.c_nav.NavOpzioni.CedoGranMetodoCalcolo = MideVan.ProGeo.DBCedoGran.OpzioniPrinera.MetodoCalcoloCedimenti.ProvaSPT
            Case 2
                Me.c_nav.NavOpzioni.CedoGranMetodoCalcolo = MideVan.ProGeo.DBCedoGran.OpzioniPrinera.MetodoCalcoloCedimenti.ProvaCPT
            Case Else
                Me.c_nav.NavOpzioni.CedoGranMetodoCalcolo = MideVan.ProGeo.DBCedoGran.OpzioniPrinera.MetodoCalcoloCedimenti.ProveSPTeCPT
        End Select

        Me.c_nav.NavOpzioni.CedoGranImportaSollRara = NaviGeo.g_dp.ParGlo(2).ParBoolean(1)
        Me.c_nav.NavOpzioni.CedoGranImportaSollFreq = NaviGeo.g_dp.ParGlo(2).ParBoolean(2)
        Me.c_nav.NavOpzioni.CedoGranImportaSollQPerm = NaviGeo.g_dp.ParGlo(2).ParBoolean(3)

    End Sub

    '.........................................................................................
    ' aggiorna status del programma
    '
    Friend Sub CtrlAggiornaStatus()

        'controlliamo il numero dei file totali
        Dim totfil_iperFond As Integer = Me.c_nav.NavNumeroFileIperFond
        Dim totfil_CedoGran As Integer = Me.c_nav.NavNumeroFileCedoGran

        ' Leggiamo i file selezionati IperFond e CedoGran
        Dim filsel_iperFond As IList(Of String) = Me.c_nav.NavFileIperFond(True)
        Dim filsel_CedoGran As IList(Of String) = Me.c_nav.NavFileCedoGran(True)

        'Mettiamo in un oggetto stringbuilder quello che vogliamo scrivere nella status line
        Dim sb As New Text.StringBuilder
        ' For example, with 5 IperFond files (2 selected) and 3 CedoGran files (none selected),
        ' the status reads "Numero file IperFond: 5 (selezionati 2) - Numero file CedoGran: 3
        ' (selezionati 0)".
        sb.AppendFormat("Numero file IperFond: {0} " & _
                        "(selezionati {1})", totfil_iperFond, filsel_iperFond.Count)
        sb.Append(" - ")
        sb.AppendFormat("Numero file CedoGran: {0} " & _
                        "(selezionati {1})", totfil_CedoGran, filsel_CedoGran.Count)

        'E poi mettiamo sb in status line
        Me.c_status_info.Text = sb.ToString

    End Sub

    '.........................................................................................
    ' esce dal programma
    '
    Private Function CtrlEsciFile() As Boolean

        If (MessageBox.Show("Sicuro di voler chiudere il programma?", _
                            NaviGeo.g_dp.TitoloProg, MessageBoxButtons.YesNo, _
                            MessageBoxIcon.Question) = Windows.Forms.DialogResult.No) Then
            ' True means the user chose No, and the form close is cancelled.
            Return True
        End If

        Return False

    End Function

    '.........................................................................................
    ' Apre le opzioni...
    '
    Private Sub CtrlOpzioni()

        Try
            ' The parameter-set name picks which group of global parameters is edited.
            NaviGeo.g_dp.ApriGestioneParametriGlobali("IS_NaviGeo", Me, Me.c_msg_box)

        Catch ex As Exception
            MessageBox.Show(ex.Message, NaviGeo.g_dp.TitoloProg, _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        'uscita della gestione delle opzioni
        'si aggiornano i campi che per avventura saranno stati modificati. Negli ambienti .NET
        'e' un po' noioso ma stranamente efficace :)
        Me.m_eventoff = True
        ' The refresh runs even if the dialog failed or was cancelled, so the controls always
        ' reflect the stored parameters.
        Call Me.CtrlAggiorna()
        Me.m_eventoff = False

    End Sub

    Private Sub CtrlOpzioniRelazione()

        Try
            Using dlgOpzioniREL As New DlgOpzioniRelazione
                dlgOpzioniREL.ShowDialog(Me)
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message, NaviGeo.g_dp.TitoloProg, _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        'uscita della gestione delle opzioni
        'si aggiornano i campi che per avventura saranno stati modificati. Negli ambienti .NET
        'e' un po' noioso ma stranamente efficace :)
        Me.m_eventoff = True
        Call Me.CtrlAggiorna()
        Me.m_eventoff = False

    End Sub

    '.........................................................................................
    ' Apre le opzioni per il modulo PRINERA
    '
    Private Sub CtrlOpzioniPrinera()

        Try
            ' This opens the Prinera parameter set, which CtrlAggiorna reads as group 2.
            NaviGeo.g_dp.ApriGestioneParametriGlobali("IS_NaviGeo_Prinera", Me, Me.c_msg_box)

        Catch ex As Exception
            MessageBox.Show(ex.Message, NaviGeo.g_dp.TitoloProg, _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        'uscita della gestione delle opzioni
        'si aggiornano i campi che per avventura saranno stati modificati. Negli ambienti .NET
        'e' un po' noioso ma stranamente efficace :)
        Me.m_eventoff = True
        Call Me.CtrlAggiorna()
        Me.m_eventoff = False

    End Sub

    '.........................................................................................
    ' visibilita form
    '
    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        MyBase.OnVisibleChanged(e)

        ' A scan is already pending, so re-arming would only restart its countdown.
        If Me.c_tim.Enabled Then Exit Sub

        If Me.Visible Then
            ' scandaglia direttorio di lavoro
            Me.c_tim.Interval = 500
            ' Deferring the scan by 500 ms lets it run after the form has been shown. The tick
            ' disables the timer, so each showing triggers at most one scan.
            Me.c_tim.Enabled = True
        End If

    End Sub

    '.........................................................................................
    ' eventi form "OnClosing"
    '
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)

        ' This overwrites any Cancel value set by Closing handlers, so the user's answer decides.
        ' Closing from the File menu also passes through here.
        e.Cancel = Me.CtrlEsciFile()

    End Sub

    '................................................................................
    'eventi form "OnResize"
    '
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)

        If Me.WindowState <> m_wsold Then
            'è cambiato lo stato della finestra
            m_wsold = Me.WindowState
        End If

    End Sub

    '.........................................................................................
    ' timer
    '
    Private Sub c_tim_Tick(sender As Object, e As EventArgs) Handles c_tim.Tick
        ' Leaving here keeps the timer enabled, so the scan is retried on the next tick once the
        ' flag is cleared.
        If Me.m_eventoff Then Exit Sub

        'disabilito il timer
        Me.c_tim.Enabled = False

        ' A tick can arrive while the form is being torn down.
        If Me.c_nav.IsDisposed Then Exit Sub

        ' Files are looked for only in the "fondaz" subfolder of the working folder. If it is
        ' missing, nothing is loaded and no retry happens until the form is shown again.
        Dim dirLavoro As String = IO.Path.Combine(Me.c_nav.NavDatiProgramma.DirLavoro, "fondaz")

        'controllo se esiste la directory di lavoro
        If IO.Directory.Exists(dirLavoro) Then
            'visualizzo la directory
            Me.c_nav.NavAggiungiFile(dirLavoro, False)
        End If

    End Sub

    '.........................................................................................
    ' nav->IsChanged
    '
    Private Sub c_nav_ISDatoCambiato(sender As Object, e As EventArgs) Handles c_nav.ISDatoCambiato
        ' This holds back any pending folder scan while the counts are rebuilt.
        Me.m_eventoff = True
        Call Me.CtrlAggiornaStatus()
        Me.m_eventoff = False
    End Sub

#Region " CONTROLLI "

    '.........................................................................................
    'ESCI
    '
    Private Sub c_menu_file_esci_Click(sender As System.Object, e As System.EventArgs) Handles c_menu_file_esci.Click
        Me.Close()
    End Sub

    Private Sub c_menu_imp_opzioni_Click(sender As System.Object, e As System.EventArgs) Handles c_menu_imp_opzioni.Click
        Me.CtrlOpzioni()
    End Sub

    Private Sub c_menu_imp_opzrel_Click(sender As System.Object, e As System.EventArgs) Handles c_menu_imp_opzrel.Click
        Me.CtrlOpzioniRelazione()
    End Sub

    Private Sub c_menu_imp_opzdol_Click(sender As System.Object, e As System.EventArgs) Handles c_menu_imp_opzdol.Click
        Me.CtrlOpzioniPrinera()
    End Sub

    Private Sub c_menu_info_manu_Click(sender As System.Object, e As System.EventArgs) Handles c_menu_info_manu.Click
        NaviGeo.g_dp.ApriManualePDF("pg_nvg_manuale.pdf")
    End Sub

    Private Sub c_menu_info_cont_Click(sender As System.Object, e As System.EventArgs) Handles c_menu_info_cont.Click
        Dim sAgg As String = "Navigatore Geotecnico (file dati di ProGeo)."
        NaviGeo.g_dp.ApriInformazioni(sAgg, Me)
    End Sub


#End Region


End Class
