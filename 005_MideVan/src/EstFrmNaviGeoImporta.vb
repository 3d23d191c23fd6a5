' A dialog that lets the user pick a working folder, scan it for recognized data files (optionally
' through its subfolders too) and check which ones to take. Clicking c_legfil locks the controls
' and hands EseguiElencoFile to c_msg to run. That path runs the shared RicercaElencoFile, which
' clears m_ef, fills it and sorts it. When c_msg raises its end event, the list view is rebuilt
' from m_ef and the controls are unlocked. m_eventoff makes the guarded handlers return early
' during setup and bulk changes. FileDatiSelezionati assumes list row i describes m_ef(i).
Imports MideVan.ProGeo
Namespace Global.MideVan

Public Class EstFrmNaviGeoImporta

#Region "Private Fields"
    ''' <summary>
    ''' Starts True so that handlers fired while the constructor sets up controls return early; the
    ''' constructor sets it False as its last step.
    ''' </summary>
    Private m_eventoff As Boolean = True
    ''' <summary>
    ''' Current working folder; every change check compares it to the new path without regard to
    ''' case.
    ''' </summary>
    Private m_cr As String
    ''' <summary>
    ''' Found files in sorted order; CtlAggiornaLista adds rows in this same order, so a row index
    ''' is also an index here.
    ''' </summary>
    Private m_ef As List(Of FileDati)
#End Region

#Region "Custom ruff Function"
    ''' <summary>
    ''' Clears ef, returns with an error message if cr is missing, otherwise fills ef, sorts it and
    ''' reports the count. Exceptions are caught and shown as error messages rather than thrown, so
    ''' ef can then hold a partial, unsorted list.
    ''' </summary>
    Friend Shared Sub RicercaElencoFile(ByVal cr As String, ByVal msg_dir As IMsgEsecuzione, ByVal ef As List(Of FileDati), ByVal sotcar As Boolean)
        Try
            ef.Clear()
            If Not IO.Directory.Exists(cr) Then
                msg_dir.MsgAscoltatore.Messaggio("La cartella di lavoro non esiste o non è accessibile.", Msg.TipoMessaggio.Errore)
                Return
            End If
            RicercaElencoFileCartella(cr, msg_dir, ef, sotcar)
            ' After a cancel the partial list is still sorted and counted below, so the caller
            ' gets whatever was found before stopping.
            If msg_dir.MsgAvanzamento.CancellazioneRichiesta Then
                msg_dir.MsgAscoltatore.Messaggio("Operazione interrotta", Msg.TipoMessaggio.Attenzione)
            End If
            ef.Sort(AddressOf FileDati.ConfrontaPerTipoCartellaNomeData)
            If ef.Count > 0 Then
                msg_dir.MsgAscoltatore.Messaggio(String.Format("Ricerca eseguita ({0} file validi).", ef.Count), Msg.TipoMessaggio.Informazione)
            Else
                msg_dir.MsgAscoltatore.Messaggio("Non vi sono file contenenti dati utili!", Msg.TipoMessaggio.Attenzione)
            End If
        Catch ex As Exception
            msg_dir.MsgAscoltatore.Messaggio(ex.Message, Msg.TipoMessaggio.Errore)
        End Try
    End Sub
    ''' <summary>
    ''' Depth-first: first the files of cr, then each subfolder recursively when sotcar is True.
    ''' Only files for which CreaDaNomeFile returns an object are added. Cancellation is checked
    ''' before each file and each subfolder, and exiting leaves the entries added so far in ef.
    ''' </summary>
    Friend Shared Sub RicercaElencoFileCartella(ByVal cr As String, ByVal msg_dir As IMsgEsecuzione, ByVal ef As List(Of FileDati), ByVal sotcar As Boolean)
        Dim nf() As String = IO.Directory.GetFiles(cr)
        msg_dir.MsgAscoltatore.Messaggio(String.Format("Cartella {0}, {1} file.", cr, nf.Length), Msg.TipoMessaggio.Informazione)
        Dim fd As FileDati
        For Each nfc As String In nf
            If msg_dir.MsgAvanzamento.CancellazioneRichiesta() Then Exit Sub
            fd = FileDati.CreaDaNomeFile(nfc)
            If fd IsNot Nothing Then
                ef.Add(fd)
                msg_dir.MsgAscoltatore.Messaggio(String.Format("File letto: {0}", IO.Path.GetFileName(nfc)), Msg.TipoMessaggio.Informazione)
            End If
        Next
        If sotcar Then
            Dim cf() As String = IO.Directory.GetDirectories(cr)
            For Each cfc As String In cf
                If msg_dir.MsgAvanzamento.CancellazioneRichiesta() Then Exit Sub
                RicercaElencoFileCartella(cfc, msg_dir, ef, sotcar)
            Next
        End If
    End Sub
#End Region

#Region "Costruttore"
    Friend Sub New()
        Me.InitializeComponent()
        m_cr = MideVan03.Direttori.ddol.dirlav
        m_ef = New List(Of FileDati)
        Me.CtlAggiornaLista()
        c_carlav.Text = m_cr
        c_txtfil.Enabled = False
        c_lisfil.Enabled = False
        c_msg.MsgSvuota()
        c_msg.MsgAggiungi("Avviare la ricerca dei file!", String.Empty, Msg.TipoMessaggio.Suggerimento)
        m_eventoff = False
    End Sub
#End Region

#Region "Internal Properties"
    ''' <summary>
    ''' The setter acts only when the path differs ignoring case; it then discards results and
    ''' resets the controls with m_eventoff raised. Setting the same path keeps existing results.
    ''' </summary>
    Friend Property NavCartellaRicerca() As String
        Get
            Return m_cr
        End Get
        Set(ByVal value As String)
            If String.Compare(m_cr, value, True) <> 0 Then
                m_cr = value
                m_eventoff = True
                m_ef = New List(Of FileDati)
                Me.CtlAggiornaLista()
                c_carlav.Text = m_cr
                c_txtfil.Enabled = False
                c_lisfil.Enabled = False
                c_msg.MsgSvuota()
                c_msg.MsgAggiungi("Avviare la ricerca dei file!", String.Empty, Msg.TipoMessaggio.Suggerimento)
                m_eventoff = False
            End If
        End Set
    End Property
    Friend Function FileDatiSelezionati(ByVal tf As Est.TipoFileSalvataggio) As String()
        ' Returns an empty array when the list is empty or its row count no longer matches m_ef,
        ' for example after m_ef changed without a rebuild, since the index mapping below would
        ' then be wrong.
        If c_lisfil.Items.Count <= 0 OrElse c_lisfil.Items.Count <> m_ef.Count Then Return New String(-1) {}
        Dim ic As System.Windows.Forms.ListView.CheckedIndexCollection = c_lisfil.CheckedIndices
        Dim nf As New List(Of String)
        ' Example: rows 0, 1 and 2 with types A, B and A, all checked, and tf = A give the full
        ' paths of m_ef(0) and m_ef(2).
        For i As Int32 = 0 To ic.Count - 1
            If m_ef(ic(i)).TipoFile = tf Then
                nf.Add(m_ef(ic(i)).NomeFile)
            End If
        Next
        Return nf.ToArray
    End Function
#End Region

#Region "Internal Class"
    Friend Class FileDati
        Private m_nf As String
        Private m_tf As Est.TipoFileSalvataggio
        Private m_df As DateTime
        ''' <summary>
        ''' Gets the type from the path via Est.FSlDeterminaTipoFile. For the two handled types it
        ''' opens the file with the matching class as a validity check, and any exception from
        ''' opening yields Nothing. Any other type also yields Nothing. The date stored is the file
        ''' creation time.
        ''' </summary>
        Friend Shared Function CreaDaNomeFile(ByVal nf As String) As FileDati
            Dim tf As Est.TipoFileSalvataggio = Est.FSlDeterminaTipoFile(nf)
            Select Case tf
                Case Est.TipoFileSalvataggio.ISIperFond
                    Dim db As New DBIperFond
                    Try
                        db.ApriFile(nf, Nothing)
                    Catch ex As Exception
                        Return Nothing
                    End Try
                    Dim df As DateTime = System.IO.File.GetCreationTime(nf)
                    Return New FileDati(nf, df, db)
                Case Est.TipoFileSalvataggio.ISCedoGran
                    Dim db As New DBCedoGran
                    Try
                        db.ApriFile(nf, Nothing)
                    Catch ex As Exception
                        Return Nothing
                    End Try
                    Dim df As DateTime = System.IO.File.GetCreationTime(nf)
                    Return New FileDati(nf, df, db)
            End Select
            Return Nothing
        End Function
        ''' <summary>
        ''' Nothing sorts after any object. Then the order is type ascending, then folder and then
        ''' name without extension (both ignoring case), then creation date. Example: C:\a\X.db and
        ''' C:\a\x.dat of the same type tie on folder and name, so their creation dates decide.
        ''' </summary>
        Friend Shared Function ConfrontaPerTipoCartellaNomeData(ByVal x As FileDati, ByVal y As FileDati) As Integer
            If x Is Nothing AndAlso y Is Nothing Then Return 0
            If x Is Nothing Then Return 1
            If y Is Nothing Then Return -1
            If x.TipoFile < y.TipoFile Then Return -1
            If x.TipoFile > y.TipoFile Then Return 1
            Dim cmp As Int32
            Dim cx As String = System.IO.Path.GetDirectoryName(x.NomeFile)
            Dim cy As String = System.IO.Path.GetDirectoryName(y.NomeFile)
            cmp = String.Compare(cx, cy, True)
            If cmp < 0 Then Return -1
            If cmp > 0 Then Return 1
            Dim nx As String = System.IO.Path.GetFileNameWithoutExtension(x.NomeFile)
            Dim ny As String = System.IO.Path.GetFileNameWithoutExtension(y.NomeFile)
            cmp = String.Compare(nx, ny, True)
            If cmp < 0 Then Return -1
            If cmp > 0 Then Return 1
            Return DateTime.Compare(x.DataFile, y.DataFile)
        End Function
        ''' <summary>
        ''' Leaves the type at its enum default and the date at the current time.
        ''' </summary>
        Friend Sub New()
            m_nf = String.Empty
            m_df = DateTime.Now
        End Sub
        ''' <summary>
        ''' The db argument only selects this overload and so fixes the type; it is not stored.
        ''' </summary>
        Friend Sub New(ByVal nf As String, ByVal df As DateTime, ByVal db As DBIperFond)
            m_nf = nf
            m_tf = Est.TipoFileSalvataggio.ISIperFond
            m_df = df
        End Sub
        ''' <summary>
        ''' As the other overload: db only picks the type.
        ''' </summary>
        Friend Sub New(ByVal nf As String, ByVal df As DateTime, ByVal db As DBCedoGran)
            m_nf = nf
            m_tf = Est.TipoFileSalvataggio.ISCedoGran
            m_df = df
        End Sub
        Friend Property NomeFile() As String
            Get
                Return m_nf
            End Get
            Set(ByVal value As String)
                m_nf = value
            End Set
        End Property
        Friend ReadOnly Property TipoFile() As Est.TipoFileSalvataggio
            Get
                Return m_tf
            End Get
        End Property
        Friend Property DataFile() As DateTime
            Get
                Return m_df
            End Get
            Set(ByVal value As DateTime)
                m_df = value
            End Set
        End Property
    End Class
#End Region

#Region "Private sub"
    ''' <summary>
    ''' Rebuilds the list from scratch: columns, one group per distinct type found in m_ef, and one
    ''' row per entry in m_ef order.
    ''' </summary>
    Private Sub CtlAggiornaLista()
        c_lisfil.BeginUpdate()
        c_lisfil.CheckBoxes = True
        c_lisfil.ShowGroups = True
        c_lisfil.ShowItemToolTips = True
        c_lisfil.View = System.Windows.Forms.View.Details
        c_lisfil.Items.Clear()
        c_lisfil.Groups.Clear()
        c_lisfil.Columns.Clear()
        c_lisfil.Columns.Add("Nome", 150, HorizontalAlignment.Left)
        c_lisfil.Columns.Add("Cartella", 200, HorizontalAlignment.Left)
        c_lisfil.Columns.Add("Data", 100, HorizontalAlignment.Left)
        c_lisfil.Columns.Add("Origine", 100, HorizontalAlignment.Left)
        c_lisfil.Columns.Add("Nome Completo del File", 300, HorizontalAlignment.Left)
        Dim t() As Est.TipoFileSalvataggio = Me.TipiFileTrovati
        For i As Int32 = 0 To t.Length - 1
            ' Group keys are the position strings "0", "1" and so on, so group i names type t(i).
            c_lisfil.Groups.Add(i.ToString, Est.FSlNomeTipoFile(t(i)))
        Next
        Dim li As ListViewItem
        For i As Int32 = 0 To m_ef.Count - 1
            li = New ListViewItem
            li.Text = System.IO.Path.GetFileName(m_ef(i).NomeFile)
            li.SubItems.Add(System.IO.Path.GetDirectoryName(m_ef(i).NomeFile))
            li.SubItems.Add(m_ef(i).DataFile.ToShortDateString)
            li.SubItems.Add(Est.FSlNomeTipoFile(m_ef(i).TipoFile))
            li.SubItems.Add(m_ef(i).NomeFile)
            ' IndexOf always finds the type because t was built from this same m_ef. Group
            ' position i matches t(i) because the groups were cleared and then added in t order.
            li.Group = c_lisfil.Groups(Array.IndexOf(Of Est.TipoFileSalvataggio)(t, m_ef(i).TipoFile))
            c_lisfil.Items.Add(li)
        Next
        c_lisfil.EndUpdate()
    End Sub
    ''' <summary>
    ''' Distinct types in first-seen order; after a completed sort this is ascending type order.
    ''' </summary>
    Private Function TipiFileTrovati() As Est.TipoFileSalvataggio()
        Dim tf As New List(Of Est.TipoFileSalvataggio)
        For i As Int32 = 0 To m_ef.Count - 1
            If Not tf.Contains(m_ef(i).TipoFile) Then tf.Add(m_ef(i).TipoFile)
        Next
        Return tf.ToArray
    End Function
    ''' <summary>
    ''' Run by c_msg through the delegate set in c_legfil_Click; c_sotcar.Checked is read at the
    ''' moment the call runs.
    ''' </summary>
    Private Sub EseguiElencoFile(ByVal msg_dir As IMsgEsecuzione)
        EstFrmNaviGeoImporta.RicercaElencoFile(m_cr, msg_dir, m_ef, c_sotcar.Checked)
    End Sub
    ''' <summary>
    ''' Only a path that differs ignoring case discards the results. Unlike the property setter,
    ''' this also re-enables c_legfil and c_sotcar and disables c_legint.
    ''' </summary>
    Private Sub c_carsce_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_carsce.Click
        If m_eventoff Then Exit Sub
        If Me.c_msg.MsgInEsecuzione Then
            MessageBox.Show("Un altra operazione è in corso, attendere...", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        c_dlgcar.ShowNewFolderButton = False
        c_dlgcar.RootFolder = Environment.SpecialFolder.Desktop
        c_dlgcar.SelectedPath = m_cr
        c_dlgcar.Description = "Scelta della cartella di lavoro"
        If c_dlgcar.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            If String.Compare(c_dlgcar.SelectedPath, m_cr, True) <> 0 Then
                m_cr = c_dlgcar.SelectedPath
                c_carlav.Text = m_cr
                m_ef.Clear()
                CtlAggiornaLista()
                c_txtfil.Enabled = False
                c_lisfil.Enabled = False
                c_legfil.Enabled = True
                c_legint.Enabled = False
                c_sotcar.Enabled = True
                c_msg.MsgSvuota()
                c_msg.MsgAggiungi("Nuova cartella di lavoro: " & m_cr, String.Empty, Msg.TipoMessaggio.Informazione)
                c_msg.MsgAggiungi("Avviare la ricerca dei file dati!", String.Empty, Msg.TipoMessaggio.Suggerimento)
            End If
        End If
    End Sub
    Private Sub c_legfil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_legfil.Click
        If m_eventoff Then Exit Sub
        If Me.c_msg.MsgInEsecuzione Then
            MessageBox.Show("Un altra operazione è in corso, attendere...", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' Everything except the interrupt button is disabled so that m_ef and the list cannot be
        ' used while the scan refills m_ef; c_msg_IsMsgEsecuzioneTerminata re-enables them.
        c_carsce.Enabled = False
        c_legfil.Enabled = False
        c_legint.Enabled = True
        c_sotcar.Enabled = False
        c_txtfil.Enabled = False
        c_lisfil.Enabled = False
        c_bt_ok.Enabled = False
        c_seltut.Enabled = False
        c_selnul.Enabled = False
        c_bt_ann.Enabled = False
        c_msg.Focus()
        c_msg.MsgFunzione = New CtrMsgEsecuzioneBgt.Funzione(AddressOf EseguiElencoFile)
        c_msg.MsgAvvia()
    End Sub
    Private Sub c_legint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_legint.Click
        If m_eventoff Then Exit Sub
        ' Only meaningful while running. The scan loop checks
        ' MsgAvanzamento.CancellazioneRichiesta before each file and each folder.
        If Not Me.c_msg.MsgInEsecuzione Then Exit Sub
        c_msg.MsgInterrompi()
    End Sub
    Private Sub c_sotcar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_sotcar.CheckedChanged
        If m_eventoff Then Exit Sub
        If Me.c_msg.MsgInEsecuzione Then
            MessageBox.Show("Un altra operazione è in corso, attendere...", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' A changed subfolder option makes the current results stale, so they are discarded and a
        ' new scan is requested.
        m_ef.Clear()
        CtlAggiornaLista()
        c_txtfil.Enabled = False
        c_lisfil.Enabled = False
        c_legfil.Enabled = True
        c_legint.Enabled = False
        c_sotcar.Enabled = True
        c_msg.MsgSvuota()
        c_msg.MsgAggiungi("Nuove opzioni per la cartella di lavoro: " & m_cr, String.Empty, Msg.TipoMessaggio.Informazione)
        c_msg.MsgAggiungi("Avviare la ricerca dei file dati!", String.Empty, Msg.TipoMessaggio.Suggerimento)
    End Sub
    Private Sub c_msg_IsMsgEsecuzioneTerminata(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_msg.IsMsgEsecuzioneTerminata
        ' m_ef may be partial here after an interruption or an error; the list shows whatever it
        ' holds, and OK becomes available again.
        CtlAggiornaLista()
        c_carsce.Enabled = True
        c_legfil.Enabled = True
        c_legint.Enabled = False
        c_sotcar.Enabled = True
        c_txtfil.Enabled = True
        c_lisfil.Enabled = True
        c_bt_ok.Enabled = True
        c_seltut.Enabled = True
        c_selnul.Enabled = True
        c_bt_ann.Enabled = True
        c_lisfil.Focus()
    End Sub
    Private Sub c_seltut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_seltut.Click
        If Me.c_msg.MsgInEsecuzione Then
            MessageBox.Show("Un altra operazione è in corso, attendere...", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' m_eventoff is raised around the bulk check loop so that handlers guarded by it return
        ' early; it is cleared once EndUpdate has run.
        m_eventoff = True
        c_lisfil.BeginUpdate()
        For i As Int32 = 0 To c_lisfil.Items.Count - 1
            c_lisfil.Items(i).Checked = True
        Next
        c_lisfil.EndUpdate()
        m_eventoff = False
    End Sub
    Private Sub c_selnul_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_selnul.Click
        If Me.c_msg.MsgInEsecuzione Then
            MessageBox.Show("Un altra operazione è in corso, attendere...", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' Same pattern as c_seltut_Click, but clearing every check.
        m_eventoff = True
        c_lisfil.BeginUpdate()
        For i As Int32 = 0 To c_lisfil.Items.Count - 1
            c_lisfil.Items(i).Checked = False
        Next
        c_lisfil.EndUpdate()
        m_eventoff = False
    End Sub
    Private Sub c_bt_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_ok.Click
        If Me.c_msg.MsgInEsecuzione Then
            MessageBox.Show("Un altra operazione è in corso, attendere...", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' Closing with OK lets the caller read FileDatiSelezionati for each file type it wants.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
    Private Sub c_bt_ann_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_ann.Click
        If Me.c_msg.MsgInEsecuzione Then
            MessageBox.Show("Un altra operazione è in corso, attendere...", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' Cancel closes the same way as OK but with DialogResult.Cancel, so the caller can tell
        ' the two apart.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
#End Region

End Class
End Namespace
