'-----------------------------------------------------------
' Finestra principale: menu, barre degli strumenti, disegno e barra di stato
'-----------------------------------------------------------
Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.dlg_colore = New System.Windows.Forms.ColorDialog()
        Me.ttp_puntatore = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.c_msg_box = New MideVan.AppMsgMessageBox(Me.components)

        '
        ' menu File
        '
        Me.FileToolStripMenuItem = New ToolStripMenuItem("&File")
        Me.NuovoToolStripMenuItem = New ToolStripMenuItem("&Nuovo")
        Me.ApriToolStripMenuItem = New ToolStripMenuItem("&Apri...")
        Me.SalvaToolStripMenuItem = New ToolStripMenuItem("&Salva")
        Me.SalvaConNomeToolStripMenuItem = New ToolStripMenuItem("Salva con &nome...")
        Me.ToolStripSeparator13 = New ToolStripSeparator()
        Me.ColoreSfondoToolStripMenuItem = New ToolStripMenuItem("Colore sfondo...")
        Me.ToolStripSeparator11 = New ToolStripSeparator()
        Me.RelazioneToolStripMenuItem1 = New ToolStripMenuItem("&Relazione di calcolo...")
        Me.EsportaInDXFToolStripMenuItem1 = New ToolStripMenuItem("Esporta in DXF il disegno...")
        Me.EsportaInDXFToolStripMenuItem2 = New ToolStripMenuItem("Esporta in DXF gli strati...")
        Me.ToolStripSeparator12 = New ToolStripSeparator()
        Me.ChiudiToolStripMenuItem = New ToolStripMenuItem("&Chiudi")
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.NuovoToolStripMenuItem, Me.ApriToolStripMenuItem, _
            Me.SalvaToolStripMenuItem, Me.SalvaConNomeToolStripMenuItem, Me.ToolStripSeparator13, Me.ColoreSfondoToolStripMenuItem, _
            Me.ToolStripSeparator11, Me.RelazioneToolStripMenuItem1, Me.EsportaInDXFToolStripMenuItem1, Me.EsportaInDXFToolStripMenuItem2, _
            Me.ToolStripSeparator12, Me.ChiudiToolStripMenuItem})
        '
        ' menu Dati
        '
        Me.DatiToolStripMenuItem = New ToolStripMenuItem("&Dati")
        Me.GeneraliToolStripMenuItem = New ToolStripMenuItem("Dati &generali...")
        Me.NormativaToolStripMenuItem = New ToolStripMenuItem("&Normativa...")
        Me.InserimentoStratiToolStripMenuItem = New ToolStripMenuItem("Inserimento &strati...")
        Me.InserimentoFaldaToolStripMenuItem = New ToolStripMenuItem("Inserimento &falda...")
        Me.CoordinateStratiToolStripMenuItem = New ToolStripMenuItem("&Coordinate strati...")
        Me.CoordinateFaldaToolStripMenuItem = New ToolStripMenuItem("Coordinate f&alda...")
        Me.ProprietàTerreniToolStripMenuItem = New ToolStripMenuItem("&Proprietà terreni...")
        Me.AssegnaProprietàToolStripMenuItem = New ToolStripMenuItem("A&ssegna terreni agli strati...")
        Me.InserisciToolStripMenuItem = New ToolStripMenuItem("&Inserisci")
        Me.CarichiToolStripMenuItem = New ToolStripMenuItem("Car&ichi...")
        Me.EliminaCarichiToolStripMenuItem = New ToolStripMenuItem("Elimina carichi")
        Me.InterventiToolStripMenuItem = New ToolStripMenuItem("In&terventi...")
        Me.EliminaInterventiToolStripMenuItem = New ToolStripMenuItem("Elimina interventi")
        Me.ScaviRinterriToolStripMenuItem = New ToolStripMenuItem("Scavi e &rinterri...")
        Me.EliminaScaviRinterriToolStripMenuItem = New ToolStripMenuItem("Elimina rinterri")
        Me.InserisciToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.CarichiToolStripMenuItem, Me.EliminaCarichiToolStripMenuItem, _
            Me.InterventiToolStripMenuItem, Me.EliminaInterventiToolStripMenuItem, Me.ScaviRinterriToolStripMenuItem, Me.EliminaScaviRinterriToolStripMenuItem})
        Me.DatiToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.GeneraliToolStripMenuItem, Me.NormativaToolStripMenuItem, _
            Me.InserimentoStratiToolStripMenuItem, Me.InserimentoFaldaToolStripMenuItem, Me.CoordinateStratiToolStripMenuItem, _
            Me.CoordinateFaldaToolStripMenuItem, Me.ProprietàTerreniToolStripMenuItem, Me.AssegnaProprietàToolStripMenuItem, Me.InserisciToolStripMenuItem})
        '
        ' menu Calcolo
        '
        Me.CalcoloToolStripMenuItem = New ToolStripMenuItem("&Calcolo")
        Me.GeneraliCalcoloToolStripMenuItem = New ToolStripMenuItem("&Superfici di scivolamento...")
        Me.ElaboraToolStripMenuItem = New ToolStripMenuItem("&Elabora...")
        Me.FsMinimoToolStripMenuItem = New ToolStripMenuItem("Fs &minimo")
        Me.CalcoloToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.GeneraliCalcoloToolStripMenuItem, Me.ElaboraToolStripMenuItem, Me.FsMinimoToolStripMenuItem})
        '
        ' menu Strisce e Risultati
        '
        Me.StrisceToolStripMenuItem = New ToolStripMenuItem("&Strisce")
        Me.VisualizzaToolStripMenuItem = New ToolStripMenuItem("&Visualizza strisce...")
        Me.CaratteristicheToolStripMenuItem = New ToolStripMenuItem("&Caratteristiche strisce...")
        Me.SuperficiGenerateToolStripMenuItem = New ToolStripMenuItem("&Superfici generate")
        Me.RaggiToolStripMenuItem = New ToolStripMenuItem("&Raggi")
        Me.MagliaCentriToolStripMenuItem = New ToolStripMenuItem("&Maglia dei centri")
        Me.StrisceToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.VisualizzaToolStripMenuItem, Me.CaratteristicheToolStripMenuItem, _
            Me.SuperficiGenerateToolStripMenuItem, Me.RaggiToolStripMenuItem, Me.MagliaCentriToolStripMenuItem})
        Me.RisultatiToolStripMenuItem = New ToolStripMenuItem("&Risultati")
        Me.RiassuntoCalcoloToolStripMenuItem = New ToolStripMenuItem("&Riassunto del calcolo...")
        Me.SuperficiFsToolStripMenuItem = New ToolStripMenuItem("&Superfici per Fs")
        Me.MappaFsToolStripMenuItem = New ToolStripMenuItem("&Mappa degli Fs")
        Me.FiltroSuperficiToolStripMenuItem = New ToolStripMenuItem("&Filtro superfici...")
        Me.ConfrontoFsToolStripMenuItem = New ToolStripMenuItem("&Confronto Fs...")
        Me.DiagrammaTensioniToolStripMenuItem = New ToolStripMenuItem("&Diagramma tensioni...")
        Me.RisultatiToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.RiassuntoCalcoloToolStripMenuItem, Me.SuperficiFsToolStripMenuItem, _
            Me.MappaFsToolStripMenuItem, Me.FiltroSuperficiToolStripMenuItem, Me.ConfrontoFsToolStripMenuItem, Me.DiagrammaTensioniToolStripMenuItem})
        '
        ' menu Strumenti
        '
        Me.StrumentiToolStripMenuItem = New ToolStripMenuItem("S&trumenti")
        Me.ColoreMiniCadToolStripMenuItem = New ToolStripMenuItem("Colore del disegno...")
        Me.CopiaImmagineToolStripMenuItem = New ToolStripMenuItem("Copia immagine")
        Me.SalvaImmagineToolStripMenuItem = New ToolStripMenuItem("Salva immagine...")
        Me.CalcolatriceToolStripMenuItem = New ToolStripMenuItem("Calcolatrice")
        Me.ToolStripSeparator20 = New ToolStripSeparator()
        Me.PolilineaToolStripMenuItem = New ToolStripMenuItem("Disegna strato")
        Me.AggiungiPuntoToolStripMenuItem = New ToolStripMenuItem("Aggiungi punto")
        Me.SpostaPuntoToolStripMenuItem = New ToolStripMenuItem("Sposta punto")
        Me.EliminaPuntoToolStripMenuItem = New ToolStripMenuItem("Elimina punto")
        Me.EliminaStratiToolStripMenuItem = New ToolStripMenuItem("Elimina strato")
        Me.ToolStripSeparator19 = New ToolStripSeparator()
        Me.VerticiToolStripMenuItem = New ToolStripMenuItem("Vertici")
        Me.NumeroVerticiToolStripMenuItem = New ToolStripMenuItem("Numero dei vertici")
        Me.CoordinateVerticiToolStripMenuItem1 = New ToolStripMenuItem("Coordinate dei vertici")
        Me.NomeInfoToolStripMenuItem = New ToolStripMenuItem("Nomi e informazioni")
        Me.OrigineAssiToolStripMenuItem = New ToolStripMenuItem("Origine degli assi")
        Me.AssiLimitiToolStripMenuItem = New ToolStripMenuItem("Limiti del pendio")
        Me.OpzioniDisegnoToolStripMenuItem = New ToolStripMenuItem("Opzioni di disegno...")
        Me.m_stru_opz = New ToolStripMenuItem("Opzioni del programma...")
        Me.StrumentiToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.ColoreMiniCadToolStripMenuItem, Me.CopiaImmagineToolStripMenuItem, _
            Me.SalvaImmagineToolStripMenuItem, Me.CalcolatriceToolStripMenuItem, Me.ToolStripSeparator20, Me.PolilineaToolStripMenuItem, _
            Me.AggiungiPuntoToolStripMenuItem, Me.SpostaPuntoToolStripMenuItem, Me.EliminaPuntoToolStripMenuItem, Me.EliminaStratiToolStripMenuItem, _
            Me.ToolStripSeparator19, Me.VerticiToolStripMenuItem, Me.NumeroVerticiToolStripMenuItem, Me.CoordinateVerticiToolStripMenuItem1, _
            Me.NomeInfoToolStripMenuItem, Me.OrigineAssiToolStripMenuItem, Me.AssiLimitiToolStripMenuItem, Me.OpzioniDisegnoToolStripMenuItem, Me.m_stru_opz})
        '
        ' menu ?
        '
        Me.HelpToolStripMenuItem = New ToolStripMenuItem("&?")
        Me.ContattiToolStripMenuItem = New ToolStripMenuItem("Informazioni...")
        Me.ManualeToolStripMenuItem = New ToolStripMenuItem("Manuale")
        Me.InvioFilePerAssistenzaToolStripMenuItem = New ToolStripMenuItem("Invio file per assistenza...")
        Me.ModalitàDEMOToolStripMenuItem = New ToolStripMenuItem("Modalità DEMO...")
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.ContattiToolStripMenuItem, Me.ManualeToolStripMenuItem, _
            Me.InvioFilePerAssistenzaToolStripMenuItem, Me.ModalitàDEMOToolStripMenuItem})
        Me.MenuStrip1 = New MenuStrip()
        Me.MenuStrip1.Items.AddRange(New ToolStripItem() {Me.FileToolStripMenuItem, Me.DatiToolStripMenuItem, Me.CalcoloToolStripMenuItem, _
            Me.StrisceToolStripMenuItem, Me.RisultatiToolStripMenuItem, Me.StrumentiToolStripMenuItem, Me.HelpToolStripMenuItem})

        '
        ' barra dei dati e del calcolo
        '
        Me.Nuovo = New ToolStripButton("Nuovo")
        Me.Apri = New ToolStripButton("Apri")
        Me.Salva = New ToolStripButton("Salva")
        Me.ToolStripSeparator15 = New ToolStripSeparator()
        Me.Annulla = New ToolStripButton("Annulla")
        Me.ToolStripSeparator1 = New ToolStripSeparator()
        Me.DatiGenerali = New ToolStripButton("Generali")
        Me.Normativa = New ToolStripButton("Normativa")
        Me.InserimentoStrati = New ToolStripButton("Strati")
        Me.Falda = New ToolStripButton("Falda")
        Me.CoordinateStrati = New ToolStripButton("Coord. strati")
        Me.CoordinateFalda = New ToolStripButton("Coord. falda")
        Me.ProprietàTerreni = New ToolStripButton("Terreni")
        Me.AssegnaProprietà = New ToolStripButton("Assegna")
        Me.ToolStripSeparator2 = New ToolStripSeparator()
        Me.Carichi = New ToolStripButton("Carichi")
        Me.EliminaCarichi = New ToolStripButton("Elimina carichi")
        Me.Interventi = New ToolStripButton("Interventi")
        Me.EliminaInterventi = New ToolStripButton("Elimina interventi")
        Me.ScaviRinterri = New ToolStripButton("Rinterri")
        Me.EliminaScaRin = New ToolStripButton("Elimina rinterri")
        Me.ToolStripSeparator3 = New ToolStripSeparator()
        Me.GeneraliCalcolo = New ToolStripButton("Superfici")
        Me.Elabora = New ToolStripButton("Elabora")
        Me.FsMinimo1 = New ToolStripButton("Fs min")
        Me.ToolStripSeparator4 = New ToolStripSeparator()
        Me.CreaRelazione = New ToolStripButton("Relazione")
        Me.ToolStripSeparator5 = New ToolStripSeparator()
        Me.Contatti = New ToolStripButton("Info")
        Me.Manuale = New ToolStripButton("Manuale")
        Me.ToolStripSeparator6 = New ToolStripSeparator()
        Me.ColoreSfondo = New ToolStripButton("Sfondo")
        Me.Calcolatrice = New ToolStripButton("Calcolatrice")
        Me.ToolStripSeparator10 = New ToolStripSeparator()
        Me.lb_puntatore = New ToolStripLabel("x = 0 cm, y = 0 cm")
        Me.ToolStripSeparator9 = New ToolStripSeparator()
        Me.cb_metodi = New ToolStripComboBox()
        Me.cb_metodi.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cb_metodi.Size = New Size(170, 23)
        Me.ToolStrip1 = New ToolStrip() With {.LayoutStyle = ToolStripLayoutStyle.Flow}
        Me.ToolStrip1.Items.AddRange(New ToolStripItem() {Me.Nuovo, Me.Apri, Me.Salva, Me.ToolStripSeparator15, Me.Annulla, Me.ToolStripSeparator1, _
            Me.DatiGenerali, Me.Normativa, Me.InserimentoStrati, Me.Falda, Me.CoordinateStrati, Me.CoordinateFalda, Me.ProprietàTerreni, _
            Me.AssegnaProprietà, Me.ToolStripSeparator2, Me.Carichi, Me.EliminaCarichi, Me.Interventi, Me.EliminaInterventi, Me.ScaviRinterri, _
            Me.EliminaScaRin, Me.ToolStripSeparator3, Me.GeneraliCalcolo, Me.Elabora, Me.FsMinimo1, Me.ToolStripSeparator4, Me.CreaRelazione, _
            Me.ToolStripSeparator5, Me.Contatti, Me.Manuale, Me.ToolStripSeparator6, Me.ColoreSfondo, Me.Calcolatrice, Me.ToolStripSeparator10, _
            Me.lb_puntatore, Me.ToolStripSeparator9, Me.cb_metodi})
        '
        ' barra del disegno e dei risultati
        '
        Me.Polilinea = New ToolStripButton("Strato")
        Me.Taglia = New ToolStripButton("Aggiungi punto")
        Me.SpostaPunto = New ToolStripButton("Sposta punto")
        Me.EliminaPunto = New ToolStripButton("Elimina punto")
        Me.EliminaStrati = New ToolStripButton("Elimina strato")
        Me.ToolStripSeparator7 = New ToolStripSeparator()
        Me.Vertici = New ToolStripButton("Vertici") With {.CheckOnClick = True}
        Me.NumeroVertici = New ToolStripButton("N. vertici") With {.CheckOnClick = True}
        Me.CoordVertici = New ToolStripButton("Coord. vertici") With {.CheckOnClick = True}
        Me.NomeInfo = New ToolStripButton("Nomi") With {.CheckOnClick = True}
        Me.OrigineAssi = New ToolStripButton("Assi") With {.CheckOnClick = True}
        Me.AssiLimiti = New ToolStripButton("Limiti") With {.CheckOnClick = True}
        Me.OpzioniDisegno = New ToolStripButton("Opzioni")
        Me.ToolStripSeparator8 = New ToolStripSeparator()
        Me.VisualizzaStrisce = New ToolStripButton("Strisce")
        Me.CaratteristicheStrisce = New ToolStripButton("Caratt. strisce")
        Me.SuperficiGenerate = New ToolStripButton("Superfici")
        Me.VisualizzaRaggi = New ToolStripButton("Raggi")
        Me.VMagliaCentri = New ToolStripButton("Maglia") With {.CheckOnClick = True}
        Me.toolStripSeparator14 = New ToolStripSeparator()
        Me.Riassunto = New ToolStripButton("Riassunto")
        Me.SuperficiFs = New ToolStripButton("Superfici Fs")
        Me.MappaFs = New ToolStripButton("Mappa Fs")
        Me.FiltroSuperfici = New ToolStripButton("Filtro")
        Me.DiagrTensioni = New ToolStripButton("Tensioni")
        Me.Confronta = New ToolStripButton("Confronto")
        Me.ToolStrip2 = New ToolStrip() With {.LayoutStyle = ToolStripLayoutStyle.Flow}
        Me.ToolStrip2.Items.AddRange(New ToolStripItem() {Me.Polilinea, Me.Taglia, Me.SpostaPunto, Me.EliminaPunto, Me.EliminaStrati, _
            Me.ToolStripSeparator7, Me.Vertici, Me.NumeroVertici, Me.CoordVertici, Me.NomeInfo, Me.OrigineAssi, Me.AssiLimiti, Me.OpzioniDisegno, _
            Me.ToolStripSeparator8, Me.VisualizzaStrisce, Me.CaratteristicheStrisce, Me.SuperficiGenerate, Me.VisualizzaRaggi, Me.VMagliaCentri, _
            Me.toolStripSeparator14, Me.Riassunto, Me.SuperficiFs, Me.MappaFs, Me.FiltroSuperfici, Me.DiagrTensioni, Me.Confronta})
        '
        ' barra delle trappole
        '
        Me.sgnaps = New ToolStripButton("Snap") With {.CheckOnClick = True}
        Me.sgnaps_griglia = New ToolStripButton("Griglia") With {.CheckOnClick = True}
        Me.sgnaps_x0 = New ToolStripTextBox() With {.Size = New Size(45, 23), .ToolTipText = "Origine x della griglia"}
        Me.sgnaps_y0 = New ToolStripTextBox() With {.Size = New Size(45, 23), .ToolTipText = "Origine y della griglia"}
        Me.sgnaps_px = New ToolStripTextBox() With {.Size = New Size(45, 23), .ToolTipText = "Passo x della griglia"}
        Me.sgnaps_py = New ToolStripTextBox() With {.Size = New Size(45, 23), .ToolTipText = "Passo y della griglia"}
        Me.sgnaps_orto = New ToolStripButton("Orto") With {.CheckOnClick = True}
        Me.sgnaps_inte = New ToolStripButton("Intersezioni") With {.CheckOnClick = True}
        Me.sgnaps_elenodi = New ToolStripButton("Nodi") With {.CheckOnClick = True}
        Me.ToolStrip3 = New ToolStrip()
        Me.ToolStrip3.Items.AddRange(New ToolStripItem() {Me.sgnaps, Me.sgnaps_griglia, Me.sgnaps_x0, Me.sgnaps_y0, Me.sgnaps_px, Me.sgnaps_py, _
            Me.sgnaps_orto, Me.sgnaps_inte, Me.sgnaps_elenodi})

        '
        ' menu del disegno
        '
        Me.ChiudiFunzioneToolStripMenuItem = New ToolStripMenuItem("Chiudi funzione")
        Me.OttimizzaToolStripMenuItem = New ToolStripMenuItem("Vista ottimizzata")
        Me.ZoomFinestraToolStripMenuItem = New ToolStripMenuItem("Zoom finestra")
        Me.MisuraDistanzaToolStripMenuItem = New ToolStripMenuItem("Misura distanza")
        Me.ToolStripSeparator16 = New ToolStripSeparator()
        Me.ProprietàStratoToolStripMenuItem = New ToolStripMenuItem("Proprietà strato...")
        Me.ProprietàFaldaToolStripMenuItem = New ToolStripMenuItem("Proprietà falda...")
        Me.ToolStripSeparator17 = New ToolStripSeparator()
        Me.ProprietàTiranteToolStripMenuItem = New ToolStripMenuItem("Proprietà tirante...")
        Me.CancellaTiranteToolStripMenuItem = New ToolStripMenuItem("Cancella tirante")
        Me.ProprietàTerraRinforzataToolStripMenuItem = New ToolStripMenuItem("Proprietà terra rinforzata...")
        Me.CancellaTerraRinforzataToolStripMenuItem = New ToolStripMenuItem("Cancella terra rinforzata")
        Me.ProprietàMuroToolStripMenuItem = New ToolStripMenuItem("Proprietà muro...")
        Me.CancellaMuroToolStripMenuItem = New ToolStripMenuItem("Cancella muro")
        Me.ProprietàGradonaturaToolStripMenuItem = New ToolStripMenuItem("Proprietà gradonatura...")
        Me.CancellaGradonaturaToolStripMenuItem = New ToolStripMenuItem("Cancella gradonatura")
        Me.ProprietàPalificataToolStripMenuItem = New ToolStripMenuItem("Proprietà palificata...")
        Me.CancellaPalificataToolStripMenuItem = New ToolStripMenuItem("Cancella palificata")
        Me.ProprietàRinterroToolStripMenuItem = New ToolStripMenuItem("Proprietà rinterro...")
        Me.CancellaRinterroToolStripMenuItem = New ToolStripMenuItem("Cancella rinterro")
        Me.ToolStripSeparator18 = New ToolStripSeparator()
        Me.ProprietàCaricoToolStripMenuItem = New ToolStripMenuItem("Proprietà carico...")
        Me.CancellaCaricoToolStripMenuItem = New ToolStripMenuItem("Cancella carico")
        Me.ContextMenuStrip1 = New ContextMenuStrip(Me.components)
        Me.ContextMenuStrip1.Items.AddRange(New ToolStripItem() {Me.ChiudiFunzioneToolStripMenuItem, Me.OttimizzaToolStripMenuItem, _
            Me.ZoomFinestraToolStripMenuItem, Me.MisuraDistanzaToolStripMenuItem, Me.ToolStripSeparator16, Me.ProprietàStratoToolStripMenuItem, _
            Me.ProprietàFaldaToolStripMenuItem, Me.ToolStripSeparator17, Me.ProprietàTiranteToolStripMenuItem, Me.CancellaTiranteToolStripMenuItem, _
            Me.ProprietàTerraRinforzataToolStripMenuItem, Me.CancellaTerraRinforzataToolStripMenuItem, Me.ProprietàMuroToolStripMenuItem, _
            Me.CancellaMuroToolStripMenuItem, Me.ProprietàGradonaturaToolStripMenuItem, Me.CancellaGradonaturaToolStripMenuItem, _
            Me.ProprietàPalificataToolStripMenuItem, Me.CancellaPalificataToolStripMenuItem, Me.ProprietàRinterroToolStripMenuItem, _
            Me.CancellaRinterroToolStripMenuItem, Me.ToolStripSeparator18, Me.ProprietàCaricoToolStripMenuItem, Me.CancellaCaricoToolStripMenuItem})

        '
        ' disegno, barra di stato e contenitore
        '
        Me.m_minicad = New MideVan.CtrMiniCad()
        Me.m_minicad.Dock = DockStyle.Fill
        Me.m_minicad.BackColor = Color.White
        Me.m_minicad.AllowDrop = True
        Me.m_minicad.ContextMenuStrip = Me.ContextMenuStrip1
        Me.sb_pan1 = New ToolStripStatusLabel() With {.Spring = True, .TextAlign = ContentAlignment.MiddleLeft}
        Me.sb_pan2 = New ToolStripStatusLabel()
        Me.sb_pan3 = New ToolStripStatusLabel()
        Me.StatusStrip1 = New StatusStrip()
        Me.StatusStrip1.Items.AddRange(New ToolStripItem() {Me.sb_pan1, Me.sb_pan2, Me.sb_pan3})
        Me.ToolStripContainer1 = New ToolStripContainer()
        Me.ToolStripContainer1.Dock = DockStyle.Fill
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.m_minicad)
        Me.ToolStripContainer1.TopToolStripPanelVisible = False

        Me.AutoScaleMode = AutoScaleMode.None
        Me.ClientSize = New Size(1100, 700)
        Me.KeyPreview = True
        ' le barre si dispongono dall'alto nell'ordine inverso in cui si aggiungono
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Controls.Add(Me.ToolStrip3)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Principale"
        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub

End Class
