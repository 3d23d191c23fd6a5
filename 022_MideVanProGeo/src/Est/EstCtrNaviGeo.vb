Imports System.IO
Imports MideVan.ProGeo

Namespace Global.MideVan

    ''' <summary>
    ''' Navigatore dei file dei moduli geotecnici di fondazione (IS IperFond e IS CedoGran):
    ''' elenca i file trovati nelle cartelle aggiunte o scelti con la ricerca, con il loro esito,
    ''' ne tiene la selezione e il conteggio e, sui file selezionati, aggiorna le sollecitazioni dal
    ''' modello di PrineraWin (con le opzioni di NavOpzioni) e ne scrive la relazione.
    ''' </summary>
    <ComponentModel.DefaultEvent("ISDatoCambiato")> _
    Public Class EstCtrNaviGeo
        Inherits UserControl

        ''' <summary>Opzioni del navigatore: esecuzione e aggiornamento delle sollecitazioni.</summary>
        Public NotInheritable Class Opzioni
            ''' <summary>Elabora i file in parallelo.</summary>
            Public Property CalcoloParallelo As Boolean
            ''' <summary>Tempo massimo [ms] per l'elaborazione di un file (0: nessun limite).</summary>
            Public Property Timeout As Integer
            ''' <summary>Verifiche di IS IperFond: 0 proposte dalla stratigrafia, 1 drenate, 2 non drenate, 3 entrambe.</summary>
            Public Property IperFondMetodoAnalisiGeo As Integer
            ''' <summary>
            ''' Copied into DBIperFond.OpzioniPrinera.ImportaSollEqu each time AggiornaFile updates
            ''' an ISIperFond file. The three CedoGran load-set flags below are copied the same way
            ''' into DBCedoGran.OpzioniPrinera.
            ''' </summary>
            Public Property IperFondImportaSollEqu As Boolean
            Public Property CedoGranMetodoCalcolo As DBCedoGran.OpzioniPrinera.MetodoCalcoloCedimenti
            Public Property CedoGranImportaSollRara As Boolean
            Public Property CedoGranImportaSollFreq As Boolean
            ''' <summary>
            ''' This is the only option that starts True, so a new Opzioni imports this load set for
            ''' ISCedoGran files unless the host turns it off.
            ''' </summary>
            Public Property CedoGranImportaSollQPerm As Boolean = True
        End Class

        ''' <summary>Evento di modifica dell'elenco o della selezione.</summary>
        Public Event ISDatoCambiato As EventHandler

        ''' <summary>
        ''' Passed to every ApriFile, SalvaFile and import call. While it is Nothing, the update
        ''' button does nothing and the dialogs open without a preset folder.
        ''' </summary>
        Private m_dp As EstDatiProgramma
        Private m_opz As New Opzioni
        Private m_ir As New Model.IndicazioniRelazione
        ''' <summary>
        ''' m_fil, m_tip and c_lis.Items are kept parallel: index i of each describes the same file.
        ''' Every add and every removal touches all three at the same index, and NavFile, the
        ''' processing loops and AggiornaEsito depend on that.
        ''' </summary>
        Private m_fil As New List(Of String)
        Private m_tip As New List(Of Est.TipoFileSalvataggio)
        ''' <summary>
        ''' Set while the control itself adds items or changes check marks. c_lis_ItemChecked then
        ''' stays silent, and the caller raises ISDatoCambiato once at the end instead of once per
        ''' item.
        ''' </summary>
        Private m_eventoff As Boolean

        Friend WithEvents c_lis As New ListView
        Friend WithEvents c_imp As New Button
        Friend WithEvents c_tut As New Button
        Friend WithEvents c_nes As New Button
        Friend WithEvents c_rim As New Button
        Friend WithEvents c_agg As New Button
        Friend WithEvents c_rel As New Button
        Friend c_dlgrel As New SaveFileDialog

        Public Sub New()
            MyBase.New()
            Dim bar As New FlowLayoutPanel
            bar.Dock = DockStyle.Top
            bar.Height = 34
            c_imp.Text = "Cerca file..."
            c_tut.Text = "Seleziona tutti"
            c_nes.Text = "Nessuno"
            c_rim.Text = "Togli dall'elenco"
            c_agg.Text = "Aggiorna sollecitazioni"
            c_rel.Text = "Relazione..."
            For Each b As Button In New Button() {c_imp, c_tut, c_nes, c_rim, c_agg, c_rel}
                b.AutoSize = True
                bar.Controls.Add(b)
            Next
            c_lis.Dock = DockStyle.Fill
            c_lis.View = View.Details
            c_lis.CheckBoxes = True
            c_lis.FullRowSelect = True
            c_lis.ShowGroups = True
            c_lis.Columns.Add("Nome", 200)
            c_lis.Columns.Add("Tipo", 100)
            c_lis.Columns.Add("Esito", 110)
            c_lis.Columns.Add("Cartella", 300)
            ' Group 0 is ISIperFond and group 1 is ISCedoGran. NavAggiungiFile picks the group by
            ' these two indexes, so this order must not change.
            c_lis.Groups.Add("if", Est.FSlNomeTipoFile(Est.TipoFileSalvataggio.ISIperFond))
            c_lis.Groups.Add("cg", Est.FSlNomeTipoFile(Est.TipoFileSalvataggio.ISCedoGran))
            ' The list is added before the top bar, so the bar is docked first and the Fill list
            ' takes only the space left below it.
            Me.Controls.Add(c_lis)
            Me.Controls.Add(bar)
            c_dlgrel.Filter = "Documenti RTF (*.rtf)|*.rtf"
            c_dlgrel.DefaultExt = "rtf"
        End Sub

#Region "Proprietà"
        ''' <summary>Dati del programma: cartella di lavoro, release e unità di misura.</summary>
        <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property NavDatiProgramma As EstDatiProgramma
            Get
                Return m_dp
            End Get
            Set(ByVal value As EstDatiProgramma)
                m_dp = value
            End Set
        End Property

        <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property NavOpzioni As Opzioni
            Get
                Return m_opz
            End Get
        End Property

        <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property NavIndicazioniRelazione As Model.IndicazioniRelazione
            Get
                Return m_ir
            End Get
        End Property

        Public ReadOnly Property NavNumeroFileIperFond As Integer
            Get
                ' Counts every listed file of this type, checked or not, by scanning the parallel
                ' type list.
                Return m_tip.FindAll(Function(t As Est.TipoFileSalvataggio) t = Est.TipoFileSalvataggio.ISIperFond).Count
            End Get
        End Property

        Public ReadOnly Property NavNumeroFileCedoGran As Integer
            Get
                Return m_tip.FindAll(Function(t As Est.TipoFileSalvataggio) t = Est.TipoFileSalvataggio.ISCedoGran).Count
            End Get
        End Property

        ''' <summary>File di IS IperFond dell'elenco (solo quelli selezionati se sel).</summary>
        Public Function NavFileIperFond(ByVal sel As Boolean) As IList(Of String)
            Return NavFile(Est.TipoFileSalvataggio.ISIperFond, sel)
        End Function

        ''' <summary>File di IS CedoGran dell'elenco (solo quelli selezionati se sel).</summary>
        Public Function NavFileCedoGran(ByVal sel As Boolean) As IList(Of String)
            Return NavFile(Est.TipoFileSalvataggio.ISCedoGran, sel)
        End Function

        ''' <summary>
        ''' Walks m_fil by index and reads the check mark of the row at the same index. With sel
        ''' False the check marks are ignored and every file of type tf is returned.
        ''' </summary>
        Private Function NavFile(ByVal tf As Est.TipoFileSalvataggio, ByVal sel As Boolean) As IList(Of String)
            Dim l As New List(Of String)
            For i As Integer = 0 To m_fil.Count - 1
                If m_tip(i) = tf AndAlso (Not sel OrElse c_lis.Items(i).Checked) Then l.Add(m_fil(i))
            Next
            Return l
        End Function
#End Region

#Region "Elenco"
        ''' <summary>
        ''' Aggiunge all'elenco i file di IS IperFond e IS CedoGran della cartella (e delle
        ''' sottocartelle se sotcar) che non ci sono già.
        ''' </summary>
        Public Sub NavAggiungiFile(ByVal cartella As String, ByVal sotcar As Boolean)
            ' Takes every file name, not only data files: filtering by type happens in the other
            ' overload. The case-insensitive sort gives the list a stable alphabetical order.
            Dim nf() As String = Directory.GetFiles(cartella, "*", If(sotcar, SearchOption.AllDirectories, SearchOption.TopDirectoryOnly))
            Array.Sort(nf, StringComparer.OrdinalIgnoreCase)
            NavAggiungiFile(nf)
        End Sub

        ''' <summary>Aggiunge all'elenco i file dati di IS IperFond e IS CedoGran tra quelli dati.</summary>
        Friend Sub NavAggiungiFile(ByVal nf As IEnumerable(Of String))
            Dim cambiato As Boolean = False
            For Each f As String In nf
                ' Paths are compared ignoring case, so the same file reached with different letter
                ' case is listed only once.
                If m_fil.Exists(Function(x As String) String.Compare(x, f, True) = 0) Then Continue For
                Dim tf As Est.TipoFileSalvataggio = Est.FSlDeterminaTipoFile(f)
                ' Files whose detected type is neither of the two module types are skipped without
                ' any message.
                If tf <> Est.TipoFileSalvataggio.ISIperFond AndAlso tf <> Est.TipoFileSalvataggio.ISCedoGran Then Continue For
                m_fil.Add(f)
                m_tip.Add(tf)
                Dim li As New ListViewItem(Path.GetFileName(f))
                li.SubItems.Add(Est.FSlNomeTipoFile(tf))
                li.SubItems.Add(String.Empty)
                li.SubItems.Add(Path.GetDirectoryName(f))
                li.Group = c_lis.Groups(If(tf = Est.TipoFileSalvataggio.ISIperFond, 0, 1))
                ' Suppresses ItemChecked while the new row is added, so the single event after the
                ' loop is the only notification.
                m_eventoff = True
                c_lis.Items.Add(li)
                m_eventoff = False
                ' The new row is the last one, matching the last entry of m_fil. The file is
                ' opened at once to fill its Esito column.
                AggiornaEsito(m_fil.Count - 1)
                cambiato = True
            Next
            ' Raised only if at least one file was really added. Adding a folder whose files are
            ' all listed already raises nothing.
            If cambiato Then RaiseEvent ISDatoCambiato(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Seleziona (o deseleziona) tutti i file.</summary>
        Friend Sub NavSelezionaTutti(ByVal sel As Boolean)
            m_eventoff = True
            For Each li As ListViewItem In c_lis.Items
                li.Checked = sel
            Next
            m_eventoff = False
            RaiseEvent ISDatoCambiato(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Scrive nell'elenco l'esito delle verifiche del file i.</summary>
        Private Sub AggiornaEsito(ByVal i As Integer)
            ' Three states: Nothing shows "Nessuna verifica", True shows "Verificato", False shows
            ' "Non verificato".
            Dim v As Boolean?
            Try
                If m_tip(i) = Est.TipoFileSalvataggio.ISIperFond Then
                    Dim db As New DBIperFond
                    db.ApriFile(m_fil(i), m_dp)
                    v = db.TuttoVerificato
                Else
                    Dim db As New DBCedoGran
                    db.ApriFile(m_fil(i), m_dp)
                    v = db.TuttoVerificato
                End If
                c_lis.Items(i).SubItems(2).Text = If(v.HasValue, If(v.Value, "Verificato", "Non verificato"), "Nessuna verifica")
            Catch ex As Exception
                c_lis.Items(i).SubItems(2).Text = "Errore"
            End Try
        End Sub
#End Region

#Region "Elaborazione"
        ''' <summary>
        ''' Aggiorna le sollecitazioni dei file selezionati dal modello di PrineraWin della cartella
        ''' di lavoro e li salva; i messaggi degli errori vanno a eer. Restituisce il numero dei file
        ''' aggiornati.
        ''' </summary>
        Friend Function NavAggiornaSollecitazioni(ByVal eer As IErrAscoltatore) As Integer
            ' Indexes of the checked rows are collected on the calling thread before any work
            ' starts. The workers then get only an index, never the ListView.
            Dim ind As New List(Of Integer)
            For i As Integer = 0 To m_fil.Count - 1
                If c_lis.Items(i).Checked Then ind.Add(i)
            Next
            ' Sized to the whole list and indexed by file position. Each worker writes only its
            ' own slot, and slots of unchecked files stay False.
            Dim esito(m_fil.Count - 1) As Boolean
            Dim lavoro As Action(Of Integer) = Sub(i As Integer) esito(i) = AggiornaFile(i, eer)
            ' If Timeout is 0 or less, the file is processed inline on the current thread.
            ' Otherwise it runs on a pool task and is awaited up to Timeout ms; for example, 30000
            ' gives each file 30 s. The result tells whether the work finished in time.
            Dim attendi As Func(Of Integer, Boolean) = _
                Function(i As Integer)
                    If m_opz.Timeout <= 0 Then
                        lavoro(i)
                        Return True
                    End If
                    Dim t As Task = Task.Run(Sub() lavoro(i))
                    If t.Wait(m_opz.Timeout) Then Return True
                    ' The listener is shared by parallel workers, so each write to it is made
                    ' under a lock on the listener itself.
                    SyncLock eer
                        eer.Errore("Tempo scaduto per il file " & m_fil(i) & ".")
                    End SyncLock
                    Return False
                End Function
            ' In parallel mode files are processed in no fixed order. The sequential loop follows
            ' the order of the list.
            If m_opz.CalcoloParallelo Then
                Parallel.ForEach(ind, Sub(i As Integer) attendi(i))
            Else
                For Each i As Integer In ind
                    attendi(i)
                Next
            End If
            ' Back on the calling thread after all the work, each processed row's Esito is
            ' refreshed. Only the files whose AggiornaFile returned True are counted.
            Dim n As Integer = 0
            For Each i As Integer In ind
                AggiornaEsito(i)
                If esito(i) Then n += 1
            Next
            RaiseEvent ISDatoCambiato(Me, EventArgs.Empty)
            Return n
        End Function

        ''' <summary>
        ''' Opens the file, imports the loads with the options copied from m_opz and saves only on
        ''' success. Messages go first to a private ErrRaccolti, so they can be prefixed with the
        ''' file name and forwarded to eer in one locked block.
        ''' </summary>
        Private Function AggiornaFile(ByVal i As Integer, ByVal eer As IErrAscoltatore) As Boolean
            Dim ok As Boolean
            Dim e As New ErrRaccolti
            Try
                If m_tip(i) = Est.TipoFileSalvataggio.ISIperFond Then
                    Dim db As New DBIperFond
                    Dim o As New DBIperFond.OpzioniPrinera
                    o.MetodoAnalisiGeo = m_opz.IperFondMetodoAnalisiGeo
                    o.ImportaSollEqu = m_opz.IperFondImportaSollEqu
                    db.ApriFile(m_fil(i), m_dp)
                    ok = db.ImportaDaPrineraSollecitazioni(m_dp, o, e)
                    ' SalvaFile is reached only when the import reports success, so a failed
                    ' import does not write the file.
                    If ok Then db.SalvaFile(m_fil(i), m_dp)
                Else
                    Dim db As New DBCedoGran
                    Dim o As New DBCedoGran.OpzioniPrinera
                    o.MetodoCalcolo = m_opz.CedoGranMetodoCalcolo
                    o.ImportaSollRara = m_opz.CedoGranImportaSollRara
                    o.ImportaSollFreq = m_opz.CedoGranImportaSollFreq
                    o.ImportaSollQPerm = m_opz.CedoGranImportaSollQPerm
                    db.ApriFile(m_fil(i), m_dp)
                    ok = db.ImportaDaPrineraSollecitazioni(m_dp, o, e)
                    If ok Then db.SalvaFile(m_fil(i), m_dp)
                End If
            Catch ex As Exception
                ' An exception becomes one more collected message, so it gets the same file-name
                ' prefix. The file counts as not updated.
                e.Errore(ex.Message)
                ok = False
            End Try
            ' For a file at C:\dati\a.ext, each text t reaches eer as "a.ext: t".
            SyncLock eer
                For Each t As String In e.Testi
                    eer.Errore(Path.GetFileName(m_fil(i)) & ": " & t)
                Next
            End SyncLock
            Return ok
        End Function

        ''' <summary>Relazione unica dei file selezionati, con le indicazioni di NavIndicazioniRelazione.</summary>
        Friend Function NavCreaRelazione() As RelRelazione
            ' Builds one report from the checked files in list order. Each file is opened again
            ' and gives its own report, and a level-1 title with its file name is created against
            ' rel before that report is incorporated at level 1. Opening errors propagate to the
            ' caller.
            Dim rel As New RelRelazione
            For i As Integer = 0 To m_fil.Count - 1
                If Not c_lis.Items(i).Checked Then Continue For
                Dim r As RelRelazione
                If m_tip(i) = Est.TipoFileSalvataggio.ISIperFond Then
                    Dim db As New DBIperFond
                    db.ApriFile(m_fil(i), m_dp)
                    r = db.Modello.CreaRelazione(m_ir)
                Else
                    Dim db As New DBCedoGran
                    db.ApriFile(m_fil(i), m_dp)
                    r = db.Modello.CreaRelazione(m_ir)
                End If
                Dim t As New RelETitolo(Path.GetFileName(m_fil(i)), 1, rel)
                rel.Incorpora(r, 1, False)
            Next
            ' Styles are applied once, to the combined report, after all the files are in.
            m_ir.AssegnaStili(rel)
            Return rel
        End Function

        ''' <summary>Ascoltatore che raccoglie i testi degli errori di un file.</summary>
        Private NotInheritable Class ErrRaccolti
            Implements IErrAscoltatore
            ''' <summary>
            ''' Keeps the texts in the order they arrive. Here and in c_agg_Click the count of this
            ''' list is what decides whether anything went wrong.
            ''' </summary>
            Public Testi As New List(Of String)
            Public ReadOnly Property NumeroErrori As Integer Implements IErrAscoltatore.NumeroErrori
                Get
                    Return Testi.Count
                End Get
            End Property
            Public Sub AzzeraErrori() Implements IErrAscoltatore.AzzeraErrori
                Testi.Clear()
            End Sub
            ''' <summary>
            ''' Both overloads keep only the text. Level and title are dropped.
            ''' </summary>
            Public Sub Errore(ByVal testo As String, Optional ByVal liv As Global.MideVan.Err.LivelloErrore = Global.MideVan.Err.LivelloErrore.Errore) Implements IErrAscoltatore.Errore
                Testi.Add(testo)
            End Sub
            Public Sub Errore(ByVal testo As String, ByVal titolo As String, Optional ByVal liv As Global.MideVan.Err.LivelloErrore = Global.MideVan.Err.LivelloErrore.Errore) Implements IErrAscoltatore.Errore
                Testi.Add(testo)
            End Sub
        End Class
#End Region

#Region "Eventi dei controlli"
        Private Sub c_lis_ItemChecked(ByVal sender As Object, ByVal e As ItemCheckedEventArgs) Handles c_lis.ItemChecked
            ' Only check marks changed by the user get here with the flag off. Bulk changes made
            ' by the control are reported by their caller.
            If m_eventoff Then Exit Sub
            RaiseEvent ISDatoCambiato(Me, EventArgs.Empty)
        End Sub

        Private Sub c_imp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_imp.Click
            ' The search dialog starts in the work folder when one is known. Its two lists of
            ' chosen files are added in turn, and each call may raise its own ISDatoCambiato.
            Using f As New EstFrmNaviGeoImporta
                If m_dp IsNot Nothing Then f.NavCartellaRicerca = m_dp.DirLavoro
                If f.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                NavAggiungiFile(f.FileDatiSelezionati(Est.TipoFileSalvataggio.ISIperFond))
                NavAggiungiFile(f.FileDatiSelezionati(Est.TipoFileSalvataggio.ISCedoGran))
            End Using
        End Sub

        Private Sub c_tut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_tut.Click
            NavSelezionaTutti(True)
        End Sub

        Private Sub c_nes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_nes.Click
            NavSelezionaTutti(False)
        End Sub

        Private Sub c_rim_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_rim.Click
            m_eventoff = True
            ' Walks backwards, so removing a row does not shift the indexes still to be visited.
            ' The three parallel lists lose the same index together.
            For i As Integer = m_fil.Count - 1 To 0 Step -1
                If c_lis.Items(i).Checked Then
                    c_lis.Items.RemoveAt(i)
                    m_fil.RemoveAt(i)
                    m_tip.RemoveAt(i)
                End If
            Next
            m_eventoff = False
            RaiseEvent ISDatoCambiato(Me, EventArgs.Empty)
        End Sub

        Private Sub c_agg_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_agg.Click
            ' Without program data there is no work folder or title to use, so the click is
            ' ignored.
            If m_dp Is Nothing Then Exit Sub
            Dim tit As String = m_dp.TitoloProg
            Dim e1 As New ErrRaccolti
            Cursor.Current = Cursors.WaitCursor
            ' The wait cursor covers the whole call, because it blocks the UI thread in parallel
            ' mode too: Parallel.ForEach returns only when every file is done.
            Dim n As Integer = NavAggiornaSollecitazioni(e1)
            Cursor.Current = Cursors.Default
            Dim s As String = String.Format("File aggiornati: {0}.", n)
            ' All collected messages are appended after the count, and their presence switches the
            ' icon to a warning.
            If e1.Testi.Count > 0 Then s &= Environment.NewLine & String.Join(Environment.NewLine, e1.Testi)
            MessageBox.Show(s, tit, MessageBoxButtons.OK, If(e1.Testi.Count > 0, MessageBoxIcon.Warning, MessageBoxIcon.Information))
        End Sub

        Private Sub c_rel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_rel.Click
            If m_dp IsNot Nothing Then c_dlgrel.InitialDirectory = m_dp.DirLavoro
            If c_dlgrel.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            Try
                ' Building the report sits inside the Try too, so an unreadable file as well as a
                ' write failure ends in this message.
                App.RelGeneraRtf(NavCreaRelazione(), c_dlgrel.FileName, True)
            Catch ex As Exception
                MessageBox.Show("Impossibile scrivere la relazione: " & ex.Message, If(m_dp Is Nothing, String.Empty, m_dp.TitoloProg), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Sub
#End Region

    End Class

End Namespace
