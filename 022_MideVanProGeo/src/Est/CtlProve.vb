Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Runtime.Serialization.Formatters.Binary

Namespace Global.MideVan

    ''' <summary>Lettura di una prova CPT: quota, resistenza di punta, attrito laterale e pressione interstiziale.</summary>
    <Serializable()> _
    Public Class CtlDatoCpt
        Public Property z As Double
        Public Property Qc As Double
        Public Property Fs As Double
        Public Property U2 As Double
    End Class

    ''' <summary>
    ''' Prova penetrometrica statica (CPT) scambiata tra i programmi: nome, note, strumento e
    ''' letture dall'alto in basso (quote decrescenti).
    ''' </summary>
    <Serializable()> _
    Public Class CtlProvaCpt
        Implements IGeoProvaCPT

        Private m_dat As New List(Of CtlDatoCpt)
        Private m_str As New GeoDatiStrumentoCpt

        Public Property Nome As String = String.Empty
        Public Property Note As String = String.Empty

        Public ReadOnly Property CptNumero As Integer
            Get
                Return m_dat.Count
            End Get
        End Property

        Public ReadOnly Property Dato(ByVal i As Integer) As CtlDatoCpt
            Get
                Return m_dat(i)
            End Get
        End Property

        ''' <summary>Aggiunge una lettura al suo posto secondo la quota.</summary>
        Public Sub CptAggiungi(ByVal z As Double, ByVal qc As Double, ByVal fs As Double)
            Dim d As New CtlDatoCpt
            d.z = z
            d.Qc = qc
            d.Fs = fs
            Dim i As Integer = m_dat.FindIndex(Function(x As CtlDatoCpt) x.z < z)
            If i < 0 Then m_dat.Add(d) Else m_dat.Insert(i, d)
        End Sub

        Public Sub CptSvuota()
            m_dat.Clear()
        End Sub

        ''' <summary>Copia indipendente della prova.</summary>
        Public Function Clone() As CtlProvaCpt
            Dim c As New CtlProvaCpt
            c.Nome = Nome
            c.Note = Note
            c.m_str = New GeoDatiStrumentoCpt(m_str)
            For Each d As CtlDatoCpt In m_dat
                c.CptAggiungi(d.z, d.Qc, d.Fs)
                c.m_dat(c.m_dat.Count - 1).U2 = d.U2
            Next
            Return c
        End Function

#Region "IGeoProvaCPT"
        Private ReadOnly Property Elemento(ByVal i As Integer) As Double Implements IGeoProvaCPT.Elemento
            Get
                Return m_dat(i).z
            End Get
        End Property
        Private ReadOnly Property DatiStrumento As GeoDatiStrumentoCpt Implements IGeoProvaCPT.DatiStrumento
            Get
                Return m_str
            End Get
        End Property
        Private Property QcInd(ByVal i As Integer) As Double Implements IGeoProvaCPT.Qc
            Get
                Return m_dat(i).Qc
            End Get
            Set(ByVal value As Double)
                m_dat(i).Qc = value
            End Set
        End Property
        Private Property FsInd(ByVal i As Integer) As Double Implements IGeoProvaCPT.Fs
            Get
                Return m_dat(i).Fs
            End Get
            Set(ByVal value As Double)
                m_dat(i).Fs = value
            End Set
        End Property
        Private Property U1(ByVal i As Integer) As Double Implements IGeoProvaCPT.U1
            Get
                Return 0.0
            End Get
            Set(ByVal value As Double)
            End Set
        End Property
        Private Property U2Ind(ByVal i As Integer) As Double Implements IGeoProvaCPT.U2
            Get
                Return m_dat(i).U2
            End Get
            Set(ByVal value As Double)
                m_dat(i).U2 = value
            End Set
        End Property
        Private Property U3(ByVal i As Integer) As Double Implements IGeoProvaCPT.U3
            Get
                Return 0.0
            End Get
            Set(ByVal value As Double)
            End Set
        End Property
        Private Function TrovaIntervallo(ByVal z As Double, ByRef i0 As Integer, ByRef i1 As Integer) As Boolean Implements IGeoProvaCPT.TrovaIntervallo
            i0 = m_dat.FindLastIndex(Function(d As CtlDatoCpt) d.z >= z)
            i1 = m_dat.FindIndex(Function(d As CtlDatoCpt) d.z <= z)
            Return i0 >= 0 AndAlso i1 >= 0
        End Function
#End Region

    End Class

    ''' <summary>
    ''' Archivio di dati scambiati tra i programmi (prove, stratigrafie) in una cartella: un
    ''' elenco con l'indice di quello predefinito, salvato in un file della cartella.
    ''' </summary>
    <Serializable()> _
    Public Class CtlArchivio(Of T)

        Private m_ele As New List(Of T)
        Private m_pre As Integer = -1

        Public ReadOnly Property Elementi As List(Of T)
            Get
                Return m_ele
            End Get
        End Property

        ''' <summary>Indice dell'elemento predefinito (-1 se nessuno).</summary>
        Public Property IndicePredefinito As Integer
            Get
                If m_pre >= m_ele.Count Then Return -1
                Return m_pre
            End Get
            Set(ByVal value As Integer)
                m_pre = value
            End Set
        End Property

        ''' <summary>Elemento predefinito, o Nothing.</summary>
        Public Function Predefinito() As T
            If IndicePredefinito < 0 Then Return Nothing
            Return m_ele(IndicePredefinito)
        End Function

        ''' <summary>Legge l'archivio dal file nf; se il file non c'è l'archivio è vuoto.</summary>
        Public Shared Function Carica(ByVal nf As String) As CtlArchivio(Of T)
            If Not File.Exists(nf) Then Return New CtlArchivio(Of T)
            Using fs As New FileStream(nf, FileMode.Open, FileAccess.Read)
                Return CType(New BinaryFormatter().Deserialize(fs), CtlArchivio(Of T))
            End Using
        End Function

        Public Sub Salva(ByVal nf As String)
            Using fs As New FileStream(nf, FileMode.Create, FileAccess.Write)
                Dim bf As New BinaryFormatter
                bf.Serialize(fs, Me)
            End Using
        End Sub

    End Class

    ''' <summary>
    ''' Dati predefiniti della cartella di lavoro: la prova CPT, la prova SPT e la stratigrafia che
    ''' i programmi importano con i dati di un elemento.
    ''' </summary>
    Public Module EstCtlPredefinite

        Public Const FILE_PROVE_CPT As String = "ProveCpt.ctl"
        Public Const FILE_PROVE_SPT As String = "ProveSpt.ctl"
        Public Const FILE_STRATIGRAFIE As String = "Stratigrafie.ctl"

        Private Function Predefinito(Of T)(ByVal cartella As String, ByVal nf As String) As T
            Try
                Return CtlArchivio(Of T).Carica(Path.Combine(cartella, nf)).Predefinito
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>Prova CPT predefinita della cartella di lavoro, o Nothing.</summary>
        <Extension()> _
        Public Function CtlProvaCptPredefinitaLocale(ByVal dp As EstDatiProgramma) As CtlProvaCpt
            Return Predefinito(Of CtlProvaCpt)(dp.DirLavoro, FILE_PROVE_CPT)
        End Function

        ''' <summary>Prova SPT predefinita della cartella di lavoro, o Nothing.</summary>
        <Extension()> _
        Public Function CtlProvaSptPredefinitaLocale(ByVal dp As EstDatiProgramma) As CtlProvaSpt
            Return Predefinito(Of CtlProvaSpt)(dp.DirLavoro, FILE_PROVE_SPT)
        End Function

        ''' <summary>Stratigrafia predefinita della cartella di lavoro, o Nothing.</summary>
        <Extension()> _
        Public Function CtlStratigrafiaPredefinitaLocale(ByVal dp As EstDatiProgramma) As CtlStratigrafia
            Return Predefinito(Of CtlStratigrafia)(dp.DirLavoro, FILE_STRATIGRAFIE)
        End Function

    End Module

End Namespace
