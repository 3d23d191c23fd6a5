Imports System.IO

Partial Public Class EstDatiProgramma

    ' Generatori e nomi delle categorie dei parametri globali (opzioni del programma, salvate
    ' nella cartella delle impostazioni) e di quelli locali.
    Private m_cbglo As App.GeneraParametriDefault
    Private m_nomiglo() As String
    Private m_cbloc As App.GeneraParametriDefault
    Private m_nomiloc() As String
    Private m_parglo() As PrmParametri
    Private m_parloc() As PrmParametri

    ''' <summary>Parametri globali della categoria di indice i.</summary>
    Default Public ReadOnly Property ParGlo(ByVal i As Integer) As PrmParametri
        Get
            Return m_parglo(i)
        End Get
    End Property

    Public Function GetParGlo(ByVal i As Integer) As PrmParametri
        Return m_parglo(i)
    End Function

    ''' <summary>
    ''' Scrive i parametri globali della categoria i nel loro file. Gli errori vanno all'ascoltatore o, se
    ''' manca, al chiamante.
    ''' </summary>
    Public Sub SalvaParametriGlobali(ByVal i As Integer, ByVal ascoltatore As IMsgAscoltatore)
        If m_parglo(i) Is Nothing Then Return
        Try
            m_parglo(i).Salva(FileParametriGlobali(i))
        Catch ex As Exception
            If ascoltatore Is Nothing Then Throw
            ascoltatore.Messaggio("Impossibile salvare le opzioni: " & ex.Message, m_titolo, Msg.TipoMessaggio.Errore)
        End Try
    End Sub

    ''' <summary>
    ''' Ricrea i parametri globali dai generatori del programma (per esempio nella lingua nuova);
    ''' con mantieni conservano i valori correnti, altrimenti riprendono quelli salvati.
    ''' </summary>
    Public Sub RigeneraParametriGlobali(ByVal mantieni As Boolean, ByVal ascoltatore As IMsgAscoltatore)
        Dim vecchi() As PrmParametri = m_parglo
        GeneraParametriGlobali()
        If Not mantieni OrElse vecchi Is Nothing Then Return
        For i As Integer = 0 To Math.Min(vecchi.Length, m_parglo.Length) - 1
            If vecchi(i) IsNot Nothing AndAlso m_parglo(i) IsNot Nothing Then m_parglo(i).Copia(vecchi(i))
        Next
    End Sub

    ''' <summary>Ricrea i parametri locali dai generatori del programma.</summary>
    Public Sub RigeneraParametriLocali(ByVal mantieni As Boolean, ByVal ascoltatore As IMsgAscoltatore)
        Dim vecchi() As PrmParametri = m_parloc
        GeneraParametriLocali()
        If Not mantieni OrElse vecchi Is Nothing Then Return
        For i As Integer = 0 To Math.Min(vecchi.Length, m_parloc.Length) - 1
            If vecchi(i) IsNot Nothing AndAlso m_parloc(i) IsNot Nothing Then m_parloc(i).Copia(vecchi(i))
        Next
    End Sub

    ''' <summary>
    ''' Apre il dialogo delle opzioni della categoria data; con la conferma i valori passano ai
    ''' parametri globali e al loro file. Vero se confermato.
    ''' </summary>
    Public Function ApriGestioneParametriGlobali(ByVal nomecat As String, ByVal proprietario As IWin32Window, ByVal ascoltatore As IMsgAscoltatore) As Boolean
        Dim i As Integer = -1
        If m_nomiglo IsNot Nothing Then i = Array.IndexOf(m_nomiglo, nomecat)
        If i < 0 OrElse m_parglo(i) Is Nothing Then
            Throw New ArgumentException("Categoria di opzioni sconosciuta: " & nomecat)
        End If
        Dim copia As PrmParametri = m_parglo(i).Clone
        Using frm As New EstFrmGestioneParametri(copia)
            frm.Text = m_titolo & " - " & copia.Nome
            If frm.ShowDialog(proprietario) <> DialogResult.OK Then Return False
        End Using
        m_parglo(i).Copia(copia)
        SalvaParametriGlobali(i, ascoltatore)
        Return True
    End Function

    ' Parametri globali predefiniti di ogni categoria, con i valori salvati dove ci sono.
    Private Sub GeneraParametriGlobali()
        m_parglo = GeneraParametri(m_cbglo, m_nomiglo)
        For i As Integer = 0 To m_parglo.Length - 1
            Dim nf As String = FileParametriGlobali(i)
            If m_parglo(i) Is Nothing OrElse Not File.Exists(nf) Then Continue For
            Try
                m_parglo(i).Leggi(nf)
            Catch ex As Exception
                ' un file illeggibile lascia i valori predefiniti
            End Try
        Next
    End Sub

    Private Sub GeneraParametriLocali()
        m_parloc = GeneraParametri(m_cbloc, m_nomiloc)
    End Sub

    Private Shared Function GeneraParametri(ByVal cb As App.GeneraParametriDefault, ByVal nomi() As String) As PrmParametri()
        If nomi Is Nothing Then Return New PrmParametri() {}
        Dim par(nomi.Length - 1) As PrmParametri
        If cb Is Nothing Then Return par
        For i As Integer = 0 To nomi.Length - 1
            par(i) = cb(nomi(i))
        Next
        Return par
    End Function

    Private Function FileParametriGlobali(ByVal i As Integer) As String
        Return Path.Combine(m_ddol.dirimp, Me.IniFile & m_estensione & "_" & m_nomiglo(i) & ".xml")
    End Function

End Class
