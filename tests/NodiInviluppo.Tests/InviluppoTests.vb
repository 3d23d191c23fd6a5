Imports Xunit
Imports p_gest.gest

''' <summary>
''' Un telaio di due pilastri e una trave scritto in una cartella di lavoro, con tre casi (due SLU,
''' uno SLE) e solo sforzi normali e torcenti nelle aste. Al nodo 3 arrivano, con il loro secondo
''' estremo, la trave 2 (asse x globale) e il pilastro 3 (asse z globale).
''' </summary>
Public Class InviluppoTests
    Implements IDisposable

    Private ReadOnly m_dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "ni_" & Guid.NewGuid.ToString("N"))
    Private ReadOnly m_form As New List(Of Form)

    ''' <summary>Sforzo normale della trave 2 e del pilastro 3 per caso e sestetto.</summary>
    Private Shared ReadOnly N_caso As New Dictionary(Of Integer, Double(,)) From {
        {1, {{100, -50}, {250, 40}}}, {2, {{900, 300}}}, {3, {{-80, 10}}}}

    Public Sub New()
        IO.Directory.CreateDirectory(m_dir)
        Scrivi("struttur.str", "4.01 release", "4 coordinate", "0 0 0", "0 0 300", "500 0 300", "500 0 0",
               "4 nodi", "0 0 1", "1 1 0", "1 0 1", "2 0 0", "2 0 1", "3 0 0", "3 0 1", "4 1 0",
               "3 aste", "0 1 0 1", "1 0 0 0 0 0 0", "1 2 0 2", "2 1 0 1 0 0 1", "3 2 0 1", "3 0 0 0 0 0 0",
               "0 gusci", "2 sezioni", "R 1 40 30", "R 2 50 30", "0", "0", "1 condizioni", "Permanenti", "1.0 0 G",
               "0", "0", "0", "0", "0", "-", "-", "-", "-", "-", "-", "0", "0", "0 solai", "0", "0", "0 campiture",
               "1 [pilastri]", "7 P1 0", "2", "1", "3", "-", "-")
        Scrivi("casi.str", "3 2", "1 2", "SLU 1", "|TIPOVER=SLU|contenuto=(G1)(Q1)|", "2 1", "Rara", "|TIPOVER=SLE_RA|contenuto=(G1)(Q1)|",
               "3 1", "SLU 2", "|TIPOVER=SLU|contenuto=(G1)(Q2)|")
        Scrivi("orientam.str", "2", "0", "0")
        Scrivi("desaste.str", "1", "travi")
        Scrivi("desnodi.str", "1", "nodi")
        For Each caso As KeyValuePair(Of Integer, Double(,)) In N_caso
            Dim nses As Integer = caso.Value.GetLength(0)
            Dim righe As New List(Of String) From {9 * nses & " 3 " & nses}
            For asta As Integer = 1 To 3
                For pro As Integer = 0 To 2
                    For ses As Integer = 0 To nses - 1
                        Dim n As Double = If(asta = 1, 0, caso.Value(ses, asta - 2))
                        righe.Add(asta & " " & ses & " " & pro & " " & n & " 0 0 " & n / 10 & " 0 0")
                    Next
                Next
            Next
            Scrivi("solaste.00" & caso.Key, righe.ToArray())
        Next
        Gestionale.ge3_DefinisciGenerali("NODI - INVILUPPO SOLLECITAZIONI", "NI", "15")
        Gestionale.ge2_dir.lavoro = "telaio"
        Gestionale.ge2_dir.dirlav = m_dir
        Gestionale.ge2_dir.dirpro = m_dir
    End Sub

    Private Sub Scrivi(ByVal nome As String, ByVal ParamArray righe() As String)
        IO.File.WriteAllLines(IO.Path.Combine(m_dir, nome), righe)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In m_form
            f.Dispose()
        Next
        IO.Directory.Delete(m_dir, True)
    End Sub

    ''' <summary>
    ''' Il pannello salvato nella cartella (nodo base 3 con le aste 2 e 3, solo nodo base, sistema
    ''' globale) e le righe in più; poi la form letta come al suo avvio.
    ''' </summary>
    Private Function Apri(ByVal ParamArray altre() As String) As NI00_principale
        Dim righe As New List(Of String) From {"DOLMENWIN [QuestoProgramma=prova]", "ni31_nomenodobase = 3", "ni31_numeroastebase = 2",
            "ni31_sel_tiposelezione = 2", "ni31_nomiastebase 0 = 2", "ni31_nomiastebase 1 = 3", "ni31_assiris_tipo = 1"}
        righe.AddRange(altre)
        Scrivi("ni_pannello.ni0", righe.ToArray())
        Return Riapri()
    End Function

    Private Function Riapri() As NI00_principale
        Dim f As New NI00_principale
        m_form.Add(f)
        n33_nrosol = 0
        Dim r As Integer
        f.ni10_impostazioni_iniziali(r)
        Assert.Equal(1, r)
        f.ni10_riempiStiliTesto(r)
        Return f
    End Function

    ''' <summary>Il clic sul pulsante (la form resta nascosta, dove PerformClick non agisce).</summary>
    Private Shared Sub Clic(ByVal pulsante As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(pulsante, New Object() {EventArgs.Empty})
    End Sub

    Private Shared Function Riga(ByVal caso As Integer, ByVal ses As Integer) As Integer
        For k As Integer = 0 To n33_nrosol - 1
            If n33_caso(k) = caso And n33_sestetto(k) = ses Then Return k
        Next
        Return -1
    End Function

    <Fact>
    Public Sub Esegui_InviluppoAlNodoSuiCasiSLU()
        Dim f = Apri()
        Clic(f.esegui_c)

        ' casi SLU 1 (due sestetti) e 3; le azioni delle aste sul nodo dal loro secondo estremo
        Assert.Equal(3, n33_nrosol)
        Dim k As Integer = Riga(1, 1)
        Assert.Equal(3, n33_nodo(k))
        Assert.Equal(-250.0, n33_sollec(0, k), 9)
        Assert.Equal(-40.0, n33_sollec(2, k), 9)
        Assert.Equal(-25.0, n33_sollec(3, k), 9)
        Assert.Equal(-4.0, n33_sollec(5, k), 9)
        Assert.Equal(0.0, n33_sollec(1, k), 9)
        ' Fx minimo nel caso 1, massimo nel caso 3; Fz massimo nel primo sestetto del caso 1
        Assert.Equal(k, n33_punmax(0, 0))
        Assert.Equal(Riga(3, 0), n33_punmax(1, 0))
        Assert.Equal(Riga(1, 0), n33_punmax(1, 2))
        Assert.Equal(k, n33_punmax(0, 2))

        Assert.Equal(3, f.c_tabellarisultati.Items.Count)
        Assert.Contains("-250.0", CStr(f.c_tabellarisultati.Items(k)))
        Assert.Equal(" 3", f.c_soltot.Text)
    End Sub

    <Fact>
    Public Sub CasiSLU_EscludonoLaCombinazioneRara()
        Dim f = Apri("ni31_cas_attivo 0 = 1", "ni31_cas_attivo 1 = 1", "ni31_cas_attivo 2 = 1")
        Assert.True(f.c_selCas01.Checked)
        Clic(f.esegui_c)
        Assert.Equal(4, n33_nrosol)
        Assert.Equal(-900.0, n33_sollec(0, n33_punmax(0, 0)))

        Clic(f.c_casi_slu)
        Assert.False(f.c_selCas01.Checked)
        Clic(f.esegui_c)
        Assert.Equal(3, n33_nrosol)
        Assert.Equal(-250.0, n33_sollec(0, n33_punmax(0, 0)))
    End Sub

    <Fact>
    Public Sub PannelloSalvatoDaEsegui_RilettoAllAvvio()
        Dim f = Apri("ni31_cas_attivo 0 = 0", "ni31_cas_attivo 1 = 1", "ni31_cas_attivo 2 = 0")
        f.c_descrizione.Text = "nodo di gronda"
        f.TbKeyDown(f.c_descrizione, New KeyEventArgs(Keys.Enter))
        Clic(f.esegui_c)

        Dim g = Riapri()
        Assert.Equal("nodo di gronda", g.c_descrizione.Text)
        Assert.Equal("3", g.c_nomenodobase.Text)
        Assert.Equal(2, g.c_nroastebase.SelectedIndex)
        Assert.False(g.c_selCas00.Checked)
        Assert.True(g.c_selCas01.Checked)
        Assert.True(g.c_rifris_globale.Checked)

        ' Apri: un'impostazione salvata con tre aste sul pannello che ne mostra due
        Scrivi("tre.nin", "ni31_numeroastebase = 3")
        Dim r As Integer
        g.ni10_fil_aprifile(IO.Path.Combine(m_dir, "tre.nin"), r)
        g.ni10_pnn2_aggiorna_pannello_datinodi(1)
        Assert.Equal(3, g.c_nroastebase.SelectedIndex)
    End Sub

    <Fact>
    Public Sub CopiaExcelETesto_TabellaNegliAppunti()
        Dim f = Apri()
        Clic(f.esegui_c)

        Clic(f.c_copiaExcel)
        Dim righe() As String = Clipboard.GetText().Split(New String() {vbCrLf}, StringSplitOptions.None)
        Assert.Equal(4, righe.Length)
        Assert.Equal("N" & vbTab & "Caso" & vbTab & "Sestetto" & vbTab & "Nodo" & vbTab & "Fx", righe(0).Substring(0, 23))
        ' il segno dei valori resta, il trattino dopo il caso diventa una colonna
        Dim celle() As String = righe(1 + Riga(1, 1)).Split(CChar(vbTab))
        Assert.Equal({"2", "1", "2", "3", "-250.0", "0.0", "-40.0", "-25.0", "0.0", "-4.0"}, celle.Take(10).ToArray())

        Clic(f.c_copTesto)
        righe = Clipboard.GetText().Split(New String() {vbCrLf}, StringSplitOptions.None)
        Assert.Equal(4, righe.Length)
        ' senza minimi e massimi: le ultime 26 colonne tolte
        Dim voce As String = CStr(f.c_tabellarisultati.Items(2))
        Assert.Equal(RTrim(voce.Substring(0, voce.Length - 26)), righe(3))
    End Sub

    <Fact>
    Public Sub RiferimentoDatoEReazioni_MomentiTrasportatiESegniOpposti()
        ' origine 100 sopra il nodo: il momento My cresce di (nodo - origine) x F
        Dim f = Apri("ni31_assiris_tipo = 0", "ni31_assiris_origine 2 = 100", "ni31_assiris_X 0 = 1", "ni31_assiris_Y 1 = 1")
        Clic(f.esegui_c)
        Dim k As Integer = Riga(1, 1)
        Assert.Equal(-250.0, n33_sollec(0, k), 9)
        Assert.Equal(100 * 250.0, n33_sollec(4, k), 9)

        f = Apri("ni31_assiris_reazioni = 1")
        Clic(f.esegui_c)
        Assert.Equal(250.0, n33_sollec(0, Riga(1, 1)), 9)
        Assert.Equal(4.0, n33_sollec(5, Riga(1, 1)), 9)
    End Sub

    <Fact>
    Public Sub AltriNodiPerNome_UnaRigaPerNodo()
        ' al nodo 2 la trave 2 parte (primo estremo), il pilastro 1 arriva
        Dim f = Apri("ni31_sel_tiposelezione = 0", "ni31_sel_stringanominodi = 2", "ni31_sel_stringanomiaste 0 = 2", "ni31_sel_stringanomiaste 1 = 1")
        Clic(f.esegui_c)
        Assert.Equal(6, n33_nrosol)
        Assert.Equal({3, 2}, {ni31_nomnod(0), ni31_nomnod(1)})
        Assert.Equal({2, 1}, {ni31_nomast(1, 0), ni31_nomast(1, 1)})
        Assert.Equal({0, 1}, {ni31_versoasta(1, 0), ni31_versoasta(1, 1)})
        Dim k As Integer = -1
        For i As Integer = 0 To n33_nrosol - 1
            If n33_nodo(i) = 2 And n33_caso(i) = 1 And n33_sestetto(i) = 1 Then k = i
        Next
        ' la trave dal primo estremo agisce con il suo segno; il pilastro 1 è scarico
        Assert.Equal(250.0, n33_sollec(0, k), 9)
        Assert.Equal(0.0, n33_sollec(2, k), 9)
    End Sub

    <Fact>
    Public Sub GeometriaNodoBase_OrientamentoDellAstaDelNodoBase()
        ' al nodo 2 la trave 2 (orientamento 1, ruotata di 90) prende gli assi del pilastro 3
        ' (orientamento 0): il taglio Fy della trave va lungo -X
        Scrivi("orientam.str", "2", "0", "90")
        Dim righe As New List(Of String) From {"9 3 1"}
        For asta As Integer = 1 To 3
            For pro As Integer = 0 To 2
                righe.Add(asta & " 0 " & pro & " 0 " & If(asta = 2, 10, 0) & " 0 0 0 0")
            Next
        Next
        Scrivi("solaste.002", righe.ToArray())
        Dim f = Apri("ni31_cas_attivo 0 = 0", "ni31_cas_attivo 1 = 1", "ni31_cas_attivo 2 = 0", "ni31_sel_tiposelezione = 0",
                     "ni31_sel_stringanominodi = 2", "ni31_sel_stringanomiaste 0 = 1", "ni31_sel_stringanomiaste 1 = 2")
        Clic(f.esegui_c)
        Dim k As Integer = If(n33_nodo(0) = 2, 0, 1)
        Assert.Equal(2, n33_nodo(k))
        Assert.Equal(-10.0, n33_sollec(0, k), 9)
        Assert.Equal(0.0, n33_sollec(1, k), 9)
    End Sub

    <Fact>
    Public Sub Incolla_NodiEAsteDallaSelezioneDelCad()
        Dim f = Apri()
        Scrivi("clip_prinera_3d.tmp", "NomeLavoro = telaio", "Formato = selezione_oggetti_struttura", "NumeroNodi = 3",
               "NomeNodo 0 = 2", "NomeNodo 1 = 3", "NomeNodo 2 = 4", "NumeroAste = 1", "NomeAsta 0 = 3")
        f.TbKeyDown(f.c_stringanominodi, New KeyEventArgs(Keys.Control Or Keys.Q))
        Assert.Equal("2-4", f.c_stringanominodi.Text)
        Assert.Equal("2-4", ni31_sel_stringanominodi)
        f.TbKeyDown(f.c_nomeastabase00, New KeyEventArgs(Keys.Control Or Keys.Q))
        Assert.Equal(3, ni31_nomiastebase(0))

        ' una selezione fatta per un altro lavoro non si incolla
        Gestionale.ge2_dir.lavoro = "altro"
        f.c_stringanominodi.Text = ""
        f.TbKeyDown(f.c_stringanominodi, New KeyEventArgs(Keys.Control Or Keys.Q))
        Assert.Equal("", f.c_stringanominodi.Text)
    End Sub

    <Fact>
    Public Sub Schema_NodoConLeSueAste()
        Dim f = Apri()
        Dim r As Integer
        f.ni10_riempi_database_temporaneo(r)
        Assert.Equal(1, r)
        Dim s As New NI00_schemanodo
        m_form.Add(s)
        s.Show()
        Assert.Equal({"3"}, s.c_nomnod.Items.Cast(Of String).ToArray())
        Assert.Equal({"2", "3"}, s.c_punast.Items.Cast(Of String).ToArray())
        Assert.NotNull(s.c_schemanodo.Image)
        Assert.StartsWith("O ", s.c_rifRis_versori.Text)

        ' rotazione trascinando con il tasto sinistro: una casella d'angolo vuota parte da 0
        s.c_assoX.Text = ""
        Dim mouse = Sub(nome As String, y As Integer) GetType(Control).GetMethod(nome, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(s.c_schemanodo, New Object() {New MouseEventArgs(MouseButtons.Left, 1, 10, y, 0)})
        mouse("OnMouseDown", 10)
        mouse("OnMouseMove", 30)
        Assert.Equal("1", s.c_assoX.Text)
        Assert.Equal("30", s.c_assoZ.Text)
    End Sub
End Class
