Imports System.IO

''' <summary>
''' Dati del programma in esecuzione, l'oggetto g_dp che ogni programma crea nel suo Sub Main:
''' titolo, prefisso ed estensione dei file, release, moduli protetti, stato della licenza e
''' della versione dimostrativa, cartelle dei dati, file corrente, parametri globali e i dialoghi
''' comuni di apertura e salvataggio.
''' </summary>
Public Class EstDatiProgramma

    ' Privilegi della versione dimostrativa: un carattere per funzione della stringa dei
    ' privilegi, "1" quando la versione dimostrativa la concede.
    Private Const PRV_SALVAFILE As Integer = 0
    Private Const PRV_DXF As Integer = 1
    Private Const PRV_APRIFILE As Integer = 2
    Private Const PRV_RELAZIONE As Integer = 3

    ' dati del programma
    Private m_cmd As String
    Private m_livello As Est.LivelloProtezione
    Private m_titolo As String
    Private m_prefisso As String
    Private m_estensione As String
    Private m_descrizionefile As String
    Private m_release As String
    Private m_dirprogramma As String
    Private m_moduli() As MideVan03.Chiave.IndiceModulo
    Private m_privilegi As String
    ' stato
    Private m_dkey As MideVan03.DatiChiave
    Private m_ddol As MideVan03.DatiCartelle
    Private m_demo As Boolean
    Private m_nomefile As String
    Private m_modificati As Boolean
    Private m_lingua As String
    Private m_um As UMisConvenzioni

#Region "Costruttori"
    ''' <summary>
    ''' Dati del programma. La riga di comando vuota è quella con cui il processo è stato avviato;
    ''' i privilegi sono quelli della versione dimostrativa; parglo e nomiglo generano i parametri
    ''' globali di ogni categoria, parloc e nomiloc quelli locali.
    ''' </summary>
    Public Sub New(ByVal rigacomando As String, ByVal livello As Est.LivelloProtezione, ByVal titolo As String, _
                   ByVal prefisso As String, ByVal estensione As String, ByVal release As String, _
                   ByVal moduli() As MideVan03.Chiave.IndiceModulo, ByVal privilegi As String, _
                   Optional ByVal parglo As App.GeneraParametriDefault = Nothing, Optional ByVal nomiglo() As String = Nothing, _
                   Optional ByVal parloc As App.GeneraParametriDefault = Nothing, Optional ByVal nomiloc() As String = Nothing)
        Me.New(rigacomando, livello, titolo, prefisso, estensione, String.Empty, release, moduli, privilegi, parglo, nomiglo, parloc, nomiloc)
        m_dirprogramma = Path.GetDirectoryName(Reflection.Assembly.GetCallingAssembly().Location)
    End Sub

    ''' <summary>
    ''' Come sopra, con la descrizione dei file del programma nei dialoghi (vuota: "File" e il
    ''' titolo).
    ''' </summary>
    Public Sub New(ByVal rigacomando As String, ByVal livello As Est.LivelloProtezione, ByVal titolo As String, _
                   ByVal prefisso As String, ByVal estensione As String, ByVal descrizionefile As String, ByVal release As String, _
                   ByVal moduli() As MideVan03.Chiave.IndiceModulo, ByVal privilegi As String, _
                   ByVal parglo As App.GeneraParametriDefault, ByVal nomiglo() As String, _
                   ByVal parloc As App.GeneraParametriDefault, ByVal nomiloc() As String)
        If String.IsNullOrEmpty(rigacomando) Then rigacomando = Interaction.Command()
        m_cmd = rigacomando
        m_livello = livello
        m_titolo = titolo
        m_prefisso = prefisso
        m_estensione = estensione
        m_descrizionefile = descrizionefile
        m_release = release
        m_dirprogramma = Path.GetDirectoryName(Reflection.Assembly.GetCallingAssembly().Location)
        m_moduli = moduli
        m_privilegi = If(privilegi, String.Empty)
        m_cbglo = parglo
        m_nomiglo = nomiglo
        m_cbloc = parloc
        m_nomiloc = nomiloc
        m_dkey = New MideVan03.DatiChiave
        m_ddol = New MideVan03.DatiCartelle
        ' Finché AvvioProgramma non trova una chiave valida, un programma protetto da versione
        ' dimostrativa resta tale.
        m_demo = (livello = Est.LivelloProtezione.Demo)
        m_nomefile = Me.NomeNuovoFile
        m_modificati = False
        m_lingua = Globalization.CultureInfo.CurrentUICulture.TwoLetterISOLanguageName
        m_um = New UMisConvenzioni
    End Sub
#End Region

#Region "Avvio"
    ''' <summary>
    ''' Verifica la chiave della riga di comando e prepara cartelle e parametri. Falso quando il
    ''' programma non deve partire: senza una chiave valida parte soltanto un programma non
    ''' protetto (Nessuna, Libero) o, in versione dimostrativa, uno protetto con Demo.
    ''' </summary>
    Public Function AvvioProgramma() As Boolean
        Return AvvioProgramma(New AppMsgMessageBox)
    End Function

    ''' <summary>
    ''' Avvio con i messaggi della verifica e degli errori inviati a msg.
    ''' </summary>
    Friend Function AvvioProgramma(ByVal msg As MideVan03.IMessaggi) As Boolean
        ' Un programma non protetto legge la chiave (da passare ai moduli che avvia) senza
        ' segnalare nulla.
        Dim protetto As Boolean = (m_livello <> Est.LivelloProtezione.Nessuna AndAlso m_livello <> Est.LivelloProtezione.Libero)
        m_dkey = New MideVan03.DatiChiave
        MideVan03.Chiave.VerificaProtezione(Val(m_release), m_moduli, m_cmd, If(protetto, msg, Nothing), m_titolo, m_dkey)
        Dim valida As Boolean = m_dkey.relcor AndAlso m_dkey.trovata
        Select Case m_livello
            Case Est.LivelloProtezione.Nessuna, Est.LivelloProtezione.Libero
                m_demo = False
            Case Est.LivelloProtezione.Demo
                m_demo = Not valida
            Case Else
                If Not valida Then Return False
                m_demo = False
        End Select

        Try
            ImpostaCartelle()
        Catch ex As Exception
            If msg IsNot Nothing Then
                msg.Messaggio("Impossibile preparare le cartelle dei dati." & Environment.NewLine & ex.Message, m_titolo, MideVan03.TipoMessaggio.Errore)
            End If
            Return False
        End Try
        MideVan03.Direttori.titoloprog = m_titolo
        MideVan03.Direttori.ddol = m_ddol
        MideVan03.Direttori.manuale = Path.Combine(m_ddol.dirman, m_prefisso & "_" & m_estensione & "_manuale.pdf")

        GeneraParametriGlobali()
        GeneraParametriLocali()
        Return True
    End Function

    ''' <summary>
    ''' Cartelle dei dati sotto la radice che la riga di comando dà con "diroot" (così i moduli
    ''' avviati da un altro programma ne condividono le cartelle) o, in sua mancanza, sotto la
    ''' cartella MideVan dei documenti dell'utente; quelle che mancano vengono create e ricevono i
    ''' file che il programma porta con sé nelle sue cartelle Lavoro e Custom, senza sostituire quelli
    ''' già presenti. Programma e manuali stanno nella cartella del programma che crea questi dati.
    ''' </summary>
    Private Sub ImpostaCartelle()
        Dim radice As String = String.Empty
        If Not MideVan03.FunzioniBanali.EstraiStringaDaTesto(m_cmd, "diroot", radice, "=") OrElse radice.Trim.Length = 0 Then
            radice = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "MideVan")
        End If
        m_ddol.diroot = radice.Trim
        m_ddol.dirlav = Path.Combine(m_ddol.diroot, "Lavoro")
        m_ddol.dircus = Path.Combine(m_ddol.diroot, "Custom")
        m_ddol.dirimp = Path.Combine(m_ddol.diroot, "Impostazioni")
        m_ddol.dirtmp = Path.Combine(m_ddol.diroot, "Temp")
        m_ddol.dirpro = m_dirprogramma
        m_ddol.dirman = Path.Combine(m_ddol.dirpro, "Manuali")
        For Each c As String In New String() {m_ddol.diroot, m_ddol.dirlav, m_ddol.dircus, m_ddol.dirimp, m_ddol.dirtmp}
            If Not Directory.Exists(c) Then Directory.CreateDirectory(c)
        Next
        For Each c As String In New String() {m_ddol.dirlav, m_ddol.dircus}
            Dim origine As String = Path.Combine(m_ddol.dirpro, Path.GetFileName(c))
            If Not Directory.Exists(origine) Then Continue For
            For Each f As String In Directory.GetFiles(origine, "*", SearchOption.AllDirectories)
                Dim dest As String = c & f.Substring(origine.Length)
                If File.Exists(dest) Then Continue For
                Directory.CreateDirectory(Path.GetDirectoryName(dest))
                File.Copy(f, dest)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Avvia un altro modulo protetto (nomexe nella cartella del programma) passandogli la chiave,
    ''' le cartelle e il file di ingresso.
    ''' </summary>
    Public Function AvviaModuloProtetto(ByVal nomexe As String, ByVal modulo As MideVan03.Chiave.IndiceModulo, ByVal fileinp As String) As Boolean
        Return MideVan03.Chiave.AvviaModuloProtetto(nomexe, modulo, fileinp, m_ddol, m_dkey, m_titolo, New AppMsgMessageBox)
    End Function
#End Region

#Region "Proprietà"
    ''' <summary>Vero quando il programma gira in versione dimostrativa.</summary>
    Public ReadOnly Property DemoAttiva() As Boolean
        Get
            Return m_demo
        End Get
    End Property

    Public ReadOnly Property TitoloProg() As String
        Get
            Return m_titolo
        End Get
    End Property

    Public ReadOnly Property Release() As String
        Get
            Return m_release
        End Get
    End Property

    ''' <summary>Riga di comando del programma, campi "|chiave=valore|".</summary>
    Public ReadOnly Property DatiCmd() As String
        Get
            Return m_cmd
        End Get
    End Property

    ''' <summary>Inizio dei nomi dei file del programma: il prefisso e "_".</summary>
    Public ReadOnly Property IniFile() As String
        Get
            Return m_prefisso & "_"
        End Get
    End Property

    ''' <summary>Nome del file di un progetto nuovo, mai salvato (per esempio "gr_nuovo.grc").</summary>
    Public ReadOnly Property NomeNuovoFile() As String
        Get
            Return Me.IniFile & "nuovo." & m_estensione
        End Get
    End Property

    ''' <summary>File del progetto corrente, con il percorso quando è stato aperto o salvato.</summary>
    Public Property NomeFile() As String
        Get
            Return m_nomefile
        End Get
        Set(ByVal value As String)
            m_nomefile = value
        End Set
    End Property

    ''' <summary>Vero quando i dati del progetto sono cambiati dall'ultimo salvataggio.</summary>
    Public Property DatiModificati() As Boolean
        Get
            Return m_modificati
        End Get
        Set(ByVal value As Boolean)
            m_modificati = value
        End Set
    End Property

    ''' <summary>Lingua dei testi del programma ("it", "en").</summary>
    Public Property CodiceLingua() As String
        Get
            Return m_lingua
        End Get
        Set(ByVal value As String)
            m_lingua = value
        End Set
    End Property

    ''' <summary>Unità di misura con cui il programma mostra le grandezze.</summary>
    Public ReadOnly Property UnitaMisura() As UMisConvenzioni
        Get
            Return m_um
        End Get
    End Property

    ''' <summary>Cartella dei file di lavoro (progetti, relazioni, disegni).</summary>
    Public ReadOnly Property DirLavoro() As String
        Get
            Return m_ddol.dirlav
        End Get
    End Property

    ''' <summary>Cartella del programma.</summary>
    Public ReadOnly Property DirProgra() As String
        Get
            Return m_ddol.dirpro
        End Get
    End Property

    ''' <summary>Cartella dei dati personalizzati dall'utente (archivi, testi).</summary>
    Public ReadOnly Property DirCustom() As String
        Get
            Return m_ddol.dircus
        End Get
    End Property

    ''' <summary>
    ''' Titolo della finestra principale: titolo e release del programma, la versione
    ''' dimostrativa e, se richiesto, il nome del file corrente.
    ''' </summary>
    Public Function IntestazioneProgramma(Optional ByVal confile As Boolean = True) As String
        Dim s As String = m_titolo & " " & m_release
        If m_demo Then s &= " (versione dimostrativa)"
        If confile Then s &= " - " & Path.GetFileName(m_nomefile)
        Return s
    End Function
#End Region

End Class
