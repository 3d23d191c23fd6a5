''' <summary>
''' Finestra principale: mostra il diagramma di interazione del file aperto (punti dei gruppi,
''' contorni, assi, legenda, sollecitazioni calcolate e terne dell'utente) e ne avvia i comandi.
''' Un clic sul disegno sceglie il punto più vicino, di cui la barra di stato dà le informazioni.
''' </summary>
Public Class Form1

    ' punto scelto con il mouse (-1: nessuno); il suo gruppo si disegna evidenziato
    Private m_igr As Integer = -1
    Private m_ipt As Integer = -1
    ' vero quando il prossimo clic sul disegno dà la terna di sollecitazione (N, Mz)
    Private m_sceltamouse As Boolean = False

    Public Sub New()

        InitializeComponent()

        MideVan.WGui.ScalaFontDpi(Me, 96)

        ' dimensioni medie di punti e testi finché il file non ne porta altre
        If DI1_diamp = 0 Then DI1_diamp = 2
        If DI1_diamptern = 0 Then DI1_diamptern = 2
        If DI1_alttesto = 0 Then DI1_alttesto = 2
        If DI1_alttesto2 = 0 Then DI1_alttesto2 = 2
        If DI1_alttesto3 = 0 Then DI1_alttesto3 = 2

        AggiornaTitolo()

    End Sub

    Private Sub AggiornaTitolo()
        Me.Text = g_dp.IntestazioneProgramma(DI1_numgru > 0)
    End Sub

#Region "File"

    ''' <summary>
    ''' Legge il file dati del diagramma (formato a record) e ne calcola i contorni.
    ''' </summary>
    Public Sub ApriDiagramma(ByVal nomefile As String)
        ApriFile(nomefile)
        dg_filenome = nomefile
        ElaboraDiagramma()
    End Sub

    ''' <summary>
    ''' Legge i dati salvati in XML e ne calcola i contorni.
    ''' </summary>
    Public Sub ApriDiagrammaXml(ByVal nomefile As String)
        FileApri(nomefile)
        dg_filenome = nomefile
        ElaboraDiagramma()
    End Sub

    ''' <summary>
    ''' Massimi e minimi, scale del grafico, punti doppi e contorni dei gruppi, poi il disegno.
    ''' </summary>
    Public Sub ElaboraDiagramma()
        CercaMassimiMinimi()
        ScaleGrafico()
        CercaPuntiDoppi()
        If DI1_numgru > 0 Then CalcolaContorni()
        m_igr = -1
        m_ipt = -1
        Disegna(True)
        AggiornaTitolo()
    End Sub

    Private Sub m_apri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_apri.Click
        g_dp.ProgApriFile(dlg_apri, dlg_salva, AddressOf ApriDiagramma, AddressOf SalvaFile, False, True)
        AggiornaTitolo()
    End Sub

    Private Sub m_salva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_salva.Click
        g_dp.ProgSalvaFile(dlg_salva, AddressOf SalvaFile, True)
        AggiornaTitolo()
    End Sub

    Private Sub m_salvacon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_salvacon.Click
        g_dp.ProgSalvaFileConNome(dlg_salva, AddressOf SalvaFile, True)
        AggiornaTitolo()
    End Sub

    Private Sub m_aprixml_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_aprixml.Click
        g_dp.ProgApriFile(dlg_apri, dlg_salva, AddressOf ApriDiagrammaXml, AddressOf FileSalva, False, True)
        AggiornaTitolo()
    End Sub

    Private Sub m_salvaxml_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_salvaxml.Click
        g_dp.ProgSalvaFileConNome(dlg_salva, AddressOf FileSalva, True)
        AggiornaTitolo()
    End Sub

    Private Sub m_esci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_esci.Click
        Me.Close()
    End Sub

#End Region

#Region "Disegno"

    ''' <summary>
    ''' Ridisegna il diagramma; con ottimizza la vista torna a mostrarlo tutto.
    ''' </summary>
    Public Sub Disegna(ByVal ottimizza As Boolean)
        Dim dis As MideVan.ICadDisegno = c_cad
        Dim i As Integer

        c_cad.CadSospendiDisegno = True
        c_cad.CadSvuotaTutto(False)
        If DI1_numgru > 0 Then
            disegna_assi(dis)
            disegna_tacche_assi(dis, True)
            For i = 0 To DI1_numgru - 1
                disegna_Asc_Ord(dis, i)
            Next
            disegna_Contorni(dis, m_igr)
            disegna_contorni_testo(dis, m_igr)
            disegna_terne(dis, True)
            disegna_terne_utente(dis, True)
            disegna_legenda(dis)
        End If
        c_cad.CadSospendiDisegno = False
        If ottimizza Then c_cad.CadVistaOttimizza()
        c_cad.CadFormRidisegna()
    End Sub

    Private Sub c_cad_PriraLorMouseClick(ByVal sender As Object, ByVal e As MideVan.CtrMiniCad.PriraLorMouseEventArgs) Handles c_cad.PriraLorMouseClick
        Dim asc, ord As Double

        If DI1_numgru = 0 OrElse e.Button <> MouseButtons.Left Then Return

        ' coordinate del diagramma del punto cliccato
        asc = e.PuntoReale.x / scasc
        ord = e.PuntoReale.y / scord

        If m_sceltamouse Then
            m_sceltamouse = False
            ' sul diagramma N sta sulle ascisse e Mz sulle ordinate
            InserisciSollecitazione(0, ord, asc)
            Return
        End If

        CercaPuntoVicino(asc, ord, m_igr, m_ipt)
        If m_igr >= 0 Then
            lb_stato.Text = String.Format("{0} ({1}) - punto {2}: {3:N2}; {4:N2}  {5}", m_igr + 1, DI1_desgru(m_igr), m_ipt + 1, _
                                          DI1_ascpun(m_igr, m_ipt), DI1_ordpun(m_igr, m_ipt), DI1_infpun(m_igr, m_ipt))
        Else
            lb_stato.Text = String.Empty
        End If
        Disegna(False)
    End Sub

#End Region

#Region "Comandi"

    ''' <summary>
    ''' Finestra delle terne di sollecitazione, con i valori proposti; "via Mouse" fa scegliere
    ''' la terna con un clic sul disegno.
    ''' </summary>
    Private Sub InserisciSollecitazione(ByVal v1 As Double, ByVal v2 As Double, ByVal v3 As Double)
        Dim f As New Inserimento_Soll
        f.m_val1 = v1
        f.m_val2 = v2
        f.m_val3 = v3
        If f.ShowDialog(Me) = DialogResult.Retry Then
            m_sceltamouse = True
            lb_stato.Text = "Scegliere con il mouse il punto della sollecitazione."
        End If
        Disegna(False)
    End Sub

    Private Sub m_sollecitazioni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_sollecitazioni.Click
        InserisciSollecitazione(0, 0, 0)
    End Sub

    ''' <summary>
    ''' Sezione e gruppi del diagramma e le informazioni del punto scelto.
    ''' </summary>
    Public Sub MostraInformazioni()
        Dim f As New Informazioni
        Dim s As New System.Text.StringBuilder
        Dim i As Integer

        s.AppendLine(DI1_dessez)
        s.AppendLine(DI1_tipsez)
        For i = 0 To DI1_numgru - 1
            s.AppendLine(String.Format("{0} - {1}", i + 1, DI1_desgru(i)))
        Next
        f.txt_materiali.Text = s.ToString
        If m_igr >= 0 Then f.txt_info_mater.Text = DI1_infpun(m_igr, m_ipt)
        f.ShowDialog(Me)
    End Sub

    Private Sub m_informazioni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_informazioni.Click
        MostraInformazioni()
    End Sub

    Private Sub m_relazione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_relazione.Click
        CreaRelazione()
    End Sub

#End Region

End Class
