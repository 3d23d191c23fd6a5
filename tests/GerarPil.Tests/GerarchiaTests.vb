Imports GerarPil
Imports Xunit
Imports gest = p_gest.gest

''' <summary>
''' Un pilastro 30 x 50 cm alto 300 cm (asta 5 del modello, membratura 7) con quattro ferri da 20
''' e staffe da 8 a due bracci ogni 10 cm, in una cartella di lavoro scritta dal test: un caso SLU
''' con due sestetti di compressione e flessione.
''' </summary>
Public Class GerarchiaTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own root under the temporary folder. Two tests therefore never
    ''' share a work folder, and Dispose can delete the whole tree.
    ''' </summary>
    Private ReadOnly m_root As String = IO.Path.Combine(IO.Path.GetTempPath(), "gerpil_" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' This is the work folder "pil" under Lavori, the name the command line passes as lavoro. The
    ''' criteria, cases and solutions files sit here. The member file and the files the run writes
    ''' sit in its cemarm subfolder.
    ''' </summary>
    Private ReadOnly m_lav As String

    ''' <summary>
    ''' Writes every input the run reads. The member file is named 007 to match IDelconti=7 in the
    ''' command line, and it refers to element 5, the only element in the solutions file.
    ''' </summary>
    Public Sub New()
        m_lav = IO.Path.Combine(m_root, "Lavori", "pil")
        IO.Directory.CreateDirectory(IO.Path.Combine(m_lav, "cemarm"))
        Scrivi("CRITERI_CA.001", "criteri di calcolo", "249 |PC  81| fck")
        Dim membr As New List(Of String) From {
            "Pilastro P1", "1", "5", "0 300", "0", "0", "0",
            "1", "sezione", "1", "dimensioni", "30", "50", "0", "0", "0", "0", "0 300", "-15 25"}
        Dim ferri As New List(Of String)
        For Each zy As Double() In {New Double() {-11, 21}, New Double() {11, 21}, New Double() {11, -21}, New Double() {-11, -21}}
            ' Each longitudinal bar takes four lines. Both of its points share one cross-section
            ' position and run from -10 to 310, so the bar goes 10 cm past each end of the 300 cm
            ' member.
            ferri.AddRange({"2 L", "2", zy(0) & " " & zy(1) & " -10", zy(0) & " " & zy(1) & " 310"})
        Next
        For x As Integer = 10 To 290 Step 10
            ' x runs from 10 to 290 in steps of 10, which gives 29 stirrups. Each is a loop of
            ' five points at ±12 and ±22, with the first corner repeated to close it.
            ferri.AddRange({"0.8 T", "5", "-12 22 " & x, "12 22 " & x, "12 -22 " & x, "-12 -22 " & x, "-12 22 " & x})
        Next
        ' The count of bar entries that follow: 4 bars plus 29 stirrups. It must change with
        ' either loop.
        membr.Add(CStr(4 + 29))
        membr.AddRange(ferri)
        Scrivi(IO.Path.Combine("cemarm", "membratu.007"), membr.ToArray())
        Scrivi("casi.str", "2 2",
               "1 2", "Sisma", "|TIPOVER=SLU|contenuto=(G1)(SISMAXP)|",
               "2 1", "Rara", "|TIPOVER=SLE_RA|contenuto=(G1)(Q1)|")
        ' Six rows, all for element 5. Their last two values change sign between the rows whose
        ' third field is 0 and those whose third field is 2.
        Scrivi("solaste.001", "6 3 2",
               "5 0 0 -50000 0 0 0 800000 300000", "5 1 0 -80000 0 0 0 -500000 0",
               "5 0 1 -50000 0 0 0 0 0", "5 1 1 -80000 0 0 0 0 0",
               "5 0 2 -50000 0 0 0 -800000 -300000", "5 1 2 -80000 0 0 0 500000 0")
    End Sub

    ''' <summary>
    ''' Overwrites the file if it exists. A test can therefore replace an input before calling
    ''' Esegui, as the fck test does with the criteria.
    ''' </summary>
    Private Sub Scrivi(ByVal nome As String, ByVal ParamArray righe() As String)
        IO.File.WriteAllLines(IO.Path.Combine(m_lav, nome), righe)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        IO.Directory.Delete(m_root, True)
    End Sub

    ''' <summary>
    ''' Quello che fa il Load di GerPil con la riga di comando del programma chiamante.
    ''' </summary>
    Private Function Esegui(ByVal indele As Integer) As Integer
        Dim r As Integer
        ' indele picks between starting the summary file afresh (0) and appending to it (1), as
        ' the summary test shows.
        Dim cmd As String = "|diroot=" & m_root & "|lavoro=pil|IDelconti=7|indele=" & indele & "|criteri=1|"
        gest.Gestionale.ge3_DefinisciGenerali("Gerarchia Pilastri", "GL", "")
        ' The folders must be set up (r = 1) before faiTutto runs. r is then reused to return
        ' faiTutto's own result.
        gest.Gestionale.ge3_DefinisciCartelleDefault(cmd, r)
        Assert.Equal(1, r)
        faiTutto(cmd, r)
        Return r
    End Function

    Private Function Dato_(ByVal nomfil As String, ByVal chiave As String) As Double
        Dim valore As String = ""
        Dim trovato As Boolean
        ' Reads the record with the given key from a file in cemarm. Val gives 0 for text that is
        ' not a number, so the found flag is checked first.
        VarBan.VarieBanali.recordSeccoDaFile(IO.Path.Combine(m_lav, "cemarm", nomfil), valore, chiave, trovato)
        Assert.True(trovato, chiave)
        Return Val(valore)
    End Function

    <Fact>
    Public Sub Membratura_TaglioDiGerarchiaScrittoNeiFileDelLavoro()
        Assert.Equal(1, Esegui(0))

        ' Il taglio di progetto e' la somma dei momenti resistenti di estremita' (di verso opposto)
        ' sulla luce di 300 cm, il maggiore dei due versi e dei due sestetti.
        Dim vedZ As Double = 0
        For ses As Integer = 0 To 1
            Dim a As Double = Math.Abs(Dato_("membInfo.007", "MrYnegBasso_ast_sol 0 " & ses)) + Math.Abs(Dato_("membInfo.007", "MrYposAlto_ast_sol 0 " & ses))
            Dim b As Double = Math.Abs(Dato_("membInfo.007", "MrYposBasso_ast_sol 0 " & ses)) + Math.Abs(Dato_("membInfo.007", "MrYnegAlto_ast_sol 0 " & ses))
            ' Dividing by the 300 cm length turns moments into a shear. The largest value over
            ' both senses and both solution sets is kept.
            vedZ = Math.Max(vedZ, Math.Max(a, b) / 300)
        Next
        Assert.True(vedZ > 1000)
        Assert.Equal(vedZ, Dato_("membMult.007", "VedZmax_ast 0"), 3)
        Assert.True(Dato_("membMult.007", "VrdZmin_ast 0") > 0)
        ' Staffe: due bracci in ciascuna direzione, diametro 0.8 cm, passo 10 cm.
        Assert.Equal(2, Dato_("membInfo.007", "NrobraZstf_ast 0"))
        Assert.Equal(2, Dato_("membInfo.007", "NrobraYstf_ast 0"))
        Assert.Equal(10, Dato_("membInfo.007", "PassoStf_ast 0"))

        Dim riepilogo() As String = IO.File.ReadAllLines(IO.Path.Combine(m_lav, "GerarTagliPil.tx1"))
        Assert.StartsWith("Gerarchia delle resistenze", riepilogo(0))
        Assert.Contains("ID:7 - Pilastro P1", riepilogo)
        ' Row 4 of the summary is expected to start with element 5 and its length of 300.0.
        Assert.StartsWith("   5| 300.0|", riepilogo(4))
    End Sub

    <Fact>
    Public Sub Criteri_SenzaFck_CalcoloFermato()
        Scrivi("CRITERI_CA.001", "criteri di calcolo")
        Dim r As Integer
        ' With no fck line the run must stop with exactly this one message and return 0. It must
        ' also leave no membMult file.
        Assert.Equal({"fck non valido."}, Rispondi(Sub() r = Esegui(0)))
        Assert.Equal(0, r)
        Assert.False(IO.File.Exists(IO.Path.Combine(m_lav, "cemarm", "membMult.007")))
    End Sub

    <Fact>
    Public Sub RiepilogoTaglio_SecondaMembraturaAccodata()
        Assert.Equal(1, Esegui(0))
        ' A second run with indele = 1 appends to the summary. The file keeps one title but gains
        ' a second ID:7 block.
        Assert.Equal(1, Esegui(1))
        Dim riepilogo() As String = IO.File.ReadAllLines(IO.Path.Combine(m_lav, "GerarTagliPil.tx1"))
        Assert.Equal(1, Array.FindAll(riepilogo, Function(s) s.StartsWith("Gerarchia delle resistenze")).Length)
        Assert.Equal(2, Array.FindAll(riepilogo, Function(s) s.StartsWith("ID:7")).Length)

        ' Con indele = 0 il riepilogo riparte da capo.
        Assert.Equal(1, Esegui(0))
        riepilogo = IO.File.ReadAllLines(IO.Path.Combine(m_lav, "GerarTagliPil.tx1"))
        Assert.Equal(1, Array.FindAll(riepilogo, Function(s) s.StartsWith("ID:7")).Length)
    End Sub

End Class
