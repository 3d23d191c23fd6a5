' Connects the CAD window's menus, context menu and toolbar to a drawing control (c_cad) and a
' command queue (c_cmd_coda), and copies the drawing's state back into side-panel controls. Most
' click handlers create a command object bound to this form and pass it to the queue with Avvia.
' Handlers that run as a drop-down or context menu opens enable items from the selection count,
' whether the drawing is empty, or the clipboard checks. Queue events come back here: after each
' executed command the view and selection panels are refreshed, and once the queue is empty
' snapping is switched off. ImpostaCadTrappola pushes the snapping panel into the drawing, while
' CtrlAggiornaTrappola reads the drawing back into the panel; m_eventoff is raised while controls
' are written from code, and handlers that test it do nothing meanwhile.
Imports MideVan
Imports MideVan.Cad
Imports MideVan.UMis
Imports MideVan.UMisConvenzioni

Partial Public Class CadForm
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Designer controls are built first, since every handler below reads or writes them.
  ''' </summary>
  Public Sub New()
    InitializeComponent()
    ' Handlers that test this flag respond to the user only while it is False, so it is cleared
    ' explicitly once the controls exist.
    m_eventoff = False
  End Sub

#Region " METODI "

  ''' <summary>
  ''' Brings all four side panels in line with the drawing, in this order: view figures, selection
  ''' count, snapping settings, then styles and layers. Each called method raises and clears
  ''' m_eventoff itself, so the flag is False on return whatever it was before the call.
  ''' </summary>
  Private Sub CtrlInizializza()

    ' Inizializzo il controllo di vista
    CtrlAggiornaVista()

    ' Inizializzo il controllo di selezione
    CtrlAggiornaSelezione()

    ' Inizializzo il controllo di trappola
    CtrlAggiornaTrappola()

    ' Inizializzo il controllo di stili e livelli
    CtrlAggiornaStiliLivelli()

  End Sub

  '''********************************************************************************
  ''' <summary>Aggiorna il controllo di stili e livelli.</summary>
  '''********************************************************************************
  Friend Sub CtrlAggiornaStiliLivelli()

    ' Disabilito gli eventi di modifica
    m_eventoff = True

    ' Collego i controllo alle tabelle del disegno
    c_cad_liv.CadCollega(c_cad.CadLivelli)
    ' Both lists are linked while m_eventoff is raised, so handlers that test the flag ignore any
    ' change the linking causes. The flag is then set back to False rather than to its earlier
    ' value.
    c_cad_sti.CadCollega(c_cad.CadStili)

    ' Riabilito gli eventi di modifica
    m_eventoff = False

  End Sub

  '''********************************************************************************
  ''' <summary>Aggiorna il controllo di informazione della vista.</summary>
  '''********************************************************************************
  Private Sub CtrlAggiornaVista()

    ' Each figure is formatted with N2 under the current culture. Example: CadZoom 12.3456 gives
    ' 1234.56 percent, shown as "1,234.56" with an English culture or "1.234,56" with an Italian
    ' one.
    Dim stringa As String
    Dim limiti As G2dRett

    ' Disabilito gli eventi di modifica
    m_eventoff = True

    ' Aggiorno lo zoom
    stringa = String.Format("{0:N2}", c_cad.CadZoom * 100)
    ' The text is assigned only when it differs, so an unchanged box raises no TextChanged and is
    ' not redrawn.
    If (c_vista_zoom.Text <> stringa) Then c_vista_zoom.Text = stringa

    ' Aggiorno le dimensioni della vista
    limiti = c_cad.CadLimiti()
    ' Width and height come from the rectangle returned by CadLimiti and use the same two-decimal
    ' format and compare-before-write rule as the zoom.
    stringa = String.Format("{0:N2}", limiti.Base)
    If (c_vista_lar.Text <> stringa) Then c_vista_lar.Text = stringa
    stringa = String.Format("{0:N2}", limiti.Altezza)
    If (c_vista_alt.Text <> stringa) Then c_vista_alt.Text = stringa

    ' Aggiorno lo scala delle viste
    stringa = String.Format("{0:N2}", c_cad.CadScala)
    ' The scale is shown as a plain two-decimal number, not multiplied by 100 as the zoom is.
    If (c_vista_scala.Text <> stringa) Then c_vista_scala.Text = stringa

    ' Riabilito gli eventi di modifica
    m_eventoff = False

  End Sub

  '''********************************************************************************
  ''' <summary>Aggiorna il controllo di informazione della selezione.</summary>
  '''********************************************************************************
  Private Sub CtrlAggiornaSelezione()

    Dim stringa As String

    ' Disabilito gli eventi di modifica
    m_eventoff = True

    ' Aggiorno il numero di elementi selezionati
    stringa = c_cad.CadSelNumero.ToString
    ' The count is shown as a plain integer with no grouping. The same CadSelNumero value also
    ' decides which copy, operation and context-menu items are enabled further down.
    If (c_sel_num.Text <> stringa) Then c_sel_num.Text = stringa

    ' Riabilito gli eventi di modifica
    m_eventoff = False

  End Sub

  '''********************************************************************************
  ''' <summary>Aggiorna il controllo di informazione della trappola.</summary>
  '''********************************************************************************
  Private Sub CtrlAggiornaTrappola()

    ' Disabilito gli eventi di modifica
    m_eventoff = True

    ' Aggiorna stato attivazione dei tipi di trappola
    c_tra_att_nodi.Checked = c_cad.CadTrappolaTipoAttivo(CadTipoTrappola.NodoGeometria)
    c_tra_att_pmed.Checked = c_cad.CadTrappolaTipoAttivo(CadTipoTrappola.PuntoMedio)
    c_tra_att_vici.Checked = c_cad.CadTrappolaTipoAttivo(CadTipoTrappola.Vicino)
    c_tra_att_inte.Checked = c_cad.CadTrappolaTipoAttivo(CadTipoTrappola.Intersezione)
    c_tra_att_perp.Checked = c_cad.CadTrappolaTipoAttivo(CadTipoTrappola.Perpendenicolare)
    c_tra_att_gri.Checked = c_cad.CadTrappolaTipoAttivo(CadTipoTrappola.Griglia)

    ' Aggiorna i dati della griglia di trappola
    c_tra_gri_x0.Text = c_cad.CadTrappolaGrigliaOrigine.x.ToString
    c_tra_gri_y0.Text = c_cad.CadTrappolaGrigliaOrigine.y.ToString
    ' The grid origin and steps are written with default ToString under the current culture.
    ' ImpostaCadTrappola parses them with Double.Parse under that same culture, so the texts read
    ' back as the same numbers.
    c_tra_gri_dx.Text = c_cad.CadTrappolaGrigliaPassoX.ToString
    c_tra_gri_dy.Text = c_cad.CadTrappolaGrigliaPassoY.ToString

    ' Aggiorna dati della trappola angolare
    c_tra_att_orto.Checked = c_cad.CadTrappolaTipoAttivo(CadTipoTrappola.Angolare)

    ' Aggiorna dati della modalità di trappola dinamica
    c_tra_att_din.Checked = c_cad.CadTrappolaDinamica

    ' Aggiorna lo stato generale dei controlli
    c_tra_att_nodi.Enabled = c_tra_attiva.Checked
    ' Enabled states are set only after all the Checked values above, because the grid fields
    ' below read c_tra_att_gri.Checked just written. Every option depends on the master
    ' c_tra_attiva checkbox, which this method reads but never sets from the drawing.
    c_tra_att_pmed.Enabled = c_tra_attiva.Checked
    c_tra_att_vici.Enabled = c_tra_attiva.Checked
    c_tra_att_inte.Enabled = c_tra_attiva.Checked
    c_tra_att_perp.Enabled = c_tra_attiva.Checked
    c_tra_att_gri.Enabled = c_tra_attiva.Checked
    ' The grid fields need both the master switch and the grid option. For example, master on with
    ' grid off leaves all four boxes disabled, and the grid values are still shown.
    c_tra_gri_x0.Enabled = c_tra_attiva.Checked And c_tra_att_gri.Checked
    c_tra_gri_y0.Enabled = c_tra_attiva.Checked And c_tra_att_gri.Checked
    c_tra_gri_dx.Enabled = c_tra_attiva.Checked And c_tra_att_gri.Checked
    c_tra_gri_dy.Enabled = c_tra_attiva.Checked And c_tra_att_gri.Checked
    c_tra_att_orto.Enabled = c_tra_attiva.Checked
    c_tra_att_din.Enabled = c_tra_attiva.Checked

    ' Riabilito gli eventi di modifica
    m_eventoff = False

  End Sub

  '''********************************************************************************
  ''' <summary>Crea i parametri per l'impostazione delle opzioni.</summary>
  '''********************************************************************************
  Private Function CreaParametri() As PrmParametri

    ' Builds a tree of option definitions. The root holds a Calcolo branch with two folders of
    ' typed parameters and a Relazione branch whose Formato testo sub-branch holds a Grafica
    ' folder. Parameters go into whichever folder cartella refers to at that moment, so each
    ' reassignment sends the following additions to the new folder.
    Dim cartella As PrmParCartella

    ' Definizione dei parametri
    Dim pandef As New PrmParametri("Opzioni Minicad")

    ' *************************** Ramo calcolo *******************************
    Dim ramcal As PrmParRamo = pandef.AggiungiRamo("Calcolo")

    ' Cartella modello numerico
    cartella = ramcal.AggiungiCartella("Modello numerico")
    cartella.AggiungiParInteger(0, "Ciao", Dimensione.Adimensionale, 0)
    cartella.AggiungiParDouble(0, "Prova", Dimensione.Adimensionale, 0)

    ' Cartella arrotondamento
    cartella = ramcal.AggiungiCartella("Arrotondamento")
    cartella.AggiungiParInteger(1, "Pippo", Dimensione.Lunghezza, 1)
    cartella.AggiungiParDouble(1, "Topolino", Tipologia.Lunghezza, 1)
    cartella.AggiungiParString(0, "Minnie", "Prova")
    cartella.AggiungiParBoolean(0, "Pluto", True)
    cartella.AggiungiParColor(0, "Gastone", System.Drawing.Color.Red)

    ' *************************** Ramo relazione *******************************
    Dim ramrel As PrmParRamo = pandef.AggiungiRamo("Relazione")

    ' Branches can nest: this sub-branch hangs under Relazione, and its folder is reached only
    ' through it.
    Dim ramsot As PrmParRamo = ramrel.AggiungiRamo("Formato testo")

    cartella = ramsot.AggiungiCartella("Grafica")
    ' The ConvalidaMinMax variants take two extra trailing bounds, 0 and 10 here. The string
    ' variant takes the bounds 0 and 100 instead.
    cartella.AggiungiParIntegerConvalidaMinMax(2, "Qui", Dimensione.Angolo, 0, 0, 10)
    cartella.AggiungiParDoubleConvalidaMinMax(2, "Quo", Tipologia.Angolo, 0, 0, 10)
    cartella.AggiungiParStringConvalidaLunMinMax(1, "Qua", "Prova", 0, 100)
    cartella.AggiungiParBoolean(1, "Paperino", True)
    cartella.AggiungiParColor(1, "Paperina", System.Drawing.Color.Blue)

    ' Ritorno l'oggetto
    Return pandef

  End Function

  '''********************************************************************************
  ''' <summary>
  ''' Gestore dell'evento di richiesta dalla coda dei comandi da parte di un comando.
  ''' </summary>
  '''********************************************************************************
  Private Sub c_cmd_coda_IsCmdAnnullato(ByVal sender As Object, _
                                        ByVal e As MideVan.AppCodaComandi.AppComandoEventArgs) Handles c_cmd_coda.IsCmdAnnullato

    ' Se non ci sono comandi rimanenti 
    If (c_cmd_coda.Numero = 0) Then
      ' Disabilito la trappolatura
      c_cad.CadTrappolaAttiva = False
    End If

  End Sub

  '''********************************************************************************
  ''' <summary>
  ''' Gestore dell'evento di fine esecuzione di un nuovo comando da parte della coda.
  ''' </summary>
  '''********************************************************************************
  Private Sub c_cmd_coda_IsCmdEseguito(ByVal sender As Object, _
                                       ByVal e As MideVan.AppCodaComandi.AppComandoEventArgs) Handles c_cmd_coda.IsCmdEseguito

    ' Aggiorno la vista
    CtrlAggiornaVista()

    ' Aggiorno la selezione
    CtrlAggiornaSelezione()

    ' Se non ci sono comandi rimanenti 
    If (c_cmd_coda.Numero = 0) Then
      ' Disabilito la trappolatura
      c_cad.CadTrappolaAttiva = False
    End If

  End Sub

  ''' <summary>
  ''' When att is True, copies the snapping panel into the drawing control. When att is False, it
  ''' only switches snapping off and leaves every other snapping setting as it was. usapc controls
  ''' three things: whether pc is stored as the key point, whether perpendicular snapping follows
  ''' its checkbox, and whether angular snapping follows its checkbox. The global switch follows
  ''' c_tra_attiva, so an unchecked master box keeps snapping off even when att is True.
  ''' </summary>
  Friend Sub ImpostaCadTrappola(ByVal att As Boolean, ByVal pc As G2dPunto, ByVal usapc As Boolean)

    ' Se la trappola deve essere attiva
    If (att) Then
      ' Se devo usare il punto chiave della trappola
      If (usapc) Then c_cad.CadTrappolaPuntoChiave = pc

      ' Imposto lo stato della trappola gobale
      c_cad.CadTrappolaAttiva = c_tra_attiva.Checked

      ' Imposto lo stato di attivazione
      c_cad.CadTrappolaAttivaTipo(CadTipoTrappola.NodoGeometria, c_tra_att_nodi.Checked)
      c_cad.CadTrappolaAttivaTipo(CadTipoTrappola.PuntoMedio, c_tra_att_pmed.Checked)
      c_cad.CadTrappolaAttivaTipo(CadTipoTrappola.Intersezione, c_tra_att_inte.Checked)
      c_cad.CadTrappolaAttivaTipo(CadTipoTrappola.Vicino, c_tra_att_vici.Checked)

      ' Se posso usare la trappola perpendicolare 
      If (usapc) Then
        ' Perpendicular snapping is tied to usapc. Without a key point it is forced off whatever
        ' its checkbox says.
        c_cad.CadTrappolaAttivaTipo(CadTipoTrappola.Perpendenicolare, c_tra_att_perp.Checked)
      Else
        c_cad.CadTrappolaAttivaTipo(CadTipoTrappola.Perpendenicolare, False)
      End If
      c_cad.CadTrappolaAttivaTipo(CadTipoTrappola.Griglia, c_tra_att_gri.Checked)

      ' Imposto i dati della griglia
      Dim xp As Double
      ' Each grid text is parsed separately with Double.Parse under the current culture. Any
      ' failure, including an empty box, gives 0 for that value alone. Example: origin texts "10"
      ' and "abc" give origin (10, 0). A step of "2,5" reads as 2.5 under an Italian culture but
      ' as 25 under an English one, where the comma is taken as a group separator.
      Dim yp As Double
      Dim dx As Double
      Dim dy As Double
      Try
        xp = Double.Parse(c_tra_gri_x0.Text)
      Catch ex As Exception
        xp = 0
      End Try
      Try
        yp = Double.Parse(c_tra_gri_y0.Text)
      Catch ex As Exception
        yp = 0
      End Try
      Try
        dx = Double.Parse(c_tra_gri_dx.Text)
      Catch ex As Exception
        dx = 0
      End Try
      Try
        dy = Double.Parse(c_tra_gri_dy.Text)
      Catch ex As Exception
        dy = 0
      End Try
      ' The origin and steps are written even when the grid option is unchecked, so the drawing
      ' keeps the values last typed.
      c_cad.CadTrappolaGrigliaOrigine = New G2dPunto(xp, yp)
      c_cad.CadTrappolaGrigliaPassoX = dx
      c_cad.CadTrappolaGrigliaPassoY = dy

      ' Imposto sc sono in modalità ortogonale
      If (usapc) Then
        ' Angular snapping follows c_tra_att_orto only when usapc is True, as perpendicular
        ' snapping does above. Otherwise it is forced off.
        c_cad.CadTrappolaAttivaTipo(CadTipoTrappola.Angolare, c_tra_att_orto.Checked)
      Else
        c_cad.CadTrappolaAttivaTipo(CadTipoTrappola.Angolare, False)
      End If

      ' Imposto la modalità di trappola dinamica
      c_cad.CadTrappolaDinamica = c_tra_att_din.Checked
    Else
      ' Disattivo la trappola
      c_cad.CadTrappolaAttiva = False
    End If

  End Sub

  ''' <summary>
  ''' Turns the three selection-mode options into an MCSelezione value. They are tested in the order
  ''' enclosed, intersection, exclude, and the first checked one decides.
  ''' </summary>
  Friend Function MetodoCadSelezione() As MCSelezione

    If (c_sel_per_uni.Checked) Then
      ' Enclosed mode corresponds to the c_sel_per_uni option.
      Return MCSelezione.enclosed
    ElseIf (c_sel_per_int.Checked) Then
      Return MCSelezione.intersection
    ElseIf (c_sel_per_esc.Checked) Then
      Return MCSelezione.exclude
    End If

  End Function

  ''' <summary>
  ''' When the queue drops its pending requests, the status bar returns to the generic prompt for a
  ''' new command.
  ''' </summary>
  Private Sub c_cmd_coda_IsCmdCancellaRichieste(ByVal sender As Object, _
                                                ByVal e As System.EventArgs) Handles c_cmd_coda.IsCmdCancellaRichieste

    c_status_pan_info.Text = "Inserire un comando."
  End Sub

  ''' <summary>
  ''' Each input request from a running command puts its title in the status bar, replacing the
  ''' previous prompt.
  ''' </summary>
  Private Sub c_cmd_coda_IsCmdRichiesta(ByVal sender As Object, _
                                        ByVal e As MideVan.AppCodaComandi.AppRichiestaEventArgs) Handles c_cmd_coda.IsCmdRichiesta

    c_status_pan_info.Text = e.Titolo
  End Sub

#End Region

#Region " GESTIONE MENU FILE "

  ''' <summary>
  ''' Runs each time the File menu drops down, so Print is enabled from the drawing's state at that
  ''' moment.
  ''' </summary>
  Private Sub c_menu_file_Popup(ByVal sender As Object, _
                                ByVal e As System.EventArgs) Handles c_menu_file.DropDownOpening

    If (m_eventoff) Then Exit Sub

    ' *******************************************************
    ' **  Menu stampa
    ' *******************************************************

    ' Se il disegnodn è vuoto allora non posso stampare
    If (c_cad.CadVuoto) Then
      ' An empty drawing leaves Print disabled. Any content enables it.
      c_menu_file_stampa.Enabled = False
    Else
      c_menu_file_stampa.Enabled = True
    End If

  End Sub

  ''' <summary>
  ''' Opens a modal print form whose own print control is linked to this same drawing control.
  ''' </summary>
  Private Sub c_menu_file_stampa_Click(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles c_menu_file_stampa.Click

    Dim printf As StampaForm

    ' Se il controllo degli eventi è disattivato esco
    If (m_eventoff) Then Exit Sub

    ' Creo la richiesta per la stampa
    printf = New StampaForm

    ' Configuro l'oggetto
    printf.c_stampa.CadCollega(c_cad)

    ' Visualizzo l'oggetto
    printf.ShowDialog(Me)
    ' A form shown with ShowDialog is only hidden when it closes, so it is disposed explicitly
    ' here once the dialog returns.
    printf.Dispose()

  End Sub

  ''' <summary>
  ''' Builds the option tree through CreaParametri on every click, so each click gets a new tree.
  ''' </summary>
  Private Sub c_menu_file_opzioni_Click(ByVal sender As Object, _
                                        ByVal e As System.EventArgs) Handles c_menu_file_opzioni.Click

    Dim opzioni As PrmParametri

    ' Se il controllo degli eventi è disattivato esco
    If (m_eventoff) Then Exit Sub

    ' Creo i parametri dell'applicazione
    opzioni = CreaParametri()

  End Sub

#End Region

#Region " GESTIONE MENU MODIFICA "

  ''' <summary>
  ''' Copy selection needs at least one selected entity, and Copy all needs a non-empty drawing.
  ''' Both are recomputed each time the submenu opens.
  ''' </summary>
  Private Sub c_menu_mod_copia_Popup(ByVal sender As Object, _
                                     ByVal e As System.EventArgs) Handles c_menu_mod_copia.DropDownOpening

    If (m_eventoff) Then Exit Sub

    ' *******************************************************
    ' **  Menu copia selezione
    ' *******************************************************

    ' Se ci sono elementi selezionati 
    If (c_cad.CadSelNumero > 0) Then
      c_menu_mod_copia_sel.Enabled = True
    Else
      c_menu_mod_copia_sel.Enabled = False
    End If

    ' *******************************************************
    ' **  Menu copia tutto
    ' *******************************************************

    ' Se il disegno non è vuoto
    If (Not c_cad.CadVuoto) Then
      c_menu_mod_copia_tutto.Enabled = True
    Else
      c_menu_mod_copia_tutto.Enabled = False
    End If

  End Sub

  ''' <summary>
  ''' Whether the two paste items are enabled is left to the drawing control's clipboard checks,
  ''' queried each time the submenu opens.
  ''' </summary>
  Private Sub c_menu_mod_incolla_Popup(ByVal sender As Object, _
                                       ByVal e As System.EventArgs) Handles c_menu_mod_incolla.DropDownOpening

    If (m_eventoff) Then Exit Sub

    ' *******************************************************
    ' **  Menu incolla aggiungi
    ' *******************************************************

    ' Se posso fare una aggiunta
    If (c_cad.CadAppuntiIncollabili()) Then
      c_menu_mod_incolla_agg.Enabled = True
    Else
      c_menu_mod_incolla_agg.Enabled = False
    End If

    ' *******************************************************
    ' **  Menu sostituisci selezione
    ' *******************************************************

    ' Se posso fare una sostituzione
    If (c_cad.CadAppuntiSostituibile()) Then
      c_menu_mod_incolla_sost.Enabled = True
    Else
      c_menu_mod_incolla_sost.Enabled = False
    End If

  End Sub

  Private Sub c_menu_mod_copia_sel_Click(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles c_menu_mod_copia_sel.Click

    If (m_eventoff) Then Exit Sub

    ' Like every command here, it receives this form and is started through the queue. When it
    ' finishes, IsCmdEseguito refreshes the view and selection panels.
    c_cmd_coda.Avvia(New CmdAppuntiCopia(Me))

  End Sub

  Private Sub c_menu_mod_copia_tutto_Click(ByVal sender As System.Object, _
                                           ByVal e As System.EventArgs) Handles c_menu_mod_copia_tutto.Click

    If (m_eventoff) Then Exit Sub

    ' Started only from the menu, which enables this item only when the drawing is not empty.
    c_cmd_coda.Avvia(New CmdAppuntiCopiaTutto(Me))

  End Sub

  Private Sub c_menu_mod_incolla_agg_Click(ByVal sender As Object, _
                                           ByVal e As System.EventArgs) Handles c_menu_mod_incolla_agg.Click

    If (m_eventoff) Then Exit Sub

    ' Adds the clipboard content; the item's enabled state comes from CadAppuntiIncollabili.
    c_cmd_coda.Avvia(New CmdAppuntiIncolla(Me))
  End Sub

  Private Sub c_menu_mod_incolla_sost_Click(ByVal sender As Object, _
                                            ByVal e As System.EventArgs) Handles c_menu_mod_incolla_sost.Click

    If (m_eventoff) Then Exit Sub

    ' Replaces the selection with the clipboard content; the item's enabled state comes from
    ' CadAppuntiSostituibile.
    c_cmd_coda.Avvia(New CmdAppuntiSostituisci(Me))
  End Sub

#End Region

#Region " GESTIONE MENU VISTA "

  Private Sub c_menu_vis_zoom_centra_Click(ByVal sender As Object, _
                                           ByVal e As System.EventArgs) Handles c_menu_vis_zoom_centra.Click

    If (m_eventoff) Then Exit Sub

    ' The context menu's centre item starts this same command type.
    c_cmd_coda.Avvia(New CmdVistaZoomCentra(Me))
  End Sub

  Private Sub c_menu_vis_zoom_ottimizza_Click(ByVal sender As Object, _
                                              ByVal e As System.EventArgs) Handles c_menu_vis_zoom_ottimizza.Click

    If (m_eventoff) Then Exit Sub

    ' The context menu's optimise item starts this same command type.
    c_cmd_coda.Avvia(New CmdVistaOttimizza(Me))

  End Sub

  Private Sub c_menu_vis_zoom_finestrain_Click(ByVal sender As Object, _
                                               ByVal e As System.EventArgs) Handles c_menu_vis_zoom_finestrain.Click

    If (m_eventoff) Then Exit Sub

    ' Window zoom in and zoom out are separate command types that differ only in direction.
    c_cmd_coda.Avvia(New CmdVistaZoomFinestraIn(Me))
  End Sub

  Private Sub c_menu_vis_zoom_finestraout_Click(ByVal sender As Object, _
                                                ByVal e As System.EventArgs) Handles c_menu_vis_zoom_finestraout.Click

    If (m_eventoff) Then Exit Sub

    c_cmd_coda.Avvia(New CmdVistaZoomFinestraOut(Me))
  End Sub

  Private Sub c_menu_vis_trasla_Click(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) Handles c_menu_vis_trasla.Click

    If (m_eventoff) Then Exit Sub

    c_cmd_coda.Avvia(New CmdVistaTrasla(Me))
  End Sub

#End Region

#Region " GESTIONE MENU CREAZIONE "

  Private Sub c_menu_dis_seg_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles c_menu_dis_seg.Click

    If (m_eventoff) Then Exit Sub

    ' The segment toolbar button starts the same command but does not test m_eventoff.
    c_cmd_coda.Avvia(New CmdDisegnaSegmento(Me))
  End Sub

  Private Sub c_menu_dis_retta_Click(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles c_menu_dis_retta.Click

    If (m_eventoff) Then Exit Sub

    c_cmd_coda.Avvia(New CmdDisegnaRetta(Me))
  End Sub

  Private Sub c_menu_dis_arco_Click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles c_menu_dis_arco.Click

    If (m_eventoff) Then Exit Sub

    ' The arc toolbar button starts this same command type.
    c_cmd_coda.Avvia(New CmdDisegnaArco(Me))
  End Sub

  Private Sub c_menu_dis_cerchio_Click(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles c_menu_dis_cerchio.Click

    If (m_eventoff) Then Exit Sub

    c_cmd_coda.Avvia(New CmdDisegnaCerchio(Me))
  End Sub

  Private Sub c_menu_dis_polilin_Click(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles c_menu_dis_polilin.Click

    If (m_eventoff) Then Exit Sub

    c_cmd_coda.Avvia(New CmdDisegnaPolilinea(Me))
  End Sub

  Private Sub c_menu_dis_poligono_Click(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles c_menu_dis_poligono.Click

    If (m_eventoff) Then Exit Sub

    c_cmd_coda.Avvia(New CmdDisegnaPoligono(Me))
  End Sub

  Private Sub c_menu_dis_testo_Click(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles c_menu_dis_testo.Click

    If (m_eventoff) Then Exit Sub

    c_cmd_coda.Avvia(New CmdDisegnaTesto(Me))
  End Sub

  Private Sub c_menu_dis_quota_all_Click(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) Handles c_menu_dis_quota_all.Click

    If (m_eventoff) Then Exit Sub

    ' The three dimension items share one command type and differ only in the TipoQuota passed in.
    ' The toolbar split button dispatches to the same three values.
    c_cmd_coda.Avvia(New CmdDisegnaQuota(Me, MideVan.Cad.TipoQuota.allineata))
  End Sub

  Private Sub c_menu_dis_quota_ori_Click(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) Handles c_menu_dis_quota_ori.Click

    If (m_eventoff) Then Exit Sub

    ' Same command as the aligned item, with a horizontal dimension type.
    c_cmd_coda.Avvia(New CmdDisegnaQuota(Me, MideVan.Cad.TipoQuota.orizzontale))
  End Sub

  Private Sub c_menu_dis_quota_ver_Click(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) Handles c_menu_dis_quota_ver.Click

    If (m_eventoff) Then Exit Sub

    c_cmd_coda.Avvia(New CmdDisegnaQuota(Me, MideVan.Cad.TipoQuota.verticale))
  End Sub

  Private Sub c_menu_dis_quotaconnessa_Click(ByVal sender As Object, _
                                             ByVal e As System.EventArgs) Handles c_menu_dis_quotaconnessa.Click

    If (m_eventoff) Then Exit Sub

    ' Connected dimensions use their own command type, not CmdDisegnaQuota.
    c_cmd_coda.Avvia(New CmdDisegnaQuotaConnessa(Me))
  End Sub

  Private Sub c_menu_dis_vettore_Click(ByVal sender As Object, _
                                       ByVal e As System.EventArgs) Handles c_menu_dis_vettore.Click

    If (m_eventoff) Then Exit Sub

    c_cmd_coda.Avvia(New CmdDisegnaVettore(Me))
  End Sub

  Private Sub c_menu_dis_scalagrad_Click(ByVal sender As Object, _
                                         ByVal e As System.EventArgs) Handles c_menu_dis_scalagrad.Click

    If (m_eventoff) Then Exit Sub

    c_cmd_coda.Avvia(New CmdDisegnaScalaGraduata(Me))
  End Sub

#End Region

#Region " GESTIONE MENU SELEZIONE "

  Private Sub c_menu_sel_fin_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles c_menu_sel_fin.Click

    If (m_eventoff) Then Exit Sub

    ' Selection commands change the selection count, which IsCmdEseguito shows again once each
    ' command has run.
    c_cmd_coda.Avvia(New CmdSelezionaRettangolo(Me))
  End Sub

  Private Sub c_menu_sel_seg_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles c_menu_sel_seg.Click

    If (m_eventoff) Then Exit Sub

    ' Selection by segment has its own command type, distinct from the window selection above.
    c_cmd_coda.Avvia(New CmdSelezionaSegmento(Me))
  End Sub

  Private Sub c_menu_sel_dis_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles c_menu_sel_dis.Click

    If (m_eventoff) Then Exit Sub

    c_cmd_coda.Avvia(New CmdSelezionaDistanza(Me))
  End Sub

  Private Sub c_menu_sel_tutti_Click(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles c_menu_sel_tutti.Click

    If (m_eventoff) Then Exit Sub

    c_cmd_coda.Avvia(New CmdSelezionaTutti(Me))
  End Sub

  Private Sub c_menu_sel_nessuno_Click(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles c_menu_sel_nessuno.Click

    If (m_eventoff) Then Exit Sub

    c_cmd_coda.Avvia(New CmdSelezionaNessuno(Me))
  End Sub

  Private Sub c_menu_sel_inverti_Click(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles c_menu_sel_inverti.Click

    If (m_eventoff) Then Exit Sub

    c_cmd_coda.Avvia(New CmdSelezionaInverti(Me))
  End Sub

#End Region

#Region " GESTIONE MENU OPERAZIONE "

  ''' <summary>
  ''' Move, rotate, copy and delete all act on the selection, so the four items are enabled together
  ''' only when at least one entity is selected.
  ''' </summary>
  Private Sub c_menu_op_Popup(ByVal sender As Object, _
                              ByVal e As System.EventArgs) Handles c_menu_op.DropDownOpening

    If (m_eventoff) Then Exit Sub

    ' *******************************************************
    ' **  Menu operazioni sulla selezione
    ' *******************************************************

    If (c_cad.CadSelNumero > 0) Then
      c_menu_op_trasla.Enabled = True
      c_menu_op_ruota.Enabled = True
      c_menu_op_copia.Enabled = True
      c_menu_op_elimina.Enabled = True
    Else
      c_menu_op_trasla.Enabled = False
      c_menu_op_ruota.Enabled = False
      c_menu_op_copia.Enabled = False
      c_menu_op_elimina.Enabled = False
    End If

  End Sub

  Private Sub c_menu_op_trasla_Click(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles c_menu_op_trasla.Click

    If (m_eventoff) Then Exit Sub

    c_cmd_coda.Avvia(New CmdSelezioneTrasla(Me))
  End Sub

  Private Sub c_menu_op_ruota_Click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles c_menu_op_ruota.Click

    If (m_eventoff) Then Exit Sub

    c_cmd_coda.Avvia(New CmdSelezioneRuota(Me))
  End Sub

  Private Sub c_menu_op_copia_Click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles c_menu_op_copia.Click

    If (m_eventoff) Then Exit Sub

    c_cmd_coda.Avvia(New CmdSelezioneCopia(Me))
  End Sub

  Private Sub c_menu_op_elimina_Click(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) Handles c_menu_op_elimina.Click

    If (m_eventoff) Then Exit Sub

    ' Same command type as the context menu's delete item.
    c_cmd_coda.Avvia(New CmdSelezioneElimina(Me))
  End Sub

#End Region

#Region " GESTIONE MENU AIUTO "

  ''' ********************************************************************************
  ''' <summary>
  ''' Visualizza la finestra di informazione sull'applicazione.
  ''' </summary>
  ''' ********************************************************************************
  Private Sub c_menu_info_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles c_menu_info.Click

    ' Se il gestore degli eventi è disabilitato
    If (m_eventoff) Then Exit Sub

    ' Visualizzo la finestra di informazione
    MessageBox.Show("Disegno assistito al calcolatore", _
                    "IS Cad Versione 1.0", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Information)

  End Sub

#End Region

#Region " GESTIONE MENU CONTESTUALE "

  ''' <summary>
  ''' Recomputed each time the context menu opens. Delete is available only when something is
  ''' selected, and the optimise and centre items are not touched here.
  ''' </summary>
  Private Sub c_meco_Opening(ByVal sender As System.Object, _
                             ByVal e As System.ComponentModel.CancelEventArgs) Handles c_meco.Opening

    If (m_eventoff) Then Exit Sub

    ' Se almeno un elemento è selezionato 
    If (c_cad.CadSelNumero() > 0) Then
      ' Abilito la rimozione
      c_meco_elimina.Enabled = True
    Else
      ' Disabilito la rimozione
      c_meco_elimina.Enabled = False
    End If

  End Sub

  Private Sub c_meco_ottimizza_Click(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles c_meco_ottimizza.Click

    If (m_eventoff) Then Exit Sub

    ' Same command type as the View menu's optimise item.
    c_cmd_coda.Avvia(New CmdVistaOttimizza(Me))
  End Sub

  Private Sub c_meco_centra_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles c_meco_centra.Click

    If (m_eventoff) Then Exit Sub

    c_cmd_coda.Avvia(New CmdVistaZoomCentra(Me))
  End Sub

  Private Sub c_meco_elimina_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles c_meco_elimina.Click

    If (m_eventoff) Then Exit Sub

    ' Same command type as the Operation menu's delete item, reached here only when the selection
    ' is not empty.
    c_cmd_coda.Avvia(New CmdSelezioneElimina(Me))
  End Sub

#End Region

#Region " GESTIONE TOOLBAR "

  ''' <summary>
  ''' Drag zoom and successive-window zoom are mutually exclusive mouse modes. Checking one sets the
  ''' drawing's mouse mode and unchecks the other, and unchecking returns the mouse to normal.
  ''' </summary>
  Private Sub c_tool_zdt_Click(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) Handles c_tool_zdt.Click

    If (c_tool_zdt.Checked) Then
      c_cad.CadModoMouse = CtrMiniCad.ModoMouse.ZoomFinestreTrascin
      ' The flag is raised around the uncheck so handlers that test m_eventoff ignore it. Setting
      ' Checked from code does not raise Click, so this handler is not re-entered.
      m_eventoff = True
      c_tool_zdz.Checked = False
      m_eventoff = False
    Else
      c_cad.CadModoMouse = CtrMiniCad.ModoMouse.normale
    End If

  End Sub

  Private Sub c_tool_zdz_Click(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) Handles c_tool_zdz.Click

    If (c_tool_zdz.Checked) Then
      ' Mirror of the drag-zoom handler, with the roles of the two buttons swapped.
      c_cad.CadModoMouse = CtrMiniCad.ModoMouse.ZoomFinestreSuccessive
      m_eventoff = True
      c_tool_zdt.Checked = False
      m_eventoff = False
    Else
      c_cad.CadModoMouse = CtrMiniCad.ModoMouse.normale
    End If

  End Sub

  ''' <summary>
  ''' Toolbar drawing buttons start their commands directly, without the m_eventoff test made by the
  ''' menu handlers.
  ''' </summary>
  Private Sub c_tool_segmento_Click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles c_tool_segmento.Click

    c_cmd_coda.Avvia(New CmdDisegnaSegmento(Me))
  End Sub

  Private Sub c_tool_arco_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles c_tool_arco.Click

    c_cmd_coda.Avvia(New CmdDisegnaArco(Me))
  End Sub

  Private Sub c_tool_cerchio_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles c_tool_cerchio.Click

    c_cmd_coda.Avvia(New CmdDisegnaCerchio(Me))
  End Sub

  Private Sub c_tool_polilinea_Click(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles c_tool_polilinea.Click

    c_cmd_coda.Avvia(New CmdDisegnaPolilinea(Me))
  End Sub

  Private Sub c_tool_poligono_Click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles c_tool_poligono.Click

    c_cmd_coda.Avvia(New CmdDisegnaPoligono(Me))
  End Sub

  ''' <summary>
  ''' The split button's main face starts the dimension type last chosen from its drop-down,
  ''' identified by its tooltip text. The strings must match, character for character, those set by
  ''' the three item handlers below; any other tooltip starts nothing.
  ''' </summary>
  Private Sub c_tool_quota_ButtonClick(ByVal sender As Object, _
                                       ByVal e As System.EventArgs) Handles c_tool_quota.ButtonClick

    Select Case c_tool_quota.ToolTipText
      Case "Disegna una quota allineata"
        ' Each case passes the same TipoQuota value as the matching Creation menu item.
        c_cmd_coda.Avvia(New CmdDisegnaQuota(Me, MideVan.Cad.TipoQuota.allineata))
      Case "Disegna una quota orizzontale"
        c_cmd_coda.Avvia(New CmdDisegnaQuota(Me, MideVan.Cad.TipoQuota.orizzontale))
      Case "Disegna una quota verticale"
        c_cmd_coda.Avvia(New CmdDisegnaQuota(Me, MideVan.Cad.TipoQuota.verticale))
    End Select

  End Sub

  Private Sub c_tool_quota_all_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles c_tool_quota_all.Click

    If (m_eventoff) Then Exit Sub

    ' Choosing an item only changes the split button's remembered type and icon. The command
    ' starts later, when the button face is clicked.
    c_tool_quota.ToolTipText = "Disegna una quota allineata"
    c_tool_quota.Image = c_tool_quota_all.Image
  End Sub

  Private Sub c_tool_quota_ori_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles c_tool_quota_ori.Click

    If (m_eventoff) Then Exit Sub

    ' The icon is copied from the chosen item so the face shows which dimension type a click will
    ' start.
    c_tool_quota.ToolTipText = "Disegna una quota orizzontale"
    c_tool_quota.Image = c_tool_quota_ori.Image
  End Sub

  Private Sub c_tool_quota_ver_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles c_tool_quota_ver.Click

    If (m_eventoff) Then Exit Sub

    ' Same pattern for vertical dimensions. The tooltip text here is the key the Select Case above
    ' compares against.
    c_tool_quota.ToolTipText = "Disegna una quota verticale"
    c_tool_quota.Image = c_tool_quota_ver.Image
  End Sub

#End Region

End Class
