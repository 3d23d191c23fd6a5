Imports System.IO
Imports MideVan
Imports NortaDex
Imports Xunit

''' <summary>
''' Il programma come lo avvia Main (dati del programma, dietro la verifica della chiave), la
''' finestra principale e i suoi lavori: superfici, calcolo con i metodi delle strisce, falda,
''' tiranti, relazione, file di progetto.
''' </summary>
Public Class StabilitaPendiiTests

    Private Shared ReadOnly s_root As String = Path.Combine(Path.GetTempPath(), "nortadex_" & Guid.NewGuid.ToString("N"))

    Public Sub New()
        If g_dp Is Nothing Then
            g_dp = New EstDatiProgramma("|diroot=" & s_root & "|", Est.LivelloProtezione.Libero, "IS GeoPendii", "gs", "gst", "16", _
                                        New MideVan03.Chiave.IndiceModulo() {MideVan03.Chiave.IndiceModulo.NortaDex}, "0001", _
                                        AddressOf CreaParametriDefault, New String() {"NortaDex"}, Nothing, Nothing)
            Assert.True(g_dp.AvvioProgramma())
        End If
    End Sub

    ' Pendio di un terreno da (0;0) a (60;20) con la scarpata tra x = 20 e xpiede, alta 10 m.
    Private Shared Sub Pendio(ByVal xpiede As Double)
        Dim xs() As Double = {0, 60, 60, xpiede, 20, 0}
        Dim ys() As Double = {0, 0, 10, 10, 20, 20}
        gp_numstra = 1
        gp_punstr(0) = 6
        For i As Integer = 0 To 5
            gp_xistra(i, 0) = xs(i)
            gp_yistra(i, 0) = ys(i)
        Next
        gp_terstr(0) = 0
    End Sub

    ' Solo i metodi dati.
    Private Shared Sub Metodi(ByVal ParamArray m() As MetodiStrisce)
        gp_fellen = m.Contains(MetodiStrisce.fellenius) : gp_bishop = m.Contains(MetodiStrisce.bishop)
        gp_janbus = m.Contains(MetodiStrisce.janbusem) : gp_janbuc = m.Contains(MetodiStrisce.janbucom)
        gp_morpri = m.Contains(MetodiStrisce.morgprice) : gp_spence = m.Contains(MetodiStrisce.spencer) : gp_sarma = m.Contains(MetodiStrisce.sarma)
    End Sub

    ''' <summary>
    ''' Superficie piana da (10;20) sul ciglio al piede (35;10) nel pendio 3:2 (c' = 5 kPa, φ' = 30°,
    ''' γ = 19, γsat = 20 kN/m3): cuneo di 50 m2, α = atan 0,4, lunghezza √725.
    ''' </summary>
    Private Shared Sub CuneoPiano()
        Pendio(35)
        gp_coeter(0) = 5 : gp_fiater(0) = 30 : gp_gamter(0) = 19 : gp_gamsat(0) = 20 : gp_nondre(0) = False
        gp_suprot = SuperficiRottura.generica
        gp_numpunt(0) = 2
        gp_xspunto(0, 0) = 5 : gp_yspunto(0, 0) = 22
        gp_xspunto(1, 0) = 40 : gp_yspunto(1, 0) = 8
        gp_ntrasl = 0
        PuntiSuperficiGeneriche()
        Metodi(MetodiStrisce.janbusem, MetodiStrisce.spencer)
        gp_norma = Norma.dm88
    End Sub

    ' Falda nel pendio del cuneo: sotto quota 15, fino alla scarpata.
    Private Shared Sub FaldaA15()
        Dim xs() As Double = {0, 60, 60, 35, 27.5, 0}
        Dim ys() As Double = {0, 0, 10, 10, 15, 15}
        gp_npfalda = 6
        For i As Integer = 0 To 5
            gp_xfalda(i) = xs(i)
            gp_yfalda(i) = ys(i)
        Next
    End Sub

    ' Tirante con la testa sulla scarpata in (27,5;15), 15° sull'orizzontale, 150 kN ogni 2,5 m,
    ' bulbo oltre la superficie del cuneo.
    Private Shared Sub Tirante()
        gp_ntir = 1
        gp_xtir(0) = 27.5 : gp_ytir(0) = 15 : gp_puntir(0) = 0
        gp_tirinc(0) = 15 : gp_tirlib(0) = 5 : gp_tirbul(0) = 10 : gp_tirdia(0) = 0.15
        gp_tirtir(0) = 150 : gp_tirint(0) = 2.5 : gp_tirare(0) = 8.4 : gp_tirsig(0) = 900 : gp_tiradr(0) = 150
    End Sub

    ' Cuneo rigido (a valle verso x crescenti): c'·L + (W cosα + P sen(α+θ) − U)·tanφ' su W senα + kh·W cosα − P cos(α+θ).
    Private Shared Function FsCuneo(ByVal w As Double, ByVal u As Double, ByVal p As Double, ByVal kh As Double, ByVal gm As Double) As Double
        Dim a As Double = Math.Atan(0.4), th As Double = 15 * Math.PI / 180, l As Double = Math.Sqrt(725)
        Return (5 / gm * l + (w * Math.Cos(a) - kh * w * Math.Sin(a) + p * Math.Sin(a + th) - u) * Math.Tan(30 * Math.PI / 180) / gm) / _
               (w * Math.Sin(a) + kh * w * Math.Cos(a) - p * Math.Cos(a + th))
    End Function

    ' Peso del cuneo con la falda a quota 15: 37,5 m2 asciutti e 12,5 m2 saturi.
    Private Const W_FALDA As Double = 19 * 37.5 + 20 * 12.5
    ' Spinta dell'acqua sul piano: la pressione cresce da 0 (x = 22,5) a 2·γw sotto il punto in cui
    ' la falda esce sulla scarpata (x = 27,5) e torna a 0 al piede (x = 35): 12,5·γw/cosα.
    Private Shared ReadOnly U_FALDA As Double = 12.5 * GAMMA_ACQUA / Math.Cos(Math.Atan(0.4))

    <Fact>
    Public Sub PendioOmogeneo_CerchiAlPiede_FelleniusEBishopDannoIlFsDiTaylor()
        Using f As New Principale
            f.Show()
            ' scarpata a 60°, H = 10 m, analisi non drenata cu = 40 kPa, γ = 20 kN/m3
            Dim xpiede As Double = 20 + 10 / Math.Tan(60 * Math.PI / 180)
            Pendio(xpiede)
            gp_nondre(0) = True : gp_cunter(0) = 40 : gp_gamter(0) = 20 : gp_gamsat(0) = 20
            gp_suprot = SuperficiRottura.circolare
            gp_supcir = SuperficiCircolari.perunpunto
            gp_x1punt = xpiede : gp_y1punt = 10
            gp_xorigi = 22 : gp_yorigi = 21 : gp_xpasso = 0.5 : gp_ypasso = 0.5 : gp_xnum = 14 : gp_ynum = 14 : gp_rotcent = 0
            Metodi(MetodiStrisce.fellenius, MetodiStrisce.bishop)
            gp_norma = Norma.dm88
            ' generazione delle superfici come dopo il dialogo delle superfici
            ModuloDisegni.DisegnaMagliaCentri(f.m_minicad, True)
            Parallel.For(0, gp_ncentri, AddressOf PuntiCerchi)
            For i As Integer = 0 To gp_ncentri - 1
                gp_nsuptot += gp_numsup(i)
            Next
            f.ElaboraToolStripMenuItem.PerformClick()

            Assert.True(gp_calces)
            ' Taylor: per φ = 0 e scarpata a 60° il numero di stabilità è 5,24, Fs = 5,24·cu/(γ·H)
            Dim taylor As Double = 5.24 * 40 / (20 * 10)
            Assert.InRange(gp_fsfell_min, taylor * 0.985, taylor * 1.015)
            Assert.InRange(gp_fsbish_min, taylor * 0.985, taylor * 1.015)
            Assert.Equal(2, f.cb_metodi.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Falda_SuperficiePiana_JanbuESpencerComeIlCuneoConLaSpintaDellAcqua()
        Using f As New Principale
            f.Show()
            CuneoPiano()
            FaldaA15()
            f.ElaboraToolStripMenuItem.PerformClick()

            Dim atteso As Double = FsCuneo(W_FALDA, U_FALDA, 0, 0, 1)
            Assert.InRange(gp_fsjanb_s_min, atteso * 0.995, atteso * 1.005)
            Assert.InRange(gp_fsspen_min, atteso * 0.995, atteso * 1.005)
            ' senza falda attiva il cuneo è asciutto
            gp_attfal = False
            f.ElaboraToolStripMenuItem.PerformClick()
            Assert.InRange(gp_fsjanb_s_min, FsCuneo(19 * 50, 0, 0, 0, 1) * 0.995, FsCuneo(19 * 50, 0, 0, 0, 1) * 1.005)
        End Using
    End Sub

    <Fact>
    Public Sub Tirante_TrattieneIlCuneo()
        Using f As New Principale
            f.Show()
            CuneoPiano()
            FaldaA15()
            Tirante()
            f.ElaboraToolStripMenuItem.PerformClick()

            Dim atteso As Double = FsCuneo(W_FALDA, U_FALDA, 150 / 2.5, 0, 1)
            Assert.InRange(gp_fsjanb_s_min, atteso * 0.995, atteso * 1.005)
            Assert.InRange(gp_fsspen_min, atteso * 0.995, atteso * 1.005)
            ' con il bulbo dentro la massa che scivola il tirante non trattiene nulla
            gp_tirlib(0) = 0.5 : gp_tirbul(0) = 2
            f.ElaboraToolStripMenuItem.PerformClick()
            Assert.InRange(gp_fsjanb_s_min, FsCuneo(W_FALDA, U_FALDA, 0, 0, 1) * 0.995, FsCuneo(W_FALDA, U_FALDA, 0, 0, 1) * 1.005)
        End Using
    End Sub

    ' Trascina dato col tasto sinistro sul disegno di f e lo rilascia in (x;y): i messaggi del rilascio.
    Private Shared Function Trascina(ByVal f As Principale, ByVal dato As Object, ByVal x As Double, ByVal y As Double) As List(Of String)
        Dim p As Point = f.m_minicad.PointToScreen(f.m_minicad.CadPuntoFormDaReale(x, y))
        Dim e As New DragEventArgs(New DataObject(dato), 1, p.X, p.Y, DragDropEffects.All, DragDropEffects.None)
        Dim solleva = Sub(evento As String) GetType(Control).GetMethod(evento, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f.m_minicad, New Object() {e})
        solleva("OnDragEnter")
        Assert.Equal(DragDropEffects.Copy, e.Effect)
        Return Rispondi(Sub() solleva("OnDragDrop"))
    End Function

    ''' <summary>
    ''' Interventi e rinterri trascinati col tasto sinistro sul disegno, accettati come copia: il
    ''' tirante sta sul piano campagna all'ascissa del rilascio; la posizione giudicata è quella del
    ''' rinterro appena posato (il secondo, sotto il piano di valle, non è valido).
    ''' </summary>
    <Fact>
    Public Sub Trascinamento_TiranteERinterri()
        Using f As New Principale
            f.Show()
            CuneoPiano()
            gp_ntir = 0 : gp_nrin = 0
            Assert.Equal({"Aggiunto un tirante"}, Trascina(f, New InterventoLista(InsIntervento.tirante, 0), 27.5, 12))
            Assert.Equal(1, gp_ntir)
            Assert.InRange(gp_xtir(0), 27.0, 28.0)
            Assert.Equal(20 - (gp_xtir(0) - 20) / 1.5, gp_ytir(0), 6)

            Assert.StartsWith("Posizione del rinterro Rinterro 1 valida", Trascina(f, New ScaRinLista(0, 0), 50, 10).Last)
            Assert.StartsWith("Posizione del rinterro Rinterro 1 non valida", Trascina(f, New ScaRinLista(0, 0), 50, 5).Last)
            Assert.Equal(2, gp_nrin)
        End Using
    End Sub

    <Fact>
    Public Sub Relazione_RiportaIFattoriMinimiEIlTirante()
        Using f As New Principale
            f.Show()
            CuneoPiano()
            FaldaA15()
            Tirante()
            f.ElaboraToolStripMenuItem.PerformClick()
            Dim nf As String = Path.Combine(s_root, "relazione.htm")
            ModuloRelazione.CreaRelazione().Esegui(New RelScrittoreHtml(nf))

            Dim testo As String = Net.WebUtility.HtmlDecode(File.ReadAllText(nf))
            Assert.Contains("JANBU SEMPLIFICATO", testo)
            Assert.Contains(String.Format("{0:N3}", gp_fsjanb_s_min), testo)
            Assert.Contains(String.Format("{0:N3}", gp_fsspen_min), testo)
            ' 150 kN su 8,4 cm2 sono 179 MPa, sotto i 900; il bulbo regge π·0,15·10·150 = 707 kN
            Assert.Contains("La verifica tensionale è soddisfatta", testo)
            Assert.Contains("La verifica allo sfilamento nel bulbo è soddisfatta", testo)
            Assert.Contains("70700 daN", testo)
        End Using
    End Sub

    ''' <summary>
    ''' Terra rinforzata 4 x 4 m sul terreno del cuneo (D.M. 88, γ 1,5): Mrd = W·L/2 con
    ''' W = 0,0019·400·400·100 = 30400 daN, Msd = Ka·γ·H²/2·100·H/3 con Ka = 1/3. La riga del
    ''' ribaltamento riporta Mrd/1,5 su Msd, il cui rapporto è il fattore mostrato.
    ''' </summary>
    <Fact>
    Public Sub Relazione_TerraRinforzata_RibaltamentoResistenteSuAgente()
        CuneoPiano()
        gp_nter = 0
        gp_terlar(0) = 4 : gp_teralt(0) = 4 : gp_ternli(0) = 6 : gp_terres(0) = 40 : gp_tergam(0) = 19 : gp_terfia(0) = 32
        Dim rl As New RelRelazione
        RelazioneTerraRinf(0, rl)
        Dim nf As String = Path.Combine(s_root, "terra.htm")
        rl.Esegui(New RelScrittoreHtml(nf))
        Dim testo As String = Net.WebUtility.HtmlDecode(File.ReadAllText(nf))
        Dim msd As Double = 0.5 / 3 * 0.0019 * 400 ^ 2 * 100 * 400 / 3
        Assert.Contains(String.Format("{0:N0}/{1:N0} = ", 30400 * 200 / 1.5, msd), testo)
    End Sub

    <Fact>
    Public Sub Progetto_SalvatoERiaperto()
        Using f As New Principale
            f.Show()
            CuneoPiano()
            FaldaA15()
            Tirante()
            gp_numter = 2 : gp_nomter(1) = "Argilla" : gp_colore(1) = Color.SteelBlue : gp_cunter(1) = 35.5 : gp_nondre(1) = True
            gp_norma = Norma.ntc08
            Dim nf As String = Path.Combine(s_root, "progetto.gst")
            FileSalva(nf)
            GeneraDatiEsempio()
            Assert.Equal(0, gp_npfalda)

            FileApri(nf)
            Assert.Equal(Norma.ntc08, gp_norma)
            Assert.Equal(SuperficiRottura.generica, gp_suprot)
            Assert.Equal(6, gp_punstr(0))
            Assert.Equal(gp_xistra(3, 0), 35.0)
            Assert.Equal(27.5, gp_xfalda(4))
            Assert.Equal(1, gp_ntir)
            Assert.Equal(150.0, gp_tirtir(0))
            Assert.Equal("Argilla", gp_nomter(1))
            Assert.Equal(Color.SteelBlue.ToArgb, gp_colore(1).ToArgb)
            Assert.True(gp_nondre(1))
            Assert.Equal(40.0, gp_xspunto(1, 0))
            Assert.False(gp_calces)
        End Using
    End Sub

    <Fact>
    Public Sub Normativa_IlDialogoScriveNormaESisma()
        Using f As New Principale
            f.Show()
            Using d As New Normativa
                d.Show()
                d.Controls.OfType(Of TableLayoutPanel).First.Controls.OfType(Of ComboBox).First.SelectedIndex = Norma.ntc08
                Dim numeri = d.Controls.OfType(Of TableLayoutPanel).First.Controls.OfType(Of TextBox).ToList
                numeri(0).Text = "0.12"
                numeri(1).Text = "x"
                ' un numero non valido ferma la conferma
                Assert.False(d.Conferma())
                numeri(1).Text = "0.06"
                Assert.True(d.Conferma())
            End Using
            Assert.Equal(Norma.ntc08, gp_norma)
            Assert.Equal(0.12, gp_kh)
            Assert.Equal(0.06, gp_kv)
        End Using
    End Sub

    <Fact>
    Public Sub Terreni_DueTerreniScrittiEAssegnatiAlloStrato()
        Using f As New Principale
            f.Show()
            CuneoPiano()
            gp_attfal = False : gp_ntir = 0 : gp_numcar = 0 : gp_attsis = False
            Using d As New ProprietàTerr
                d.Show()
                Dim dgv = d.Controls.OfType(Of TableLayoutPanel).First.Controls.OfType(Of DataGridView).First
                dgv.Rows.Clear()
                dgv.Rows.Add("Sabbia", "18", "20", "0", "35", "0", False)
                dgv.Rows.Add("Argilla", "19", "20", "5", "30", "0", False)
                CType(d.AcceptButton, Button).PerformClick()
            End Using
            Assert.Equal(2, gp_numter)
            gp_strclik = 0
            Using d As New ProprStrato
                d.Show()
                d.Controls.OfType(Of TableLayoutPanel).First.Controls.OfType(Of ComboBox).First.SelectedIndex = 1
                Assert.True(d.Conferma())
            End Using
            f.ElaboraToolStripMenuItem.PerformClick()

            ' lo strato è di argilla: il cuneo del pendio 3:2 asciutto
            Dim atteso As Double = FsCuneo(19 * 50, 0, 0, 0, 1)
            Assert.InRange(gp_fsspen_min, atteso * 0.995, atteso * 1.005)
        End Using
    End Sub

    <Fact>
    Public Sub Regole_CoefficientiParzialiSismaECarichi()
        Using f As New Principale
            f.Show()
            CuneoPiano()
            Dim secco As Double = FsCuneo(19 * 50, 0, 0, 0, 1)
            f.ElaboraToolStripMenuItem.PerformClick()
            Assert.InRange(gp_fsspen_min, secco * 0.995, secco * 1.005)

            ' NTC 2008 (M2): tan φ' e c' divisi per 1,25; il minimo richiesto è 1,10
            gp_norma = Norma.ntc08
            f.ElaboraToolStripMenuItem.PerformClick()
            Assert.InRange(gp_fsspen_min, secco / 1.25 * 0.995, secco / 1.25 * 1.005)
            Assert.Equal(1.1, FsMinimoNorma())

            ' sisma pseudostatico kh = 0,1 (D.M. 1988)
            gp_norma = Norma.dm88
            gp_attsis = True : gp_kh = 0.1 : gp_kv = 0
            f.ElaboraToolStripMenuItem.PerformClick()
            Dim sisma As Double = FsCuneo(19 * 50, 0, 0, 0.1, 1)
            Assert.InRange(gp_fsspen_min, sisma * 0.995, sisma * 1.005)

            ' carico verticale variabile di 20 kPa sul ciglio tra x = 12 e 18: 120 kN/m in più sul
            ' cuneo, per 1,3 con le NTC
            gp_attsis = False
            gp_numcar = 1 : gp_caratt(0) = True : gp_tipcar(0) = 1 : gp_dircar(0) = DirezCarico.verticale
            gp_durcar(0) = DurataCarico.variabile
            gp_xinizi(0) = 12 : gp_xfinal(0) = 18 : gp_qinizi(0) = 20 : gp_qfinal(0) = 20
            f.ElaboraToolStripMenuItem.PerformClick()
            Assert.InRange(gp_fsspen_min, FsCuneo(19 * 50 + 120, 0, 0, 0, 1) * 0.995, FsCuneo(19 * 50 + 120, 0, 0, 0, 1) * 1.005)
            gp_norma = Norma.ntc08
            f.ElaboraToolStripMenuItem.PerformClick()
            Assert.InRange(gp_fsspen_min, FsCuneo(19 * 50 + 156, 0, 0, 0, 1.25) * 0.995, FsCuneo(19 * 50 + 156, 0, 0, 0, 1.25) * 1.005)
        End Using
    End Sub

    ''' <summary>
    ''' Help, Invio file per assistenza: a copy of the project in the temporary folder and 019,
    ''' beside the program, started to send it.
    ''' </summary>
    <Fact>
    Public Sub InvioFilePerAssistenza_Avvia019ConIlProgetto()
        MideVan03.Direttori.ddol.dirpro = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(GetType(Principale).Assembly.Location), "..", "..", "..", "..", "024_NortaDex", "src", "bin", "Debug"))
        Dim copia As String = Path.Combine(s_root, "Temp", Path.GetFileName(g_dp.NomeFile))
        Using f As New Principale
            Assert.Empty(Rispondi(Sub() f.InvioFilePerAssistenzaToolStripMenuItem.PerformClick()))
        End Using
        Dim p As Process = Avviato("nomfil=" & copia)
        Assert.NotNull(p)
        p.Kill()
    End Sub

End Class
