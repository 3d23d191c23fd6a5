Imports MideVan
Imports Xunit

Public Class CadTests

    ' Comando di prova: chiede due numeri digitati; un testo che non è un numero è rifiutato, uno
    ' vuoto annulla il comando.
    Private Class CmdDueNumeri
        Inherits AppComando

        Friend Letti As New List(Of Double)
        Friend Eseguito As Boolean
        Private ReadOnly m_sosp As Boolean

        Friend Sub New(ByVal sosp As Boolean)
            m_sosp = sosp
        End Sub

        Public Overrides ReadOnly Property Nome() As String
            Get
                Return "Due numeri"
            End Get
        End Property

        Protected Overrides Function OnAvvia(ByVal info As IAppCmdRichieste) As Boolean
            info.RichiediDato(Nome, "Primo numero.")
            Return False
        End Function

        Protected Overrides Function OnEsegui() As String
            Eseguito = True
            Return String.Empty
        End Function

        Protected Overrides Function OnCmdTestoInvio(ByVal sender As Object, ByVal e As CtrTestoComandi.ISCtrComandiEventArgs, ByVal info As IAppInfoComandi) As Risposta
            If e.Testo.Length = 0 Then Return Risposta.Annulla
            Dim v As Double
            If Not Double.TryParse(e.Testo, v) Then Return Risposta.Errore
            Letti.Add(v)
            If Passo = 0 Then
                info.RichiediDato(Nome, "Secondo numero.")
                Return Risposta.Prosegui
            End If
            Return Risposta.Esegui
        End Function

        Public Overrides Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
            Return m_sosp
        End Function
    End Class

    Private Shared Sub Digita(ByVal coda As AppCodaComandi, ByVal s As String)
        coda.DatiCmdTestoInvio(Nothing, New CtrTestoComandi.ISCtrComandiEventArgs(s))
    End Sub

    ' La coda passa i dati al comando passo dopo passo: un dato rifiutato non fa avanzare il
    ' passo, l'ultimo esegue il comando, che esce dalla coda.
    <Fact>
    Public Sub CodaComandi_PassiErroreEdEsecuzione()
        Dim coda As New AppCodaComandi
        Dim richieste As New List(Of String)
        Dim eseguiti As Integer
        AddHandler coda.IsCmdRichiesta, Sub(s, e) richieste.Add(e.Testo)
        AddHandler coda.IsCmdEseguito, Sub(s, e) eseguiti += 1
        Dim c As New CmdDueNumeri(False)
        coda.Avvia(c)
        Digita(coda, "x")
        Digita(coda, "3")
        Assert.Equal(New String() {"Primo numero.", "Secondo numero."}, richieste.ToArray())
        Digita(coda, "4")
        Assert.True(c.Eseguito)
        Assert.Equal(New Double() {3, 4}, c.Letti.ToArray())
        Assert.Equal(1, eseguiti)
        Assert.Equal(0, coda.Numero)
    End Sub

    ' Un comando che può sospendere gli altri (come quelli della vista) lascia nella coda quello
    ' attivo, che riprende con la sua richiesta quando lui finisce; un comando che non può
    ' sospendere annulla quelli nella coda.
    <Fact>
    Public Sub CodaComandi_SospensioneEAnnullamento()
        Dim coda As New AppCodaComandi
        Dim ultima As String = Nothing
        Dim annullati As New List(Of AppComando)
        AddHandler coda.IsCmdRichiesta, Sub(s, e) ultima = e.Testo
        AddHandler coda.IsCmdAnnullato, Sub(s, e) annullati.Add(e.Comando)
        Dim a As New CmdDueNumeri(False)
        coda.Avvia(a)
        Digita(coda, "1")
        Dim b As New CmdDueNumeri(True)
        coda.Avvia(b)
        Assert.Equal(2, coda.Numero)
        Digita(coda, "5")
        Digita(coda, "6")
        Assert.True(b.Eseguito)
        Assert.Equal("Secondo numero.", ultima)
        Digita(coda, "2")
        Assert.Equal(New Double() {1, 2}, a.Letti.ToArray())

        Dim c As New CmdDueNumeri(False)
        coda.Avvia(c)
        coda.Avvia(New CmdDueNumeri(False))
        Assert.Equal(New AppComando() {c}, annullati.ToArray())
        Assert.Equal(1, coda.Numero)
        Digita(coda, "")
        Assert.Equal(0, coda.Numero)
    End Sub

    ' Cad.ImmagineBitmap come nelle relazioni: immagine larga quanto chiesto, con il disegno.
    <Fact>
    Public Sub ImmagineBitmap_LargaQuantoChiestoConIlDisegno()
        Dim d As New CadDisegno
        d.ImpostaScala(0.1, 0, 0)
        d.AggiungiSegmento(New G2dPunto(0, 0), New G2dPunto(10, 5), "", Color.Red)
        Using img As Bitmap = Cad.ImmagineBitmap(d, 200)
            Assert.Equal(200, img.Width)
            Assert.InRange(img.Height, 95, 110)
            ' il segmento attraversa il centro dell'immagine
            Dim rossi As Integer = 0
            For x As Integer = 95 To 105
                For y As Integer = 0 To img.Height - 1
                    Dim c As Color = img.GetPixel(x, y)
                    If c.R > 200 AndAlso c.G < 120 Then rossi += 1
                Next
            Next
            Assert.True(rossi > 0)
        End Using
    End Sub

    ' Somma di vettori applicati come nelle forze sulle mensole (031): la risultante è applicata
    ' sulla retta d'azione che dà lo stesso momento.
    <Fact>
    Public Sub VettoriApplicati_RisultanteSullaRettaDelMomento()
        Dim r As G2dVettApp = G2dVettApp.Zero
        r += New G2dVettApp(New G2dPunto(0, 0), 0, -2)
        r += New G2dVettApp(New G2dPunto(4, 0), 0, -6)
        Assert.Equal(0.0, r.Vettore.u, 9)
        Assert.Equal(-8.0, r.Vettore.v, 9)
        ' momento totale -24 = x * (-8): la retta d'azione è x = 3
        Assert.Equal(3.0, r.Punto.x, 9)
    End Sub

    ' Uno stile maglia aggiunto agli stili del disegno va nella sua tipologia, non fra le immagini.
    <Fact>
    Public Sub Stili_MagliaNellaSuaTipologia()
        Dim d As New CadDisegno
        Dim m As New CadStileMaglia()
        d.Stili.Aggiungi(m, True)
        Assert.Same(m, d.Stili.Stile(CadStile.TipologiaStile.Maglia, 0))
        Assert.Null(d.Stili.Stile(CadStile.TipologiaStile.Immagine, 0))
    End Sub

End Class
