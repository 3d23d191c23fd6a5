Imports System.IO
Imports MideVan
Imports Xunit

' La finestra principale si apre dietro la verifica della chiave, come la apre Main in versione
' dimostrativa; i combustibili si scrivono nelle celle della tabella come li scrive l'utente.
Public Class CaricoIncendioTests

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so g_dp is rebuilt at the Demo
    ''' protection level before every test.
    ''' </summary>
    Public Sub New()
        g_dp = New EstDatiProgramma("", Est.LivelloProtezione.Demo, "IS CarInc", "ci", "inc", "15", _
                                    New MideVan03.Chiave.IndiceModulo() {MideVan03.Chiave.IndiceModulo.ISFuoco}, "0001", Nothing, Nothing, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The text reaches the first DataGridView inside the CtrGriStringhe the way a user types it.
    ''' The cell becomes current, BeginEdit(True) opens the editor, the editor's text is replaced
    ''' and EndEdit commits it, so the grid's own change handling runs. First throws if the control
    ''' holds no grid, and EditingControl is Nothing when the cell cannot be edited.
    ''' </summary>
    Private Shared Sub Scrivi(ByVal gri As CtrGriStringhe, ByVal r As Integer, ByVal c As Integer, ByVal testo As String)
        Dim dgv As DataGridView = gri.Controls.OfType(Of DataGridView)().First()
        dgv.CurrentCell = dgv.Rows(r).Cells(c)
        dgv.BeginEdit(True)
        dgv.EditingControl.Text = testo
        dgv.EndEdit()
    End Sub

    Private Shared Sub Combustibile(ByVal f As Principale, ByVal r As Integer, ByVal nome As String, ByVal h As String, _
                                    ByVal g As String, ByVal psi As String, ByVal m As String, ByVal n As String)
        ' Columns 0 to 5 take the name, h, g, psi, m and n in that order. The load computation in
        ' the test below combines them per row as g·h·m·psi·n.
        Scrivi(f.gri_combustibili, r, 0, nome)
        Scrivi(f.gri_combustibili, r, 1, h)
        Scrivi(f.gri_combustibili, r, 2, g)
        Scrivi(f.gri_combustibili, r, 3, psi)
        Scrivi(f.gri_combustibili, r, 4, m)
        Scrivi(f.gri_combustibili, r, 5, n)
    End Sub

    <Fact>
    Public Sub DueCombustibili_CaricoDiProgettoSalvatoRiapertoENellaRelazione()
        Using f As New Principale
            f.Show()
            ' Dai quattro combustibili di esempio a due.
            f.b_elimina.PerformClick()
            ' Each click removes one row, taking the four example combustibles down to two.
            f.b_elimina.PerformClick()
            Assert.Equal(2, com_ncombu)
            Combustibile(f, 0, "Legno", "17.5", "100", "1", "0.8", "2")
            Combustibile(f, 1, "Carta", "20", "50", "0.85", "1", "1")
            Assert.Equal("Carta", com_cnome(1))
            ' Values typed into the grid reach the com_* module arrays at once, before any
            ' Calcola.
            Assert.Equal(0.85, com_climit(1))
            ' Superficie 1.2, classe 1.0, evacuazione di fumo e calore 0.9.
            f.rb_a2.Checked = True
            f.rb_classe2.Checked = True
            f.cb_n3.Checked = True
            f.b_calcola.PerformClick()
            ' (100·17,5·0,8·1·2 + 50·20·1·0,85·1) / 10 m² = 365 MJ/m²; 365·1,2·1,0·0,9 = 394,2.
            Assert.Equal(365.0, ci_carnom, 6)
            Assert.Equal(394.2, ci_carpro, 6)
            ' lb_carico shows the design load as a whole number, so 394.2 is shown as "394".
            Assert.Equal("394", f.lb_carico.Text)

            Dim nf As String = Path.GetTempFileName()
            ' After the save, GeneraDatiEsempio puts back the four example combustibles, so the
            ' counts checked after FileApriTutto prove that the file was read back.
            ' AggiornaControlli follows each data change so that the form reflects the module
            ' data.
            FileSalvaTutto(nf)
            GeneraDatiEsempio()
            f.AggiornaControlli()
            Assert.Equal(4, com_ncombu)
            FileApriTutto(nf)
            f.AggiornaControlli()
            File.Delete(nf)
            Assert.Equal(2, com_ncombu)
            Assert.Equal("Legno", com_cnome(0))
            Assert.Equal(394.2, ci_carpro, 6)
            Assert.Equal("394", f.lb_carico.Text)

            Dim nr As String = Path.GetTempFileName()
            ' The report is written as text to a temporary file, then read back and searched for
            ' both names and the rounded load.
            App.RelGeneraTxt(CreaRelazione(), nr, False)
            Dim t As String = File.ReadAllText(nr)
            File.Delete(nr)
            Assert.Contains("Legno", t)
            Assert.Contains("Carta", t)
            Assert.Contains("394", t)
        End Using
    End Sub

    <Fact>
    Public Sub Relazione_LivelloII_DueClassiDiResistenza()
        GeneraDatiEsempio()
        ' Only the level is changed on the example data, and the report must then list both
        ' resistance classes.
        ci_livell = Livello.livello2
        Dim nr As String = Path.GetTempFileName()
        App.RelGeneraTxt(CreaRelazione(), nr, False)
        Dim t As String = File.ReadAllText(nr)
        File.Delete(nr)
        Assert.Contains("- 30 minuti per costruzioni ad un piano fuori terra, senza interrati.", t)
        Assert.Contains("- 60 minuti per costruzioni fino a due piani fuori terra e un piano interrato.", t)
    End Sub

    <Fact>
    Public Sub Annulla_RipristinaICombustibiliPrimaDellEliminazione()
        Using f As New Principale
            f.Show()
            ' Undo is disabled until a deletion happens. After one undo it is disabled again and
            ' all four rows are back.
            Assert.False(f.Annulla.Enabled)
            f.b_elimina.PerformClick()
            Assert.Equal(3, com_ncombu)
            Assert.True(f.Annulla.Enabled)
            f.Annulla.PerformClick()
            Assert.Equal(4, com_ncombu)
            Assert.False(f.Annulla.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Elimina_TutteLeRigheSelezionate_RifiutataSenzaTogliereCombustibili()
        Using f As New Principale
            f.Show()
            ' SelectAll selects every row, so the deletion would leave no combustible at all. The
            ' click must produce exactly that one message, and both the module count and the grid
            ' must stay at four rows.
            f.gri_combustibili.Controls.OfType(Of DataGridView)().First().SelectAll()
            Assert.Equal({"Impossibile eliminare tutti i combustibili."}, Rispondi(Sub() f.b_elimina.PerformClick()))
            Assert.Equal(4, com_ncombu)
            Assert.Equal(4, f.gri_combustibili.GriNumRig)
        End Using
    End Sub

    <Fact>
    Public Sub FattoreLimitaz_ScriveIlFattoreDelCombustibileSelezionato()
        GeneraDatiEsempio()
        ' Combustible 1 becomes the selected one and gets a limitation factor before the dialog
        ' opens. The dialog then opens with rb_noncomb checked.
        com_cselez = 1
        com_climit(1) = 0.85
        Using f As New FattoreLimitaz
            f.Show()
            Assert.True(f.rb_noncomb.Checked)
            f.rb_resist.Checked = True
            ' Checking rb_resist writes 0 into com_climit(1) immediately, before OK. Row 0 keeps
            ' the 1.0 from the example data.
            Assert.Equal(0.0, com_climit(1))
            f.c_ok.PerformClick()
            Assert.Equal(DialogResult.OK, f.DialogResult)
        End Using
        Assert.Equal(1.0, com_climit(0))
    End Sub

    ' Nel catalogo aperto dal clic sul combustibile si apre il Mobilio e si sceglie la seconda
    ' voce; la finestra è modale, e la scelta si fa mentre è aperta.
    Private Shared Sub ScegliArmadio()
        ' The catalog is modal, so this method runs from the message queue while the catalog is
        ' open. If the catalog is not visible yet, the method posts itself again through the first
        ' open form and returns, and it keeps doing so until the catalog appears.
        Dim p As PotereCalorifico = Application.OpenForms.OfType(Of PotereCalorifico)().FirstOrDefault()
        If p Is Nothing OrElse Not p.Visible Then
            Application.OpenForms(0).BeginInvoke(New Action(AddressOf ScegliArmadio))
            Exit Sub
        End If
        ' OnMouseClick is protected, so it is invoked through reflection on c_ten1 at point (40,
        ' 10). Row 1 of the Mobilio grid then becomes current, and OK closes the catalog with that
        ' choice.
        GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic) _
            .Invoke(p.c_ten1, New Object() {New MouseEventArgs(MouseButtons.Left, 1, 40, 10, 0)})
        Dim dgv As DataGridView = p.gri_mobilio.Controls.OfType(Of DataGridView)().First()
        dgv.CurrentCell = dgv.Rows(1).Cells(0)
        p.b_ok.PerformClick()
    End Sub

    <Fact>
    Public Sub CatalogoCombustibili_LaSceltaRiempieLaRigaECambiaIlCarico()
        Using f As New Principale
            f.Show()
            f.b_calcola.PerformClick()
            ' prima keeps the nominal load from before the change, so the later check depends only
            ' on the difference.
            Dim prima As Double = ci_carnom
            ' The choice is queued before the click, because the click opens the modal catalog and
            ' does not return until the catalog closes.
            f.BeginInvoke(New Action(AddressOf ScegliArmadio))
            Dim dgv As DataGridView = f.gri_combustibili.Controls.OfType(Of DataGridView)().First()
            ' OnCellMouseClick is protected. The event arguments name column 0 and row 0, which is
            ' the name cell of the first combustible.
            GetType(DataGridView).GetMethod("OnCellMouseClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic) _
                .Invoke(dgv, New Object() {New DataGridViewCellMouseEventArgs(0, 0, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))})
            Assert.Equal("Armadio 2 ante vuoto", com_cnome(0))
            Assert.Equal("Armadio 2 ante vuoto", f.gri_combustibili.GriValoreStringa(0, 0))
            Assert.Equal(1340.0, f.gri_combustibili.GriValoreNumero(0, 1))
            f.b_calcola.PerformClick()
            ' Il primo combustibile (5 t, psi 1, m 1) passa da Hi 168 a 1340: +5·1172/10 m² = +586.
            Assert.Equal(prima + 586.0, ci_carnom, 6)
        End Using
    End Sub

    <Fact>
    Public Sub CatalogoCombustibili_SalvatoERiletto()
        ' MaterialiDiDefault resets the catalog, and the new material is appended at index n,
        ' which needs the mt1_* arrays to be longer than n. A count of n after the second reset
        ' shows that the reset drops the new material, and n + 1 after FileApriCombustibili shows
        ' that the file brought it back.
        MaterialiDiDefault()
        Dim n As Integer = mt1_nromat
        mt1_desmat(n) = "Materiale di prova"
        mt1_potmat(n) = 12.5
        mt1_PunCat(n) = 2
        mt1_nromat = n + 1
        Dim nf As String = Path.GetTempFileName()
        FileSalvaCombustibili(nf)
        MaterialiDiDefault()
        Assert.Equal(n, mt1_nromat)
        FileApriCombustibili(nf)
        File.Delete(nf)
        Assert.Equal(n + 1, mt1_nromat)
        Assert.Equal("Materiale di prova", mt1_desmat(n))
        Assert.Equal(12.5, mt1_potmat(n))
        Assert.Equal(2, mt1_PunCat(n))
    End Sub

    ''' <summary>
    ''' Help, Invio file per assistenza: a copy of the project in the temporary folder and 019,
    ''' beside the program, started to send it.
    ''' </summary>
    <Fact>
    Public Sub InvioFilePerAssistenza_Avvia019ConIlProgetto()
        ' A GUID in "N" format gives a folder name unique to this run. root goes into the first
        ' argument of EstDatiProgramma, and after the demo start the project copy is looked for
        ' under it.
        Dim root As String = Path.Combine(Path.GetTempPath(), "carinc_" & Guid.NewGuid.ToString("N"))
        g_dp = New EstDatiProgramma("|diroot=" & root & "|", Est.LivelloProtezione.Demo, "IS CarInc", "ci", "inc", "15", _
                                    New MideVan03.Chiave.IndiceModulo() {MideVan03.Chiave.IndiceModulo.ISFuoco}, "0001", Nothing, Nothing, Nothing, Nothing)
        ' Without a key the program says so and starts in demo mode, with its data folders.
        Rispondi(Sub() g_dp.AvvioProgramma())
        ' dirpro is built from the test assembly's folder, going four levels up and then down into
        ' a build output folder.
        MideVan03.Direttori.ddol.dirpro = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(GetType(Principale).Assembly.Location), "..", "..", "..", "..", "027_part", "src", "bin", "Debug"))
        Using f As New Principale
            ' The menu click must show no message at all.
            Assert.Empty(Rispondi(Sub() f.InvioFilePerAssistenzaToolStripMenuItem.PerformClick()))
        End Using
        ' Avviato must return a started process whose arguments name the project copy in root's
        ' Temp folder. That process is then killed, and root is deleted together with everything
        ' under it.
        Dim p As Process = Avviato("nomfil=" & Path.Combine(root, "Temp", Path.GetFileName(g_dp.NomeFile)))
        Assert.NotNull(p)
        p.Kill()
        Directory.Delete(root, True)
    End Sub

End Class
