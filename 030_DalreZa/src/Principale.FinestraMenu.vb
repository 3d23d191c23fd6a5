Partial Public Class Principale
    Inherits System.Windows.Forms.Form

#Region "Finestra"

    ''' <summary>
    ''' Builds the window, scales its fonts to the screen, then starts a new project from the
    ''' example data (GeneraDatiEsempio needs g_dp, so Main must have built it) in the units of
    ''' g_dp.UnitaMisura.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' ScalaFontDpi runs after InitializeComponent so that every control it scales already
        ' exists; 96 is passed as the reference resolution.
        MideVan.WGui.ScalaFontDpi(Me, 96)
        ' No drawing is made here. Principale_Load draws the profile once the form is loaded and
        ' g_dp has given the title.
        GeneraDatiEsempio()
        ImpostaUnitaMisura()
    End Sub

    ''' <summary>
    ''' Only the disposing path releases components. That container owns ContextMenuStrip1, which
    ''' was created with it, so the context menu goes with it.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' The plainest view of the declared controls: the menu bar and the toolbar at the top, the
    ''' drawing of the profile (m_minicad, with its context menu) in the middle and the status bar
    ''' at the bottom. The toolbar buttons show their text, since the program has no art.
    ''' </summary>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolStripContainer1 = New ToolStripContainer()
        Me.MenuStrip1 = New MenuStrip()
        Me.ToolStrip1 = New ToolStrip()
        Me.StatusStrip1 = New StatusStrip()
        Me.ToolStripStatusLabel1 = New ToolStripStatusLabel()
        Me.sb_pan1 = New ToolStripStatusLabel()
        Me.sb_pan2 = New ToolStripStatusLabel()
        Me.m_minicad = New MideVan.CtrMiniCad()
        Me.ContextMenuStrip1 = New ContextMenuStrip(Me.components)
        Me.SaveFileDialog1 = New SaveFileDialog()
        Me.OpenFileDialog1 = New OpenFileDialog()

        'menu File
        Me.FileToolStripMenuItem = New ToolStripMenuItem("&File")
        Me.NuovoToolStripMenuItem = New ToolStripMenuItem("&Nuovo")
        Me.ApriToolStripMenuItem = New ToolStripMenuItem("&Apri...")
        Me.SalvaToolStripMenuItem = New ToolStripMenuItem("&Salva")
        Me.SalvaConNomeToolStripMenuItem = New ToolStripMenuItem("Salva con &nome...")
        Me.CreaRelazioneToolStripMenuItem = New ToolStripMenuItem("Crea &relazione...")
        Me.ChiudiToolStripMenuItem = New ToolStripMenuItem("&Chiudi")
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.NuovoToolStripMenuItem, Me.ApriToolStripMenuItem, _
            Me.SalvaToolStripMenuItem, Me.SalvaConNomeToolStripMenuItem, New ToolStripSeparator(), Me.CreaRelazioneToolStripMenuItem, _
            New ToolStripSeparator(), Me.ChiudiToolStripMenuItem})

        'menu Dati
        Me.DatiToolStripMenuItem = New ToolStripMenuItem("&Dati")
        Me.DatiSondaggioToolStripMenuItem = New ToolStripMenuItem("Dati &sondaggio...")
        Me.StratigrafiaToolStripMenuItem = New ToolStripMenuItem("S&tratigrafia...")
        Me.FaldaToolStripMenuItem = New ToolStripMenuItem("&Falda...")
        Me.SceltaProvaToolStripMenuItem = New ToolStripMenuItem("Scelta &prova...")
        Me.DatiProvaToolStripMenuItem = New ToolStripMenuItem("&Dati prova...")
        Me.DatiToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.DatiSondaggioToolStripMenuItem, _
            Me.StratigrafiaToolStripMenuItem, Me.FaldaToolStripMenuItem, Me.SceltaProvaToolStripMenuItem, Me.DatiProvaToolStripMenuItem})

        'menu Interpretazioni
        Me.InterpretazioniToolStripMenuItem = New ToolStripMenuItem("&Interpretazioni")
        Me.SceltaParametriToolStripMenuItem = New ToolStripMenuItem("Scelta &parametri...")
        Me.CorrelazStratoPerStratoToolStripMenuItem = New ToolStripMenuItem("Correlazioni &strato per strato...")
        Me.ElaboraToolStripMenuItem = New ToolStripMenuItem("&Elabora...")
        Me.InterpretazioniToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.SceltaParametriToolStripMenuItem, _
            Me.CorrelazStratoPerStratoToolStripMenuItem, Me.ElaboraToolStripMenuItem})

        'menu Visualizza grafica: modelli e grafici per prova
        Me.VisualizzaGraficaToolStripMenuItem = New ToolStripMenuItem("&Visualizza grafica")
        Me.ModelloToolStripMenuItem = New ToolStripMenuItem("&Modello")
        Me.SPTToolStripMenuItem = New ToolStripMenuItem("Prova S.P.T.")
        Me.CPTToolStripMenuItem = New ToolStripMenuItem("Prova C.P.T.")
        Me.DPToolStripMenuItem = New ToolStripMenuItem("Prova D.P.")
        Me.ModelloToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.SPTToolStripMenuItem, Me.CPTToolStripMenuItem, Me.DPToolStripMenuItem})
        Me.GraficiToolStripMenuItem = New ToolStripMenuItem("&Grafici")
        Me.SPTToolStripMenuItem1 = New ToolStripMenuItem("Prova S.P.T.")
        Me.DensitàRelativaToolStripMenuItem = New ToolStripMenuItem("Densità relativa")
        Me.AngoloDiAttritoToolStripMenuItem = New ToolStripMenuItem("Angolo di attrito")
        Me.AngoloDiAttrito1ToolStripMenuItem = New ToolStripMenuItem("Angolo di attrito (1)")
        Me.AngoloDiAttrito2ToolStripMenuItem = New ToolStripMenuItem("Angolo di attrito (2)")
        Me.AngoloDiAttrito1E2ToolStripMenuItem = New ToolStripMenuItem("Angolo di attrito (1 e 2)")
        Me.AngoloDiAttritoToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.AngoloDiAttrito1ToolStripMenuItem, _
            Me.AngoloDiAttrito2ToolStripMenuItem, Me.AngoloDiAttrito1E2ToolStripMenuItem})
        Me.ModuloElasticoToolStripMenuItem = New ToolStripMenuItem("Modulo elastico")
        Me.ModuloElasNonDrenToolStripMenuItem = New ToolStripMenuItem("Modulo elastico non drenato")
        Me.ModuloDiTaglioToolStripMenuItem = New ToolStripMenuItem("Modulo di taglio")
        Me.CoesioneNonDrenataToolStripMenuItem = New ToolStripMenuItem("Coesione non drenata")
        Me.ModuloDiDefEdometricoToolStripMenuItem = New ToolStripMenuItem("Modulo di deformazione edometrico")
        Me.LiquefazioneToolStripMenuItem = New ToolStripMenuItem("Liquefazione")
        Me.VelocitàOndeDiTaglioToolStripMenuItem = New ToolStripMenuItem("Velocità onde di taglio")
        Me.RiepilogoToolStripMenuItem = New ToolStripMenuItem("Riepilogo")
        Me.SPTToolStripMenuItem1.DropDownItems.AddRange(New ToolStripItem() {Me.DensitàRelativaToolStripMenuItem, _
            Me.AngoloDiAttritoToolStripMenuItem, Me.ModuloElasticoToolStripMenuItem, Me.ModuloElasNonDrenToolStripMenuItem, _
            Me.ModuloDiTaglioToolStripMenuItem, Me.CoesioneNonDrenataToolStripMenuItem, Me.ModuloDiDefEdometricoToolStripMenuItem, _
            Me.LiquefazioneToolStripMenuItem, Me.VelocitàOndeDiTaglioToolStripMenuItem, Me.RiepilogoToolStripMenuItem})
        Me.CPTToolStripMenuItem1 = New ToolStripMenuItem("Prova C.P.T.")
        Me.DensitàRelativaToolStripMenuItem1 = New ToolStripMenuItem("Densità relativa")
        Me.AngoloDiAttritoToolStripMenuItem1 = New ToolStripMenuItem("Angolo di attrito")
        Me.ModuloElasticoToolStripMenuItem1 = New ToolStripMenuItem("Modulo elastico")
        Me.ResistenzaNonDrenataToolStripMenuItem = New ToolStripMenuItem("Resistenza non drenata")
        Me.ModuloDiTaglioToolStripMenuItem1 = New ToolStripMenuItem("Modulo di taglio")
        Me.ModuloConfinatoToolStripMenuItem = New ToolStripMenuItem("Modulo confinato")
        Me.OCRToolStripMenuItem = New ToolStripMenuItem("Grado di sovraconsolidazione OCR")
        Me.CoeffSpintaARiposoToolStripMenuItem = New ToolStripMenuItem("Coefficiente di spinta a riposo")
        Me.RiepilogoToolStripMenuItem1 = New ToolStripMenuItem("Riepilogo")
        Me.CPTToolStripMenuItem1.DropDownItems.AddRange(New ToolStripItem() {Me.DensitàRelativaToolStripMenuItem1, _
            Me.AngoloDiAttritoToolStripMenuItem1, Me.ModuloElasticoToolStripMenuItem1, Me.ResistenzaNonDrenataToolStripMenuItem, _
            Me.ModuloDiTaglioToolStripMenuItem1, Me.ModuloConfinatoToolStripMenuItem, Me.OCRToolStripMenuItem, _
            Me.CoeffSpintaARiposoToolStripMenuItem, Me.RiepilogoToolStripMenuItem1})
        Me.DPToolStripMenuItem1 = New ToolStripMenuItem("Prova D.P.")
        Me.DensitàRelativaToolStripMenuItem2 = New ToolStripMenuItem("Densità relativa")
        Me.AngoloDiAttritoToolStripMenuItem2 = New ToolStripMenuItem("Angolo di attrito")
        Me.AngoloDiAttrito1ToolStripMenuItem1 = New ToolStripMenuItem("Angolo di attrito (1)")
        Me.AngoloDiAttrito2ToolStripMenuItem1 = New ToolStripMenuItem("Angolo di attrito (2)")
        Me.AngoloDiAttrito1E2ToolStripMenuItem1 = New ToolStripMenuItem("Angolo di attrito (1 e 2)")
        Me.AngoloDiAttritoToolStripMenuItem2.DropDownItems.AddRange(New ToolStripItem() {Me.AngoloDiAttrito1ToolStripMenuItem1, _
            Me.AngoloDiAttrito2ToolStripMenuItem1, Me.AngoloDiAttrito1E2ToolStripMenuItem1})
        Me.ModuloElasticoToolStripMenuItem2 = New ToolStripMenuItem("Modulo elastico")
        Me.ModElasNonDrenatoToolStripMenuItem = New ToolStripMenuItem("Modulo elastico non drenato")
        Me.ModuloDiTaglioToolStripMenuItem2 = New ToolStripMenuItem("Modulo di taglio")
        Me.CoesioneNonDrenataToolStripMenuItem1 = New ToolStripMenuItem("Coesione non drenata")
        Me.ModuloDiDefEdometricoToolStripMenuItem1 = New ToolStripMenuItem("Modulo di deformazione edometrico")
        Me.VelocitàOndeDiTaglioToolStripMenuItem1 = New ToolStripMenuItem("Velocità onde di taglio")
        Me.RiepilogoToolStripMenuItem2 = New ToolStripMenuItem("Riepilogo")
        Me.DPToolStripMenuItem1.DropDownItems.AddRange(New ToolStripItem() {Me.DensitàRelativaToolStripMenuItem2, _
            Me.AngoloDiAttritoToolStripMenuItem2, Me.ModuloElasticoToolStripMenuItem2, Me.ModElasNonDrenatoToolStripMenuItem, _
            Me.ModuloDiTaglioToolStripMenuItem2, Me.CoesioneNonDrenataToolStripMenuItem1, Me.ModuloDiDefEdometricoToolStripMenuItem1, _
            Me.VelocitàOndeDiTaglioToolStripMenuItem1, Me.RiepilogoToolStripMenuItem2})
        Me.GraficiToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.SPTToolStripMenuItem1, Me.CPTToolStripMenuItem1, Me.DPToolStripMenuItem1})
        Me.VisualizzaGraficaToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.ModelloToolStripMenuItem, Me.GraficiToolStripMenuItem})

        'menu Classificazione C.P.T.
        Me.ClassificazioneCPTToolStripMenuItem = New ToolStripMenuItem("&Classificazione C.P.T.")
        Me.BegemannToolStripMenuItem = New ToolStripMenuItem("Begemann 1965")
        Me.SchmertmannToolStripMenuItem = New ToolStripMenuItem("Schmertmann 1978")
        Me.DouglasEOlsenToolStripMenuItem = New ToolStripMenuItem("Douglas e Olsen 1981")
        Me.RoToolStripMenuItem = New ToolStripMenuItem("Robertson 1986")
        Me.Robertson90ToolStripMenuItem = New ToolStripMenuItem("Robertson 1990")
        Me.ClassificazioneContinuaToolStripMenuItem = New ToolStripMenuItem("Classificazione continua")
        Me.PreToolStripMenuItem = New ToolStripMenuItem("Pressioni interstiziali C.P.T.U.")
        Me.ClassificazioneCPTToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.BegemannToolStripMenuItem, _
            Me.SchmertmannToolStripMenuItem, Me.DouglasEOlsenToolStripMenuItem, Me.RoToolStripMenuItem, Me.Robertson90ToolStripMenuItem, _
            Me.ClassificazioneContinuaToolStripMenuItem, New ToolStripSeparator(), Me.PreToolStripMenuItem})

        'menu ?
        Me.HelpToolStripMenuItem = New ToolStripMenuItem("&?")
        Me.ManualeUntenteToolStripMenuItem = New ToolStripMenuItem("&Manuale utente")
        Me.ContattiToolStripMenuItem = New ToolStripMenuItem("&Contatti")
        Me.InvioFilePerAssistenzaToolStripMenuItem = New ToolStripMenuItem("&Invio file per assistenza...")
        Me.CalcolatriceToolStripMenuItem = New ToolStripMenuItem("C&alcolatrice")
        Me.VersioneDEMOToolStripMenuItem = New ToolStripMenuItem("Versione &DEMO")
        Me.ToolStripSeparator7 = New ToolStripSeparator()
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.ManualeUntenteToolStripMenuItem, _
            Me.ContattiToolStripMenuItem, Me.InvioFilePerAssistenzaToolStripMenuItem, Me.ToolStripSeparator7, _
            Me.CalcolatriceToolStripMenuItem, Me.VersioneDEMOToolStripMenuItem})

        Me.MenuStrip1.Items.AddRange(New ToolStripItem() {Me.FileToolStripMenuItem, Me.DatiToolStripMenuItem, _
            Me.InterpretazioniToolStripMenuItem, Me.VisualizzaGraficaToolStripMenuItem, Me.ClassificazioneCPTToolStripMenuItem, _
            Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Dock = DockStyle.None

        'barra degli strumenti
        Me.tsb_nuovo = New ToolStripButton("Nuovo")
        Me.tsb_apri = New ToolStripButton("Apri")
        Me.tsb_salva = New ToolStripButton("Salva")
        Me.tsb_stampa = New ToolStripButton("Stampa")
        Me.ToolStripSeparator1 = New ToolStripSeparator()
        Me.tsb_datigen = New ToolStripButton("Dati")
        Me.tsb_stratigrafia = New ToolStripButton("Strati")
        Me.tsb_falda = New ToolStripButton("Falda")
        Me.tsb_sceltaprova = New ToolStripButton("Prova")
        Me.tsb_datiprova = New ToolStripButton("Letture")
        Me.ToolStripSeparator2 = New ToolStripSeparator()
        Me.tsb_parametri = New ToolStripButton("Parametri")
        Me.tsb_straxstra = New ToolStripButton("Strato x strato")
        Me.tsb_elabora = New ToolStripButton("Elabora")
        Me.tsb_grafica = New ToolStripSplitButton("Grafici")
        Me.dd_dr = New ToolStripMenuItem("Densità relativa")
        Me.dd_fi = New ToolStripMenuItem("Angolo di attrito")
        Me.dd_fi_spt = New ToolStripMenuItem("Angolo di attrito S.P.T.")
        Me.dd_fi_1 = New ToolStripMenuItem("Angolo di attrito (1)")
        Me.dd_fi_2 = New ToolStripMenuItem("Angolo di attrito (2)")
        Me.dd_fi_1e2 = New ToolStripMenuItem("Angolo di attrito (1 e 2)")
        Me.dd_fi_spt.DropDownItems.AddRange(New ToolStripItem() {Me.dd_fi_1, Me.dd_fi_2, Me.dd_fi_1e2})
        Me.dd_e = New ToolStripMenuItem("Modulo elastico")
        Me.dd_eu = New ToolStripMenuItem("Modulo elastico non drenato")
        Me.dd_g = New ToolStripMenuItem("Modulo di taglio")
        Me.dd_Cu = New ToolStripMenuItem("Coesione non drenata")
        Me.dd_su = New ToolStripMenuItem("Resistenza non drenata")
        Me.dd_m_ed = New ToolStripMenuItem("Modulo di deformazione edometrico")
        Me.dd_m = New ToolStripMenuItem("Modulo confinato")
        Me.dd_ocr = New ToolStripMenuItem("Grado di sovraconsolidazione OCR")
        Me.dd_k0 = New ToolStripMenuItem("Coefficiente di spinta a riposo")
        Me.dd_liq = New ToolStripMenuItem("Liquefazione")
        Me.dd_vs = New ToolStripMenuItem("Velocità onde di taglio")
        Me.dd_riep = New ToolStripMenuItem("Riepilogo")
        Me.tsb_grafica.DropDownItems.AddRange(New ToolStripItem() {Me.dd_dr, Me.dd_fi, Me.dd_fi_spt, Me.dd_e, Me.dd_eu, _
            Me.dd_g, Me.dd_Cu, Me.dd_su, Me.dd_m_ed, Me.dd_m, Me.dd_ocr, Me.dd_k0, Me.dd_liq, Me.dd_vs, Me.dd_riep})
        Me.tsb_modello = New ToolStripButton("Modello")
        Me.tsb_graficoprova = New ToolStripButton("Grafico prova")
        Me.tsb_classificazcpt = New ToolStripSplitButton("Classificazione C.P.T.")
        Me.BToolStripMenuItem = New ToolStripMenuItem("Begemann 1965")
        Me.SchmertmannToolStripMenuItem1 = New ToolStripMenuItem("Schmertmann 1978")
        Me.DouglasEOlsenToolStripMenuItem1 = New ToolStripMenuItem("Douglas e Olsen 1981")
        Me.Robertson86ToolStripMenuItem = New ToolStripMenuItem("Robertson 1986")
        Me.Robertson90ToolStripMenuItem1 = New ToolStripMenuItem("Robertson 1990")
        Me.ClassificazioneToolStripMenuItem = New ToolStripMenuItem("Classificazione continua")
        Me.tsb_classificazcpt.DropDownItems.AddRange(New ToolStripItem() {Me.BToolStripMenuItem, Me.SchmertmannToolStripMenuItem1, _
            Me.DouglasEOlsenToolStripMenuItem1, Me.Robertson86ToolStripMenuItem, Me.Robertson90ToolStripMenuItem1, Me.ClassificazioneToolStripMenuItem})
        Me.tsb_presintcptu = New ToolStripButton("C.P.T.U.")
        Me.ToolStripSeparator3 = New ToolStripSeparator()
        Me.tsb_crearelazione = New ToolStripButton("Relazione")
        Me.ToolStripSeparator4 = New ToolStripSeparator()
        Me.tsb_manuale = New ToolStripButton("Manuale")
        Me.tsb_contatti = New ToolStripButton("Contatti")
        Me.Calcolatrice = New ToolStripButton("Calcolatrice")
        Me.ToolStripSeparator5 = New ToolStripSeparator()
        Me.ToolStripButton1 = New ToolStripButton("Opzioni disegno")
        Me.ToolStripSeparator6 = New ToolStripSeparator()
        ' The colour buttons set the background of the drawing.
        Me.tsb_verde = New ToolStripButton("  ") With {.BackColor = Color.FromArgb(220, 255, 220), .ToolTipText = "Sfondo verde"}
        Me.tsb_rosso = New ToolStripButton("  ") With {.BackColor = Color.FromArgb(255, 225, 225), .ToolTipText = "Sfondo rosso"}
        Me.tsb_blu = New ToolStripButton("  ") With {.BackColor = Color.FromArgb(225, 235, 255), .ToolTipText = "Sfondo blu"}
        Me.tsb_giallo = New ToolStripButton("  ") With {.BackColor = Color.FromArgb(255, 255, 215), .ToolTipText = "Sfondo giallo"}
        Me.tsb_bianco = New ToolStripButton("  ") With {.BackColor = Color.White, .ToolTipText = "Sfondo bianco"}
        Me.ToolStrip1.Items.AddRange(New ToolStripItem() {Me.tsb_nuovo, Me.tsb_apri, Me.tsb_salva, Me.tsb_stampa, Me.ToolStripSeparator1, _
            Me.tsb_datigen, Me.tsb_stratigrafia, Me.tsb_falda, Me.tsb_sceltaprova, Me.tsb_datiprova, Me.ToolStripSeparator2, _
            Me.tsb_parametri, Me.tsb_straxstra, Me.tsb_elabora, Me.tsb_grafica, Me.tsb_modello, Me.tsb_graficoprova, _
            Me.tsb_classificazcpt, Me.tsb_presintcptu, Me.ToolStripSeparator3, Me.tsb_crearelazione, Me.ToolStripSeparator4, _
            Me.tsb_manuale, Me.tsb_contatti, Me.Calcolatrice, Me.ToolStripSeparator5, Me.ToolStripButton1, Me.ToolStripSeparator6, _
            Me.tsb_verde, Me.tsb_rosso, Me.tsb_blu, Me.tsb_giallo, Me.tsb_bianco})
        Me.ToolStrip1.Dock = DockStyle.None
        Me.ToolStrip1.Stretch = True

        'menu contestuale del disegno
        Me.OttimizzaToolStripMenuItem = New ToolStripMenuItem("Ottimizza vista")
        Me.ZoomFinestraToolStripMenuItem = New ToolStripMenuItem("Zoom finestra")
        Me.ProprietàStratoToolStripMenuItem = New ToolStripMenuItem("Proprietà strato...")
        Me.ModificaStratigrafiaToolStripMenuItem = New ToolStripMenuItem("Modifica stratigrafia...")
        Me.EliminaStratoToolStripMenuItem = New ToolStripMenuItem("Elimina strato")
        Me.AggiungiFaldaToolStripMenuItem = New ToolStripMenuItem("Aggiungi falda...")
        Me.CancellaValoriPressioniToolStripMenuItem = New ToolStripMenuItem("Cancella valori")
        Me.NascondiDatiProvaToolStripMenuItem = New ToolStripMenuItem("Nascondi dati prova")
        Me.ContextMenuStrip1.Items.AddRange(New ToolStripItem() {Me.OttimizzaToolStripMenuItem, Me.ZoomFinestraToolStripMenuItem, _
            New ToolStripSeparator(), Me.ProprietàStratoToolStripMenuItem, Me.ModificaStratigrafiaToolStripMenuItem, _
            Me.EliminaStratoToolStripMenuItem, Me.AggiungiFaldaToolStripMenuItem, New ToolStripSeparator(), _
            Me.CancellaValoriPressioniToolStripMenuItem, Me.NascondiDatiProvaToolStripMenuItem})

        'disegno
        Me.m_minicad.Dock = DockStyle.Fill
        Me.m_minicad.BackColor = Color.White
        Me.m_minicad.ContextMenuStrip = Me.ContextMenuStrip1

        'barra di stato
        Me.ToolStripStatusLabel1.Spring = True
        Me.ToolStripStatusLabel1.TextAlign = ContentAlignment.MiddleLeft
        Me.sb_pan1.AutoSize = False
        Me.sb_pan1.Width = 260
        Me.sb_pan2.AutoSize = False
        Me.sb_pan2.Width = 220
        Me.StatusStrip1.Items.AddRange(New ToolStripItem() {Me.ToolStripStatusLabel1, Me.sb_pan1, Me.sb_pan2})
        Me.StatusStrip1.Dock = DockStyle.None

        Me.ToolStripContainer1.Dock = DockStyle.Fill
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.MenuStrip1)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.ToolStrip1)
        Me.ToolStripContainer1.BottomToolStripPanel.Controls.Add(Me.StatusStrip1)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.m_minicad)

        Me.MainMenuStrip = Me.MenuStrip1
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.ClientSize = New Size(1100, 720)
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "IS GeoStrati"
    End Sub

    ''' <summary>
    ''' This runs once, before the window is first shown. The title, the demo item and the check
    ''' mark are taken from the global state and then drawn.
    ''' </summary>
    Private Sub Principale_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = g_dp.IntestazioneProgramma()
        ' The demo item appears in the ? menu only when g_dp.DemoAttiva is True. Otherwise it
        ' stays hidden.
        VersioneDEMOToolStripMenuItem.Visible = g_dp.DemoAttiva
        ' The check mark is the inverse of gs_dati_vis: checked means the test data are hidden.
        ' NascondiDatiProva and ApriToolStripMenuItem_Click keep the same inversion.
        NascondiDatiProvaToolStripMenuItem.Checked = Not gs_dati_vis
        ' True fits the view to the drawing, because there is no user zoom to keep yet.
        CadDisegnaTutto(True)
    End Sub

    ''' <summary>
    ''' Closing asks to save the changed data; cancelling that question keeps the window open.
    ''' </summary>
    Private Sub Principale_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' The flag is forced to True before every call, so ProgEsciFile treats the data as changed
        ' whatever was edited. NuovoToolStripMenuItem_Click and ApriToolStripMenuItem_Click do the
        ' same.
        g_dp.DatiModificati = True
        ' The return value goes straight into e.Cancel. True stops the close, False lets the form
        ' close.
        e.Cancel = g_dp.ProgEsciFile(SaveFileDialog1, AddressOf FileSalva, True, True)
    End Sub

#End Region

#Region "Disegno"

    ''' <summary>
    ''' Draws the whole profile again: layers, water tables, pressure diagram and test data, at the
    ''' scale chosen in the drawing options. With ottim the view is fitted to the drawing;
    ''' otherwise the user's zoom stays.
    ''' </summary>
    Public Sub CadDisegnaTutto(ByVal ottim As Boolean)
        ' Scala enum order, from 1:1000 to 1:10; the drawing is in metres, so 1:100 is 0.1 m per
        ' millimetre of sheet.
        Dim den() As Double = {1000, 500, 200, 100, 50, 20, 10}
        ' Drawing is suspended while the levels are emptied and rebuilt, so the control does not
        ' repaint a half-built profile. It is released at the end.
        m_minicad.CadSospendiDisegno = True
        ' This empties levels and styles, so CadCreaLayer must run after it and before
        ' DisegnaTutto draws into the layers.
        m_minicad.CadSvuotaLivelliEStili()
        ' Only indexes 0 to 6 of den are valid. Any other value skips CadImpostaScala. For
        ' example, index 0 gives 1000 / 1000 = 1.0 and index 6 gives 10 / 1000 = 0.01.
        If gs_scala_strat >= 0 And gs_scala_strat < den.Length Then
            m_minicad.CadImpostaScala(den(gs_scala_strat) / 1000.0, 0, 0)
        End If
        ' The layers are created before anything is drawn, since DisegnaTutto needs them to exist.
        CadCreaLayer(m_minicad)
        ' The whole profile is drawn on this window's control: layers, water tables, pressure
        ' diagram and test data.
        DisegnaTutto(m_minicad, False)
        ' The fit comes after the drawing, so the extents include everything just drawn. With
        ' ottim False the current zoom is kept.
        If ottim Then m_minicad.CadVistaOttimizza(2)
        ' Releasing the suspension lets the control show the rebuilt profile at once.
        m_minicad.CadSospendiDisegno = False
    End Sub

    ''' <summary>
    ''' Highlights the layer gs_indstr_clic in the drawing, or only clears the highlight when canc
    ''' is True.
    ''' </summary>
    Public Sub CadEvidenzia(ByVal canc As Boolean)
        ' The highlight change is suspended as well, so the old and new highlight appear in one
        ' repaint.
        m_minicad.CadSospendiDisegno = True
        EvidenziaStrato(m_minicad, gs_indstr_clic, canc)
        m_minicad.CadSospendiDisegno = False
    End Sub

    ''' <summary>
    ''' A click picks what lies under the pointer: a layer becomes the current one
    ''' (gs_indstr_clic) and is highlighted; a pressure curve writes its value at that depth; the
    ''' test readings write their value. In window zoom the two clicks give the corners.
    ''' </summary>
    Private Sub m_minicad_PriraLorMouseClick(ByVal sender As Object, ByVal e As MideVan.CtrMiniCad.PriraLorMouseEventArgs) Handles m_minicad.PriraLorMouseClick
        ' Only the left button picks or zooms. The right button is left to the ContextMenuStrip
        ' assigned to m_minicad.
        If e.Button <> MouseButtons.Left Then Exit Sub
        ' In window-zoom mode the click is a corner, not a pick. The points collect in f_pun,
        ' which ZoomFinestraToolStripMenuItem_Click resets.
        If f_funatt = NumeroFunzione.ZoomFinestra Then
            f_pun.Aggiungi(e.PuntoReale)
            ' After the first corner Numero is 1, so the status bar asks for the second corner.
            ' The second click reaches the Else branch.
            If f_pun.Numero < 2 Then
                sb_pan1.Text = "Zoom finestra: secondo angolo"
            Else
                ' The two real-world points stored in f_pun give the window that is shown.
                m_minicad.CadVistaFinestra(f_pun(0).x, f_pun(0).y, f_pun(1).x, f_pun(1).y)
                ' The mode returns to Nessuna, so the next click picks objects again.
                f_funatt = NumeroFunzione.Nessuna
                sb_pan1.Text = String.Empty
            End If
            ' This leaves before the pick code, so a zoom corner never selects a layer or writes a
            ' value.
            Exit Sub
        End If
        Dim nome As String = String.Empty, info As String = String.Empty, v As String = String.Empty
        ' If nothing is found under the pointer, the method returns before drawing is suspended.
        ' The suspension and its release below therefore always pair up.
        If Not m_minicad.CadRicercaInfo(e.PuntoMouse.X, e.PuntoMouse.Y, 4, nome, info) Then Exit Sub
        m_minicad.CadSospendiDisegno = True
        ' The info text holds key=value pairs. The "strato" key is tested first, so an object
        ' tagged with a layer never reaches the "tipo" cases.
        If MideVan03.FunzioniBanali.EstraiStringaDaTesto(info, "strato", v, "=") Then
            ' The value must be integer text. CInt throws on anything else. The layer becomes the
            ' current one for the context-menu actions.
            gs_indstr_clic = CInt(v)
            EvidenziaStrato(m_minicad, gs_indstr_clic, False)
        ElseIf MideVan03.FunzioniBanali.EstraiStringaDaTesto(info, "tipo", v, "=") Then
            ' A "tipo" value not listed here falls through and writes nothing.
            Select Case v
                ' The three flags choose one pressure curve each: neutral pressure here, total
                ' stress next, effective stress after.
                Case "pneutra" : ScriviPressione(m_minicad, e.PuntoReale, True, False, False)
                Case "tenstot" : ScriviPressione(m_minicad, e.PuntoReale, False, True, False)
                Case "tenseff" : ScriviPressione(m_minicad, e.PuntoReale, False, False, True)
                Case "qc" : ScriviValoreQc(m_minicad, e.PuntoReale)
                Case "dp" : ScriviValoreNdp(m_minicad, e.PuntoReale)
                ' Unlike qc and dp, the S.P.T. value and its depth are read from the object's tag
                ' rather than from the clicked point.
                Case "spt"
                    Dim nspt As String = String.Empty, zspt As String = String.Empty
                    ' Both "valore" and "quota" must be present with numeric text. CDbl is applied
                    ' to them whatever the extraction returned, and uses the current culture.
                    MideVan03.FunzioniBanali.EstraiStringaDaTesto(info, "valore", nspt, "=")
                    MideVan03.FunzioniBanali.EstraiStringaDaTesto(info, "quota", zspt, "=")
                    ScriviValoreNspt(m_minicad, e.PuntoReale, CDbl(nspt), CDbl(zspt))
            End Select
        End If
        m_minicad.CadSospendiDisegno = False
    End Sub

    Private Sub m_minicad_PriraLorMouseMove(ByVal sender As Object, ByVal e As MideVan.CtrMiniCad.PriraLorMouseEventArgs) Handles m_minicad.PriraLorMouseMove
        ' The status bar shows real-world coordinates with two decimals. The vertical axis is
        ' labelled z.
        sb_pan2.Text = String.Format("x = {0:N2}   z = {1:N2}", e.PuntoReale.x, e.PuntoReale.y)
    End Sub

    Private Sub OttimizzaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OttimizzaToolStripMenuItem.Click
        ' This gives the same fit as CadDisegnaTutto(True) but without redrawing anything.
        m_minicad.CadVistaOttimizza(2)
    End Sub

    Private Sub ZoomFinestraToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ZoomFinestraToolStripMenuItem.Click
        ' This enters window-zoom mode. The next two left clicks are taken as corners in
        ' m_minicad_PriraLorMouseClick.
        f_funatt = NumeroFunzione.ZoomFinestra
        ' A fresh point set drops the corners of any zoom that was left unfinished.
        f_pun = New MideVan.G2dInsPunti()
        sb_pan1.Text = "Zoom finestra: primo angolo"
    End Sub

    Private Sub ProprietàStratoToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ProprietàStratoToolStripMenuItem.Click
        ' The form is non-modal, so the drawing stays usable. It receives this window through
        ' FormPrincipale, and no redraw follows here.
        Dim f As New Propr_strato With {.FormPrincipale = Me}
        f.Show(Me)
    End Sub

    Private Sub EliminaStratoToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles EliminaStratoToolStripMenuItem.Click
        ' The layer removed is the one last clicked or highlighted, held in gs_indstr_clic.
        Module1.EliminaStrato(gs_indstr_clic)
        ' The current index goes back to 0 after the deletion, and the profile is redrawn and
        ' fitted.
        gs_indstr_clic = 0
        CadDisegnaTutto(True)
    End Sub

    ''' <summary>
    ''' Clears the values written by clicks on the drawing.
    ''' </summary>
    Private Sub CancellaValoriPressioniToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CancellaValoriPressioniToolStripMenuItem.Click
        ' Both value levels are emptied under one suspension, so the drawing repaints once.
        m_minicad.CadSospendiDisegno = True
        ' Each CadSvuotaLivelloAttivo empties only the level just activated, so the Attiva call
        ' must come first. The other levels keep the profile.
        m_minicad.CadLivelli.Attiva("ValPressioni")
        m_minicad.CadSvuotaLivelloAttivo()
        m_minicad.CadLivelli.Attiva("ValDatiProva")
        m_minicad.CadSvuotaLivelloAttivo()
        m_minicad.CadSospendiDisegno = False
    End Sub

    Private Sub NascondiDatiProvaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles NascondiDatiProvaToolStripMenuItem.Click
        ' This toggles visibility and keeps the check mark inverted, as in Principale_Load.
        gs_dati_vis = Not gs_dati_vis
        NascondiDatiProvaToolStripMenuItem.Checked = Not gs_dati_vis
        ' False keeps the user's zoom, since only the test data appear or disappear.
        CadDisegnaTutto(False)
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton1.Click
        ' The options dialog is modal. The redraw below runs however it was closed, and fits the
        ' view because the scale may have changed.
        Dim f As New opz_disegno
        f.ShowDialog(Me)
        CadDisegnaTutto(True)
    End Sub

    Private Sub tsb_colore_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsb_verde.Click, tsb_rosso.Click, tsb_blu.Click, tsb_giallo.Click, tsb_bianco.Click
        ' The clicked button's own BackColor becomes the drawing background. A new colour needs
        ' only a new button added to the Handles list.
        m_minicad.BackColor = CType(sender, ToolStripButton).BackColor
    End Sub

    ''' <summary>
    ''' Print preview of the drawing, with its page setup and print buttons.
    ''' </summary>
    Private Sub tsb_stampa_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsb_stampa.Click
        ' Using disposes the preview window when ShowDialog returns.
        Using f As New Form With {.Text = "Stampa disegno", .Size = New Size(800, 600), .StartPosition = FormStartPosition.CenterParent}
            Dim st As New MideVan.CtrMiniCadStampa With {.Dock = DockStyle.Fill}
            f.Controls.Add(st)
            ' The print control is given m_minicad, so it previews the drawing as it stands.
            st.CadCollega(m_minicad)
            f.ShowDialog(Me)
        End Using
    End Sub

#End Region

#Region "File"

    ''' <summary>
    ''' Offers to save the changed data, then starts again from the example data.
    ''' </summary>
    Private Sub NuovoToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles NuovoToolStripMenuItem.Click, tsb_nuovo.Click
        ' As on closing, the flag is forced so that the save question is always offered.
        g_dp.DatiModificati = True
        ' True from ProgEsciFile means the question was cancelled, so the current project stays
        ' untouched.
        If g_dp.ProgEsciFile(SaveFileDialog1, AddressOf FileSalva, True, True) Then Exit Sub
        GeneraDatiEsempio()
        ' The new project takes the name for new files, so a later save is not made under the old
        ' file's name.
        g_dp.NomeFile = g_dp.NomeNuovoFile
        ' The flag is cleared after the example data are built, so a fresh project does not count
        ' as changed.
        g_dp.DatiModificati = False
        CadDisegnaTutto(True)
        ' The title is updated after the rename, so it shows the new name.
        Me.Text = g_dp.IntestazioneProgramma()
    End Sub

    Private Sub ApriToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ApriToolStripMenuItem.Click, tsb_apri.Click
        ' This flag is also forced before opening, for the same reason as in
        ' NuovoToolStripMenuItem_Click.
        g_dp.DatiModificati = True
        ' This branch runs only when ProgApriFile reports True. The title, the check mark and the
        ' drawing are then refreshed from the loaded state.
        If g_dp.ProgApriFile(OpenFileDialog1, SaveFileDialog1, AddressOf FileApri, AddressOf FileSalva, True, True) Then
            Me.Text = g_dp.IntestazioneProgramma()
            ' The check mark is set again from gs_dati_vis, so it matches the value after loading.
            NascondiDatiProvaToolStripMenuItem.Checked = Not gs_dati_vis
            CadDisegnaTutto(True)
        End If
    End Sub

    Private Sub SalvaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SalvaToolStripMenuItem.Click, tsb_salva.Click
        ' The title changes only when the save reports success, since the file name may have
        ' changed.
        If g_dp.ProgSalvaFile(SaveFileDialog1, AddressOf FileSalva, True) Then Me.Text = g_dp.IntestazioneProgramma()
    End Sub

    Private Sub SalvaConNomeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SalvaConNomeToolStripMenuItem.Click
        ' Same as Salva: the title is refreshed only on success, when a new name may have been
        ' chosen.
        If g_dp.ProgSalvaFileConNome(SaveFileDialog1, AddressOf FileSalva, True) Then Me.Text = g_dp.IntestazioneProgramma()
    End Sub

    ''' <summary>
    ''' Writes the report of the current test (CreaRelazioneSpt, CreaRelazioneCpt or
    ''' CreaRelazioneDp) as an HTML page, with its pictures beside it, and opens it.
    ''' </summary>
    Private Sub CreaRelazioneToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CreaRelazioneToolStripMenuItem.Click, tsb_crearelazione.Click
        ' A value of zero or less in gs_numris is taken as no results, and no dialog opens.
        If gs_numris <= 0 Then
            MessageBox.Show("Calcoli non eseguiti: eseguire prima l'elaborazione.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' The shared SaveFileDialog1 is set up for the report here. For example, a project named
        ' prova1.dat proposes prova1.htm.
        SaveFileDialog1.Filter = "Relazione (*.htm)|*.htm|Tutti i file (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.DefaultExt = "htm"
        SaveFileDialog1.FileName = IO.Path.GetFileNameWithoutExtension(g_dp.NomeFile) & ".htm"
        If SaveFileDialog1.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        Dim nf As String = SaveFileDialog1.FileName
        Try
            ' Writing and opening are caught apart. A write failure stops here with an error,
            ' while an opening failure only warns, since the file already exists.
            CreaRelazione(nf)
        Catch ex As Exception
            MessageBox.Show("Impossibile scrivere la relazione: " & ex.Message, g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        Try
            ' The written page is opened with Process.Start on the file's path.
            Process.Start(nf)
        Catch ex As Exception
            MessageBox.Show("Impossibile aprire la relazione: " & ex.Message, g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the report of the current test in the HTML file nf.
    ''' </summary>
    Friend Sub CreaRelazione(ByVal nf As String)
        ' The RelazioneHTML is built before the test is checked. A gs_punpro outside the three
        ' cases gets no test-specific report.
        Dim scr As New RelazioneHTML(nf)
        Select Case gs_punpro
            Case TipoProva.spt : CreaRelazioneSpt(scr)
            Case TipoProva.cpt : CreaRelazioneCpt(scr)
            Case TipoProva.dp : CreaRelazioneDp(scr)
        End Select
    End Sub

    Private Sub ChiudiToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ChiudiToolStripMenuItem.Click
        ' Close raises FormClosing, so the save question in Principale_FormClosing also applies
        ' here.
        Me.Close()
    End Sub

#End Region

#Region "Dati"

    Private Sub DatiSondaggioToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DatiSondaggioToolStripMenuItem.Click, tsb_datigen.Click
        ' The general data dialog is modal and, unlike the other data dialogs, is not followed by
        ' a redraw.
        Dim f As New DatiGenerali
        f.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' The stratigraphy stays open beside the drawing, which it redraws while it is edited; only
    ''' one is open at a time.
    ''' </summary>
    Private Sub StratigrafiaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles StratigrafiaToolStripMenuItem.Click, tsb_stratigrafia.Click, ModificaStratigrafiaToolStripMenuItem.Click
        ' One instance is kept in of_stratigrafia and reused. It is created and made an owned form
        ' of this window only the first time.
        If of_stratigrafia Is Nothing Then
            of_stratigrafia = New stratigrafia_new With {.FormPrincipale = Me}
            Me.AddOwnedForm(of_stratigrafia)
        End If
        ' Show followed by Activate brings an already open stratigraphy to the front. It is
        ' reached from the menu, the toolbar, the context menu and ApriClassificazione.
        of_stratigrafia.Show()
        of_stratigrafia.Activate()
    End Sub

    Private Sub SceltaProvaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SceltaProvaToolStripMenuItem.Click, tsb_sceltaprova.Click
        ' After a new test is chosen, the profile is redrawn and fitted, since the readings shown
        ' change.
        Dim f As New SceltaProva
        f.ShowDialog(Me)
        CadDisegnaTutto(True)
    End Sub

    ''' <summary>
    ''' Opens the readings of the current test: SPT blow counts, CPT qc and fs (with the pore
    ''' pressures for the piezocone), DP blow counts (with the torque Uc for the DPL and DPH,
    ''' which do not convert to Nspt).
    ''' </summary>
    Private Sub DatiProvaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DatiProvaToolStripMenuItem.Click, tsb_datiprova.Click
        ' f stays Nothing when gs_punpro matches none of the three tests. The check below then
        ' skips the dialog and the redraw.
        Dim f As Form = Nothing
        Select Case gs_punpro
            Case TipoProva.spt
                f = New SPTdati2
            Case TipoProva.cpt
                ' The piezocone gets the form with pore pressures. Every other C.P.T. instrument
                ' gets CPTdati2.
                If gs_punstru = TipoPenetrometroCPT.piezoc Then f = New CPTdati_u Else f = New CPTdati2
            Case TipoProva.dp
                ' DPL and DPH use DPdati3. Every other D.P. type uses DPdati2_bis.
                If gs_pundp = TipoDP.dpl Or gs_pundp = TipoDP.dph Then f = New DPdati3 Else f = New DPdati2_bis
        End Select
        If f Is Nothing Then Exit Sub
        f.ShowDialog(Me)
        CadDisegnaTutto(True)
    End Sub

    Private Sub FaldaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FaldaToolStripMenuItem.Click, tsb_falda.Click, AggiungiFaldaToolStripMenuItem.Click
        ' The same water-table dialog serves the menu, the toolbar and the context menu's Aggiungi
        ' falda. The profile is redrawn afterwards.
        Dim f As New Falda_new
        f.ShowDialog(Me)
        CadDisegnaTutto(True)
    End Sub

#End Region

#Region "Interpretazioni"

    Private Sub tsb_modello_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsb_modello.Click
        ' Model sheet of the current test. Any other gs_punpro does nothing.
        Select Case gs_punpro
            Case TipoProva.spt : SPTToolStripMenuItem_Click(sender, e)
            Case TipoProva.cpt : CPTToolStripMenuItem_Click(sender, e)
            Case TipoProva.dp : DPToolStripMenuItem_Click(sender, e)
        End Select
    End Sub

    ''' <summary>
    ''' Stratigraphy and readings of the test on one sheet; the DP model sheet shows the same.
    ''' </summary>
    Private Sub tsb_graficoprova_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsb_graficoprova.Click
        Select Case gs_punpro
            Case TipoProva.spt
                Dim f As New ModelloSPT2
                f.ShowDialog(Me)
            Case TipoProva.cpt
                Dim f As New ModelloCPT2
                f.ShowDialog(Me)
            Case TipoProva.dp
                ' For D.P. the test graph is the same sheet as the model, so the model handler is
                ' reused.
                DPToolStripMenuItem_Click(sender, e)
        End Select
    End Sub

    Private Sub tsb_grafica_ButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles tsb_grafica.ButtonClick
        ' The button part only opens its own drop-down, so the split button behaves as a plain
        ' drop-down.
        tsb_grafica.ShowDropDown()
    End Sub

    Private Sub tsb_classificazcpt_ButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles tsb_classificazcpt.ButtonClick
        ' Same as tsb_grafica: the button part opens the list of classifications.
        tsb_classificazcpt.ShowDropDown()
    End Sub

    ' The split button's charts pick the form of the current test, as the menu items do.
    Private Sub dd_dr_Click(ByVal sender As Object, ByVal e As EventArgs) Handles dd_dr.Click
        Select Case gs_punpro
            Case TipoProva.spt : DensitàRelativaToolStripMenuItem_Click(sender, e)
            Case TipoProva.cpt : DensitàRelativaToolStripMenuItem1_Click(sender, e)
            Case TipoProva.dp : DensitàRelativaToolStripMenuItem2_Click(sender, e)
        End Select
    End Sub

    ''' <summary>
    ''' The C.P.T. friction angle; S.P.T. and D.P. have three charts, under dd_fi_spt.
    ''' </summary>
    Private Sub dd_fi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles dd_fi.Click
        ' Only C.P.T. has a single friction-angle chart. Every other test is sent to the three
        ' charts under dd_fi_spt.
        If gs_punpro = TipoProva.cpt Then
            AngoloDiAttritoToolStripMenuItem1_Click(sender, e)
        Else
            MessageBox.Show("Scegliere il grafico in ""Angolo di attrito S.P.T.""", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub dd_fi_1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles dd_fi_1.Click
        ' D.P. uses the handlers with suffix 1. Any other test, C.P.T. included, goes to the
        ' S.P.T. handler.
        If gs_punpro = TipoProva.dp Then AngoloDiAttrito1ToolStripMenuItem1_Click(sender, e) Else AngoloDiAttrito1ToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub dd_fi_2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles dd_fi_2.Click
        If gs_punpro = TipoProva.dp Then AngoloDiAttrito2ToolStripMenuItem1_Click(sender, e) Else AngoloDiAttrito2ToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub dd_fi_1e2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles dd_fi_1e2.Click
        If gs_punpro = TipoProva.dp Then AngoloDiAttrito1E2ToolStripMenuItem1_Click(sender, e) Else AngoloDiAttrito1E2ToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub dd_e_Click(ByVal sender As Object, ByVal e As EventArgs) Handles dd_e.Click
        Select Case gs_punpro
            Case TipoProva.spt : ModuloElasticoToolStripMenuItem_Click(sender, e)
            Case TipoProva.cpt : ModuloElasticoToolStripMenuItem1_Click(sender, e)
            Case TipoProva.dp : ModuloElasticoToolStripMenuItem2_Click(sender, e)
        End Select
    End Sub

    Private Sub dd_eu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles dd_eu.Click
        ' Two-way choice: D.P. uses its own chart, and every other test the S.P.T. one. dd_Cu,
        ' dd_m_ed and dd_vs follow the same rule.
        If gs_punpro = TipoProva.dp Then ModElasNonDrenatoToolStripMenuItem_Click(sender, e) Else ModuloElasNonDrenToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub dd_g_Click(ByVal sender As Object, ByVal e As EventArgs) Handles dd_g.Click
        Select Case gs_punpro
            Case TipoProva.spt : ModuloDiTaglioToolStripMenuItem_Click(sender, e)
            Case TipoProva.cpt : ModuloDiTaglioToolStripMenuItem1_Click(sender, e)
            Case TipoProva.dp : ModuloDiTaglioToolStripMenuItem2_Click(sender, e)
        End Select
    End Sub

    Private Sub dd_Cu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles dd_Cu.Click
        If gs_punpro = TipoProva.dp Then CoesioneNonDrenataToolStripMenuItem1_Click(sender, e) Else CoesioneNonDrenataToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub dd_su_Click(ByVal sender As Object, ByVal e As EventArgs) Handles dd_su.Click
        ' This is a C.P.T. chart, called whatever the current test is. dd_m, dd_ocr and dd_k0 do
        ' the same.
        ResistenzaNonDrenataToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub dd_m_ed_Click(ByVal sender As Object, ByVal e As EventArgs) Handles dd_m_ed.Click
        If gs_punpro = TipoProva.dp Then ModuloDiDefEdometricoToolStripMenuItem1_Click(sender, e) Else ModuloDiDefEdometricoToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub dd_m_Click(ByVal sender As Object, ByVal e As EventArgs) Handles dd_m.Click
        ModuloConfinatoToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub dd_ocr_Click(ByVal sender As Object, ByVal e As EventArgs) Handles dd_ocr.Click
        OCRToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub dd_k0_Click(ByVal sender As Object, ByVal e As EventArgs) Handles dd_k0.Click
        CoeffSpintaARiposoToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub dd_liq_Click(ByVal sender As Object, ByVal e As EventArgs) Handles dd_liq.Click
        ' Liquefaction exists only under S.P.T. and is called whatever the current test is.
        LiquefazioneToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub dd_vs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles dd_vs.Click
        If gs_punpro = TipoProva.dp Then VelocitàOndeDiTaglioToolStripMenuItem1_Click(sender, e) Else VelocitàOndeDiTaglioToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub dd_riep_Click(ByVal sender As Object, ByVal e As EventArgs) Handles dd_riep.Click
        Select Case gs_punpro
            Case TipoProva.spt : RiepilogoToolStripMenuItem_Click(sender, e)
            Case TipoProva.cpt : RiepilogoToolStripMenuItem1_Click(sender, e)
            Case TipoProva.dp : RiepilogoToolStripMenuItem2_Click(sender, e)
        End Select
    End Sub

#End Region

#Region "Classificazione C.P.T."

    ''' <summary>
    ''' Opens a classification chart of the C.P.T. readings. When it is confirmed with the
    ''' creation of the stratigraphy (gs_classif), the stratigraphy opens and builds the layers
    ''' from the classification.
    ''' </summary>
    Private Sub ApriClassificazione(ByVal f As Form)
        ' The chart form is created by the caller, so it is disposed here when it is refused and
        ' never shown.
        If gs_punpro <> TipoProva.cpt Then
            MessageBox.Show("Calcoli non eseguiti per la prova C.P.T.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            f.Dispose()
            Exit Sub
        End If
        ' gs_classif is read after ShowDialog returns, so a value set while the chart was open
        ' counts. Both conditions are evaluated.
        If f.ShowDialog(Me) = DialogResult.OK And gs_classif Then
            ' This opens or reuses the stratigraphy window, which builds the layers. The sender
            ' and arguments passed are not used by that handler.
            StratigrafiaToolStripMenuItem_Click(Me, EventArgs.Empty)
        End If
    End Sub

    Private Sub BegemannToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BegemannToolStripMenuItem.Click, BToolStripMenuItem.Click
        ' Each classification is reached from both the menu and the toolbar drop-down. The chart
        ' form is created here, and ApriClassificazione shows or disposes it.
        ApriClassificazione(New CPTbegemann)
    End Sub

    Private Sub SchmertmannToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SchmertmannToolStripMenuItem.Click, SchmertmannToolStripMenuItem1.Click
        ApriClassificazione(New CPTschmert)
    End Sub

    Private Sub DouglasEOlsenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DouglasEOlsenToolStripMenuItem.Click, DouglasEOlsenToolStripMenuItem1.Click
        ApriClassificazione(New CPTdouglas)
    End Sub

    Private Sub Robertson86ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RoToolStripMenuItem.Click, Robertson86ToolStripMenuItem.Click
        ApriClassificazione(New CPTrob86)
    End Sub

    Private Sub Robertson90ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Robertson90ToolStripMenuItem.Click, Robertson90ToolStripMenuItem1.Click
        ApriClassificazione(New CPTrob90)
    End Sub

    Private Sub ClassificazioneContinuaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ClassificazioneContinuaToolStripMenuItem.Click, ClassificazioneToolStripMenuItem.Click
        ApriClassificazione(New CPTclassificazione)
    End Sub

    ''' <summary>
    ''' Pore pressures u1, u2, u3 of the piezocone.
    ''' </summary>
    Private Sub PreToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PreToolStripMenuItem.Click, tsb_presintcptu.Click
        ' The piezocone graph needs both a C.P.T. test and the piezocone instrument. Otherwise
        ' only a warning is shown.
        If gs_punpro = TipoProva.cpt And gs_punstru = TipoPenetrometroCPT.piezoc Then
            Dim f As New GraficoCPTu
            f.ShowDialog(Me)
        Else
            MessageBox.Show("Parametro disponibile solo per il piezocono", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

#End Region

#Region "Aiuto"

    Private Sub ManualeUntenteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ManualeUntenteToolStripMenuItem.Click, tsb_manuale.Click
        ' Opening the manual is left to g_dp.
        g_dp.ApriManualePDF()
    End Sub

    Private Sub ContattiToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ContattiToolStripMenuItem.Click, tsb_contatti.Click
        g_dp.ApriInformazioni("Interpretazione delle prove penetrometriche S.P.T., C.P.T. e D.P.", Me)
    End Sub

    Private Sub InvioFilePerAssistenzaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles InvioFilePerAssistenzaToolStripMenuItem.Click
        ' It receives the save dialog and FileSalva, as the file routines do.
        g_dp.ApriInvioEMailPerAssistenza(Me, SaveFileDialog1, AddressOf FileSalva)
    End Sub

    Private Sub CalcolatriceToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CalcolatriceToolStripMenuItem.Click, Calcolatrice.Click
        ' The calculator opens from the menu item and the toolbar button alike.
        MideVan.App.AvviaCalcolatrice()
    End Sub

    ''' <summary>
    ''' Shown only in the demo version: what it leaves out.
    ''' </summary>
    Private Sub VersioneDEMOToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles VersioneDEMOToolStripMenuItem.Click
        ' The text is shown through the same g_dp.ApriInformazioni used for Contatti.
        g_dp.ApriInformazioni("Versione dimostrativa: lavora sui dati di esempio, senza aggiungere strati né il logo; " & _
                              "grafici e relazioni riportano la scritta ""Versione DEMO"".", Me)
    End Sub

#End Region

End Class
