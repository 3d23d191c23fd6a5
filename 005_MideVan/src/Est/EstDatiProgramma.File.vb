Imports System.IO

Partial Public Class EstDatiProgramma

    ''' <summary>Routine del programma che scrive o legge il file dato.</summary>
    Public Delegate Sub FunzioneFile(ByVal nomefile As String)

#Region "Progetto"
    ''' <summary>
    ''' Chiede il file da aprire e lo passa alla routine di apertura del programma; prima, se
    ''' richiesto, offre di salvare le modifiche. Vero quando il file è stato aperto. Con
    ''' cartellalavoro i dialoghi partono dalla cartella di lavoro.
    ''' </summary>
    Public Function ProgApriFile(ByVal dlgapri As OpenFileDialog, ByVal dlgsalva As SaveFileDialog, _
                                 ByVal apri As FunzioneFile, ByVal salva As FunzioneFile, _
                                 ByVal chiedisalvataggio As Boolean, ByVal cartellalavoro As Boolean) As Boolean
        If Not ConsentitoInDemo(PRV_APRIFILE) Then Return False
        If chiedisalvataggio AndAlso Not SalvaModifiche(dlgsalva, salva, cartellalavoro) Then Return False
        ImpostaDialogo(dlgapri, cartellalavoro)
        dlgapri.FileName = String.Empty
        dlgapri.CheckFileExists = True
        If dlgapri.ShowDialog() <> DialogResult.OK Then Return False
        Try
            apri(dlgapri.FileName)
        Catch ex As Exception
            MessageBox.Show("Impossibile aprire il file: " & ex.Message, m_titolo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        m_nomefile = dlgapri.FileName
        m_modificati = False
        Return True
    End Function

    ''' <summary>
    ''' Salva il progetto nel suo file; un progetto mai salvato chiede prima il nome.
    ''' </summary>
    Public Function ProgSalvaFile(ByVal dlg As SaveFileDialog, ByVal salva As FunzioneFile, ByVal cartellalavoro As Boolean) As Boolean
        If Not ConsentitoInDemo(PRV_SALVAFILE) Then Return False
        If FileNuovo() Then Return ProgSalvaFileConNome(dlg, salva, cartellalavoro)
        Return EseguiSalvataggio(m_nomefile, salva)
    End Function

    ''' <summary>
    ''' Chiede il nome del file e vi salva il progetto, che da allora è quel file.
    ''' </summary>
    Public Function ProgSalvaFileConNome(ByVal dlg As SaveFileDialog, ByVal salva As FunzioneFile, ByVal cartellalavoro As Boolean) As Boolean
        If Not ConsentitoInDemo(PRV_SALVAFILE) Then Return False
        ImpostaDialogo(dlg, cartellalavoro)
        dlg.FileName = Path.GetFileName(m_nomefile)
        dlg.OverwritePrompt = True
        If dlg.ShowDialog() <> DialogResult.OK Then Return False
        Return EseguiSalvataggio(dlg.FileName, salva)
    End Function

    ''' <summary>
    ''' Alla chiusura del programma offre, se richiesto, di salvare le modifiche. Vero quando la
    ''' chiusura va annullata.
    ''' </summary>
    Public Function ProgEsciFile(ByVal dlg As SaveFileDialog, ByVal salva As FunzioneFile, _
                                 ByVal chiedisalvataggio As Boolean, ByVal cartellalavoro As Boolean) As Boolean
        If Not chiedisalvataggio Then Return False
        Return Not SalvaModifiche(dlg, salva, cartellalavoro)
    End Function

    ' Con dati modificati chiede se salvarli; falso quando l'utente annulla (o il salvataggio
    ' non riesce). La versione dimostrativa che non salva non chiede nulla.
    Private Function SalvaModifiche(ByVal dlg As SaveFileDialog, ByVal salva As FunzioneFile, ByVal cartellalavoro As Boolean) As Boolean
        If Not m_modificati OrElse Not PrivilegioDemo(PRV_SALVAFILE) Then Return True
        Select Case MessageBox.Show("Salvare le modifiche a " & Path.GetFileName(m_nomefile) & "?", m_titolo, _
                                    MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Case DialogResult.Yes
                Return ProgSalvaFile(dlg, salva, cartellalavoro)
            Case DialogResult.No
                Return True
            Case Else
                Return False
        End Select
    End Function

    Private Function EseguiSalvataggio(ByVal nf As String, ByVal salva As FunzioneFile) As Boolean
        Try
            salva(nf)
        Catch ex As Exception
            MessageBox.Show("Impossibile salvare il file: " & ex.Message, m_titolo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        m_nomefile = nf
        m_modificati = False
        Return True
    End Function

    ' Vero per il progetto che non ha ancora un file.
    Private Function FileNuovo() As Boolean
        Return String.IsNullOrEmpty(m_nomefile) OrElse _
               String.Compare(m_nomefile, Me.NomeNuovoFile, True) = 0 OrElse _
               Not Path.IsPathRooted(m_nomefile)
    End Function

    Private Sub ImpostaDialogo(ByVal dlg As FileDialog, ByVal cartellalavoro As Boolean)
        Dim descr As String = m_descrizionefile
        If String.IsNullOrEmpty(descr) Then descr = "File " & m_titolo
        dlg.Filter = String.Format("{0} (*.{1})|*.{1}|Tutti i file (*.*)|*.*", descr, m_estensione)
        dlg.FilterIndex = 1
        dlg.DefaultExt = m_estensione
        dlg.AddExtension = True
        If cartellalavoro Then dlg.InitialDirectory = m_ddol.dirlav
    End Sub
#End Region

#Region "Relazione"
    ''' <summary>
    ''' Chiede il file della relazione, fa comporre la relazione alla routine del programma e la
    ''' scrive in quel file (pagina HTML); con apri la mostra poi con il programma associato.
    ''' </summary>
    Public Function ProgSalvaRelazione(ByVal dlg As SaveFileDialog, ByVal genera As Rel.GeneraRelazione, _
                                       ByVal apri As Boolean, ByVal chiedisovrascrittura As Boolean, ByVal nomefile As String) As Boolean
        If Not ConsentitoInDemo(PRV_RELAZIONE) Then Return False
        If String.IsNullOrEmpty(nomefile) Then nomefile = Path.GetFileNameWithoutExtension(m_nomefile) & ".htm"
        dlg.Filter = "Relazione (*.htm)|*.htm|Tutti i file (*.*)|*.*"
        dlg.FilterIndex = 1
        dlg.DefaultExt = "htm"
        dlg.AddExtension = True
        dlg.OverwritePrompt = chiedisovrascrittura
        dlg.InitialDirectory = m_ddol.dirlav
        dlg.FileName = nomefile
        If dlg.ShowDialog() <> DialogResult.OK Then Return False
        Try
            Dim rl As RelRelazione = genera()
            If rl Is Nothing Then Return False
            rl.Esegui(New RelScrittoreHtml(dlg.FileName))
        Catch ex As Exception
            MessageBox.Show("Impossibile salvare la relazione: " & ex.Message, m_titolo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        ' la relazione è salvata anche quando nessun programma la apre
        Try
            If apri Then Process.Start(dlg.FileName)
        Catch ex As Exception
            MessageBox.Show("Impossibile aprire la relazione: " & ex.Message, m_titolo, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return True
    End Function
#End Region

#Region "Disegno"
    ''' <summary>
    ''' Chiede il file DXF e vi esporta il disegno con le opzioni date.
    ''' </summary>
    Public Function ProgSalvaDXF(ByVal dlg As SaveFileDialog, ByVal dis As ICadDisegno, ByVal opz As Cad.OpzEsportaDxf) As Boolean
        If Not ConsentitoInDemo(PRV_DXF) Then Return False
        dlg.Filter = "Disegno DXF (*.dxf)|*.dxf|Tutti i file (*.*)|*.*"
        dlg.FilterIndex = 1
        dlg.DefaultExt = "dxf"
        dlg.AddExtension = True
        dlg.OverwritePrompt = True
        dlg.InitialDirectory = m_ddol.dirlav
        dlg.FileName = Path.GetFileNameWithoutExtension(m_nomefile) & ".dxf"
        If dlg.ShowDialog() <> DialogResult.OK Then Return False
        Try
            dis.EsportaDxf(dlg.FileName, opz)
        Catch ex As Exception
            MessageBox.Show("Impossibile salvare il disegno: " & ex.Message, m_titolo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        Return True
    End Function
#End Region

#Region "Salva tutto"
    ''' <summary>
    ''' Nomi dei file che un modulo produce salvando tutto nella cartella di lavoro: il nome è
    ''' inif (inizio dei nomi, anche con una sottocartella) e nome, più il suffisso sc quando
    ''' consuffisso è vero; i file sono i dati (estensione estdat), la relazione (estrel) e il
    ''' disegno (estdis, nessun disegno se vuota). Con il suffisso la cartella viene creata.
    ''' </summary>
    Public Sub NomiFileSalvaTutto(ByVal nome As String, ByVal inif As String, ByVal estdat As String, ByVal estrel As String, _
                                  ByVal estdis As String, ByVal consuffisso As Boolean, ByVal sc As String, _
                                  ByRef dir As String, ByRef fdat As String, ByRef frel As String, ByRef fdis As String)
        Dim n As String = If(inif, String.Empty) & nome
        If consuffisso Then n &= If(sc, String.Empty)
        For Each c As Char In Path.GetInvalidFileNameChars
            If c <> Path.DirectorySeparatorChar AndAlso c <> Path.AltDirectorySeparatorChar AndAlso c <> "\"c Then n = n.Replace(c, "_"c)
        Next
        Dim nf As String = Path.Combine(m_ddol.dirlav, n)
        dir = Path.GetDirectoryName(nf)
        If consuffisso AndAlso Not Directory.Exists(dir) Then Directory.CreateDirectory(dir)
        fdat = nf & "." & estdat
        frel = nf & "." & estrel
        fdis = If(String.IsNullOrEmpty(estdis), String.Empty, nf & "." & estdis)
    End Sub
#End Region

#Region "Versione dimostrativa"
    ' Vero quando la funzione è concessa: sempre fuori dalla versione dimostrativa, altrimenti
    ' secondo i privilegi.
    Private Function PrivilegioDemo(ByVal indice As Integer) As Boolean
        If Not m_demo Then Return True
        Return indice < m_privilegi.Length AndAlso m_privilegi(indice) = "1"c
    End Function

    Private Function ConsentitoInDemo(ByVal indice As Integer) As Boolean
        If PrivilegioDemo(indice) Then Return True
        MessageBox.Show("Funzione non disponibile nella versione dimostrativa.", m_titolo, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Return False
    End Function
#End Region

End Class
