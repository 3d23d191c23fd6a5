Imports Xunit

''' <summary>
''' Una pilastrata di due aste (1 in alto, 2 in basso) con la trave 3 lungo X nel nodo intermedio,
''' travata 9 con i momenti resistenti nel file .trc, classe di duttilita' alta (gammaRd = 1.3);
''' i casi SLU di gerarchia con sisma X e sisma Y hanno due sestetti. Il programma gira come lo
''' lancia il programma chiamante, con la cartella di lavoro sulla riga di comando, e riscrive le
''' sollecitazioni dei due casi.
''' </summary>
Public Class GerarchiaTests
    Implements IDisposable

    Private ReadOnly m_root As String = IO.Path.Combine(IO.Path.GetTempPath(), "cgp_" & Guid.NewGuid.ToString("N"))
    Private ReadOnly m_lav As String

    Public Sub New()
        m_lav = IO.Path.Combine(m_root, "Lavori", "telaio")
        IO.Directory.CreateDirectory(m_lav)
        Scrivi("struttur.str",
               "4.01 release",
               "4 coordinate", "0 0 0", "0 0 300", "0 0 600", "500 0 300",
               "4 nodi", "0 0 1", "1 1 0", "1 0 1", "2 0 0", "2 0 1", "3 0 0", "3 0 1", "4 0 0",
               "3 aste", "2 1 0 1", "1 0 0 0 0 0 0", "1 0 0 1", "2 0 0 0 0 0 0", "1 3 0 1", "3 0 0 0 0 0 0",
               "0 gusci",
               "1 sezioni", "R 1 30 30",
               "0", "0",
               "1 condizioni", "Permanenti", "1.0 0 G",
               "0", "0", "0", "0", "0",
               "-", "-", "-", "-", "-", "-", "0",
               "0",
               "0 solai",
               "0", "0",
               "0 campiture",
               "1 [travi]", "9 T1 0", "1", "3", "-", "-", "-", "-", "-",
               "1 [pilastri]", "7 P1 0", "2", "1", "2", "-", "-")
        Scrivi("orientam.str", "1", "0")
        Scrivi("parametrilavoro", "duttilita = 1")
        Scrivi("trave9.trc", "9 [ID_ELEMENTO]", "100 [GERMOMININEG_AST 0]", "80 [GERMOMINIPOS_AST 0]")
        Scrivi("casi.str", "2 2",
               "1 2", "SLU sismaX", "|TIPOVER=SLU_GER|contenuto=(G1)(SISMAXP)|",
               "2 2", "SLU sismaY", "|TIPOVER=SLU_GER|contenuto=(G1)(SISMAYP)|")
        ' Momenti flettenti: momz per il sisma X, momy per il sisma Y (orientamento 0).
        Scrivi("solaste.001", Sollecitazioni(New Double() {0, 0, -20, 30, 0, 0, 0, 0, 0}, New Double() {0, 0, 10, -15, 0, 0, 0, 0, 0}, False))
        Scrivi("solaste.002", Sollecitazioni(New Double() {0, 0, 5, -5, 0, 0, 0, 0, 0}, New Double() {0, 0, 5, -5, 0, 0, 0, 0, 0}, True))
    End Sub

    ''' <summary>
    ''' Le righe del file dei risultati: aste 1-3, tre stazioni, due sestetti; i momenti sono dati per
    ''' asta e stazione (3 * (asta - 1) + stazione).
    ''' </summary>
    Private Shared Function Sollecitazioni(ByVal ses0() As Double, ByVal ses1() As Double, ByVal asseY As Boolean) As String()
        Dim righe As New List(Of String) From {"18 3 2"}
        For asta As Integer = 1 To 3
            For pro As Integer = 0 To 2
                For ses As Integer = 0 To 1
                    Dim m As Double = If(ses = 0, ses0, ses1)(3 * (asta - 1) + pro)
                    righe.Add(asta & " " & ses & " " & pro & " -1000 0 0 0 " & If(asseY, m, 0) & " " & If(asseY, 0, m))
                Next
            Next
        Next
        Return righe.ToArray()
    End Function

    Private Sub Scrivi(ByVal nome As String, ByVal ParamArray righe() As String)
        IO.File.WriteAllLines(IO.Path.Combine(m_lav, nome), righe)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        IO.Directory.Delete(m_root, True)
    End Sub

    Private Function Momento_(ByVal sas As p_leggi3D.LegAst, ByVal asta As Integer, ByVal ses As Integer, ByVal pro As Integer, ByVal asseY As Boolean) As Double
        Dim pos As Integer = sas.punPosSol_(asta, ses, pro)
        Return If(asseY, sas.momy(pos), sas.momz(pos))
    End Function

    <Fact>
    Public Sub Pilastrata_MomentiDiGerarchiaRiscrittiNeiCasiSismici()
        Dim exe As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(GerarchiaTests).Assembly.Location), "CasiGerPil.exe")
        Dim inizio As New ProcessStartInfo("mono", """" & exe & """ ""|diroot=" & m_root & "|lavoro=telaio|""")
        inizio.UseShellExecute = False
        Dim sas As New p_leggi3D.LegAst
        Dim r As Integer
        Using programma As Process = Process.Start(inizio)
            ' Il caso Y e' scritto per ultimo: nel nodo intermedio i suoi momenti vanno a zero
            ' (nessuna trave lungo Y).
            Dim limite As Date = Now.AddSeconds(90)
            Do
                Threading.Thread.Sleep(250)
                sas.LegAst(m_lav, 0, 2, r)
            Loop Until (r = 1 AndAlso Momento_(sas, 2, 0, 0, True) = 0) OrElse Now > limite OrElse programma.HasExited
            Threading.Thread.Sleep(500)
            If Not programma.HasExited Then programma.Kill()
        End Using

        ' Nodo intermedio, sisma X: somma dei momenti resistenti della trave * 1.3 ripartita fra i
        ' due pilastri nel rapporto dell'analisi. Sestetto 0: 130 / (30 + 20) = 2.6; sestetto 1:
        ' -80 * 1.3 / (-15 - 10) = 4.16.
        sas.LegAst(m_lav, 0, 1, r)
        Assert.Equal(1, r)
        Assert.Equal(78.0, Momento_(sas, 2, 0, 0, False), 6)
        Assert.Equal(-52.0, Momento_(sas, 1, 0, 2, False), 6)
        Assert.Equal(-62.4, Momento_(sas, 2, 1, 0, False), 6)
        Assert.Equal(41.6, Momento_(sas, 1, 1, 2, False), 6)
        ' Punti interni raccordati linearmente fra le estremita'.
        Assert.Equal(-26.0, Momento_(sas, 1, 0, 1, False), 6)
        Assert.Equal(39.0, Momento_(sas, 2, 0, 1, False), 6)
        ' Sisma Y: nessuna trave lungo Y, i momenti nel nodo si annullano.
        sas.LegAst(m_lav, 0, 2, r)
        Assert.Equal(0.0, Momento_(sas, 1, 0, 2, True))
    End Sub

    ''' <summary>
    ''' La travata 9 non ha file .trc: il file della travata 19, il cui id contiene la cifra 9, non
    ''' va preso al suo posto, e nel nodo i momenti di sisma X si annullano come quelli di sisma Y.
    ''' </summary>
    <Fact>
    Public Sub Pilastrata_TravataSenzaFileTrc_NonPrendeQuelloDiUnAltroId()
        IO.File.Delete(IO.Path.Combine(m_lav, "trave9.trc"))
        Scrivi("trave19.trc", "19 [ID_ELEMENTO]", "100 [GERMOMININEG_AST 0]", "80 [GERMOMINIPOS_AST 0]")
        Dim exe As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(GerarchiaTests).Assembly.Location), "CasiGerPil.exe")
        Dim sas As New p_leggi3D.LegAst
        Dim r As Integer
        Using programma As Process = Process.Start(New ProcessStartInfo("mono", """" & exe & """ ""|diroot=" & m_root & "|lavoro=telaio|""") With {.UseShellExecute = False})
            Dim limite As Date = Now.AddSeconds(90)
            Do
                Threading.Thread.Sleep(250)
                sas.LegAst(m_lav, 0, 2, r)
            Loop Until (r = 1 AndAlso Momento_(sas, 2, 0, 0, True) = 0) OrElse Now > limite OrElse programma.HasExited
            Threading.Thread.Sleep(500)
            If Not programma.HasExited Then programma.Kill()
        End Using

        sas.LegAst(m_lav, 0, 1, r)
        Assert.Equal(1, r)
        Assert.Equal(0.0, Momento_(sas, 2, 0, 0, False))
        Assert.Equal(0.0, Momento_(sas, 1, 0, 2, False))
    End Sub

End Class
