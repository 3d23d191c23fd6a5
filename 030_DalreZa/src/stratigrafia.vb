' Edits a table of soil layers held in shared global arrays (gs_quosup, gs_litolo, gs_gamma,
' gs_punret, gs_OCR, counted by gs_nrostr) and the single value gs_hultst, showing at most four
' layers at a time through a window moved by the scroll bar scorri. On load the layer arrays are
' copied into the bk_ fields so Annulla can put them back. Each on-screen row is reached by a row
' number 0–3 through the CtrlNi…CtrlOCR functions, and the layer behind a row is always
' scorri.Value plus that row number. Text edits are validated and written straight into the
' globals as the user types. Leave events, scrolling and every add or delete call TabRiempi, which
' redraws the rows and asks the main form in m_pri to redraw, so m_pri must be assigned through
' FormPrincipale before the form loads.
Partial Public Class stratigrafia

    ''' <summary>
    ''' Raised while AggiornaControlli writes num_spesultimo from code, and lowered again straight
    ''' after.
    ''' </summary>
    Private b_eventoff As Boolean
    ''' <summary>
    ''' Snapshot taken by backup_crea at load and written back by backup_ripristina on Annulla; the
    ''' arrays have 101 slots (0–100), enough for the 100-layer limit checked in TabAggiungi.
    ''' </summary>
    Private bk_nrostr As Integer
    Private bk_quosup(100) As Double
    Private bk_litolo(100) As String
    Private bk_gamma(100) As Double
    Private bk_punret(100) As Integer
    Private bk_OCR(100) As Double
    Private bk_hultst As Double

    ''' <summary>
    ''' Main form that AggiornaPrincipale asks to redraw; it must be set before Load, because Load
    ''' reaches TabRiempi, which calls AggiornaPrincipale.
    ''' </summary>
    Private m_pri As Principale

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form
        InitializeComponent()

        'Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent
        MideVan.WGui.ScalaFontDpi(Me, 96)

    End Sub

    ' Lettura/scrittura proprietà

    Public Property FormPrincipale() As Principale
        Get
            Return m_pri
        End Get
        Set(ByVal forPrincipale As Principale)
            m_pri = forPrincipale
        End Set
    End Property

#Region " FUNZIONI "

    Private Sub stratigrafia_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The snapshot is taken before CreaStratigrafiaCpt runs, so Annulla returns to the layers
        ' as they were before that call.
        backup_crea()
        If (gs_punpro = TipoProva.cpt) And gs_classif Then
            CreaStratigrafiaCpt()
        End If
        ' In demo mode the add/delete toggle and the add button are disabled; their click handlers
        ' also check this flag.
        If g_dp.DemoAttiva Then
            AggEli.Enabled = False
            tasto_agg.Enabled = False
        Else
            AggEli.Enabled = True
            tasto_agg.Enabled = True
        End If

        ' TabImposta must come before TabRiempi: it sets the scroll range and fills the combo
        ' lists, and TabRiempi sets SelectedIndex on those combos.
        TabImposta()
        TabRiempi()
        AggiornaControlli()
    End Sub

    Public Sub AggiornaPrincipale()
        m_pri.CadDisegnaTutto(True)
    End Sub

    ''' <summary>
    ''' Shows gs_hultst, kept in metres, as millimetres in num_spesultimo, and clears any error
    ''' marker left on that control.
    ''' </summary>
    Public Sub AggiornaControlli()
        b_eventoff = True
        num_spesultimo.NumValore = MideVan.UMis.ConvertiLunghezza(gs_hultst, MideVan.UMis.UnitaLunghezza.m, MideVan.UMis.UnitaLunghezza.mm)
        err.SetError(num_spesultimo, "")
        b_eventoff = False
    End Sub

    Private Sub scorri_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles scorri.Scroll
        ' Value is assigned before TabRiempi because TabRiempi reads scorri.Value to choose the
        ' first shown layer.
        scorri.Value = e.NewValue
        TabRiempi()
    End Sub

    ''' <summary>
    ''' Each TextChanged handler passes its row number 0–3. The matching Leave handler calls
    ''' TabRiempi, which rewrites the box from the stored value, so rejected text is replaced by the
    ''' last accepted value when focus leaves.
    ''' </summary>
    Private Sub z1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles z1.TextChanged
        DatiAssegnaZ(0, z1.Text)
    End Sub
    Private Sub z1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles z1.Leave
        TabRiempi()
    End Sub

    Private Sub z2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles z2.TextChanged
        DatiAssegnaZ(1, z2.Text)
    End Sub
    Private Sub z2_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles z2.Leave
        TabRiempi()
    End Sub

    Private Sub z3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles z3.TextChanged
        DatiAssegnaZ(2, z3.Text)
    End Sub
    Private Sub z3_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles z3.Leave
        TabRiempi()
    End Sub

    Private Sub z4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles z4.TextChanged
        DatiAssegnaZ(3, z4.Text)
    End Sub
    Private Sub z4_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles z4.Leave
        TabRiempi()
    End Sub

    ''' <summary>
    ''' An empty description is rejected, so clearing a box keeps the previous text, and Leave puts
    ''' it back on screen.
    ''' </summary>
    Private Sub descr1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles descr1.TextChanged
        DatiAssegnaDescr(0, descr1.Text)
    End Sub
    Private Sub descr1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles descr1.Leave
        TabRiempi()
    End Sub

    Private Sub descr2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles descr2.TextChanged
        DatiAssegnaDescr(1, descr2.Text)
    End Sub
    Private Sub descr2_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles descr2.Leave
        TabRiempi()
    End Sub

    Private Sub descr3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles descr3.TextChanged
        DatiAssegnaDescr(2, descr3.Text)
    End Sub
    Private Sub descr3_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles descr3.Leave
        TabRiempi()
    End Sub

    Private Sub descr4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles descr4.TextChanged
        DatiAssegnaDescr(3, descr4.Text)
    End Sub
    Private Sub descr4_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles descr4.Leave
        TabRiempi()
    End Sub

    Private Sub gamma1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gamma1.TextChanged
        DatiAssegnaGamma(0, gamma1.Text)
    End Sub
    Private Sub gamma1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gamma1.Leave
        TabRiempi()
    End Sub

    Private Sub gamma2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gamma2.TextChanged
        DatiAssegnaGamma(1, gamma2.Text)
    End Sub
    Private Sub gamma2_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gamma2.Leave
        TabRiempi()
    End Sub

    Private Sub gamma3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gamma3.TextChanged
        DatiAssegnaGamma(2, gamma3.Text)
    End Sub
    Private Sub gamma3_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gamma3.Leave
        TabRiempi()
    End Sub

    Private Sub gamma4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gamma4.TextChanged
        DatiAssegnaGamma(3, gamma4.Text)
    End Sub
    Private Sub gamma4_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gamma4.Leave
        TabRiempi()
    End Sub

    ''' <summary>
    ''' These also fire when TabRiempi sets SelectedIndex, which writes the same index back and
    ''' redraws the main form.
    ''' </summary>
    Private Sub nret1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nret1.SelectedIndexChanged
        DatiAssegnaNret(0, nret1.SelectedIndex)
    End Sub
    Private Sub nret2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nret2.SelectedIndexChanged
        DatiAssegnaNret(1, nret2.SelectedIndex)
    End Sub
    Private Sub nret3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nret3.SelectedIndexChanged
        DatiAssegnaNret(2, nret3.SelectedIndex)
    End Sub
    Private Sub nret4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nret4.SelectedIndexChanged
        DatiAssegnaNret(3, nret4.SelectedIndex)
    End Sub

    Private Sub OCR1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OCR1.TextChanged
        DatiAssegnaOCR(0, OCR1.Text)
    End Sub
    Private Sub OCR1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OCR1.Leave
        TabRiempi()
    End Sub

    Private Sub OCR2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OCR2.TextChanged
        DatiAssegnaOCR(1, OCR2.Text)
    End Sub
    Private Sub OCR2_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OCR2.Leave
        TabRiempi()
    End Sub

    Private Sub OCR3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OCR3.TextChanged
        DatiAssegnaOCR(2, OCR3.Text)
    End Sub
    Private Sub OCR3_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OCR3.Leave
        TabRiempi()
    End Sub

    Private Sub OCR4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OCR4.TextChanged
        DatiAssegnaOCR(3, OCR4.Text)
    End Sub
    Private Sub OCR4_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OCR4.Leave
        TabRiempi()
    End Sub

    ''' <summary>
    ''' Only the first gs_nrostr entries are copied; slots beyond the count are not saved and are
    ''' never restored.
    ''' </summary>
    Private Sub backup_crea()
        Dim i As Integer

        bk_nrostr = gs_nrostr
        For i = 0 To gs_nrostr - 1
            bk_quosup(i) = gs_quosup(i)
            bk_litolo(i) = gs_litolo(i)
            bk_gamma(i) = gs_gamma(i)
            bk_punret(i) = gs_punret(i)
            bk_OCR(i) = gs_OCR(i)
        Next i
        bk_hultst = gs_hultst
    End Sub
    ''' <summary>
    ''' Restores the count first, then exactly the entries saved by backup_crea, undoing every edit
    ''' made live to the globals since load.
    ''' </summary>
    Private Sub backup_ripristina()
        Dim i As Integer

        gs_nrostr = bk_nrostr
        For i = 0 To bk_nrostr - 1
            gs_quosup(i) = bk_quosup(i)
            gs_litolo(i) = bk_litolo(i)
            gs_gamma(i) = bk_gamma(i)
            gs_punret(i) = bk_punret(i)
            gs_OCR(i) = bk_OCR(i)
        Next i
        gs_hultst = bk_hultst
    End Sub

    Public Sub TabImposta()
        Dim i As Integer, ii As Integer, j As Integer

        ' In demo mode the quota and gamma boxes of all four rows are disabled, leaving
        ' descriptions, patterns and OCR editable.
        If g_dp.DemoAttiva Then
            For i = 0 To 3
                CtrlZi(i).Enabled = False
                CtrlGamma(i).Enabled = False
            Next i
        End If

        ' With no layers every row and the scroll bar are hidden and the method returns before
        ' setting the scroll range or filling the combos.
        If gs_nrostr <= 0 Then
            'nasconde i controlli
            For i = 0 To 3
                CtrlNi(i).Visible = False
                CtrlZi(i).Visible = False
                CtrlDescri(i).Visible = False
                CtrlGamma(i).Visible = False
                CtrlNreti(i).Visible = False
                CtrlReti(i).Visible = False
                CtrlOCR(i).Visible = False
            Next i
            scorri.Visible = False
            Exit Sub
        End If

        ' Number of rows that have a layer behind them, from 1 to 4.
        ii = Math.Min(4, gs_nrostr)
        scorri.SmallChange = 1
        scorri.LargeChange = 1
        ' Maximum is count minus 4 with LargeChange 1, so the last position shows the last four
        ' layers: with 7 layers Maximum is 3, and Value 3 shows layers 3 to 6.
        If gs_nrostr <= 4 Then
            scorri.Visible = False
            scorri.Minimum = 0
            scorri.Maximum = 0
        Else
            scorri.Visible = True
            scorri.Minimum = 0
            scorri.Maximum = gs_nrostr - 4
        End If

        ' Each of the four combos gets the pattern names in order, so list position j matches the
        ' index j stored in gs_punret and passed to RetinoImmagine.
        For i = 0 To 3
            CtrlNreti(i).BeginUpdate()
            For j = 0 To RetinoNumero() - 1
                CtrlNreti(i).Items.Add(RetinoNome2(j))
            Next
            CtrlNreti(i).EndUpdate()
        Next i


        ' Rows without a layer are hidden; with 2 layers rows 2 and 3 are hidden.
        For i = ii To 3
            CtrlNi(i).Visible = False
            CtrlZi(i).Visible = False
            CtrlDescri(i).Visible = False
            CtrlGamma(i).Visible = False
            CtrlNreti(i).Visible = False
            CtrlReti(i).Visible = False
            CtrlOCR(i).Visible = False
        Next i

    End Sub

    Public Sub TabRiempi()
        Dim i As Integer
        Dim v1 As Integer
        Dim v2 As Integer

        ' The window runs from layer scorri.Value through three more, cut at the last layer: with
        ' 2 layers and Value 0, v2 becomes 1 and only rows 0 and 1 are filled.
        v1 = scorri.Value
        v2 = v1 + 3

        If v2 > gs_nrostr - 1 Then v2 = gs_nrostr - 1

        For i = v1 To v2
            CtrlNi(i - v1).Text = CStr(i + 1)
            ' Writing Text raises the TextChanged handlers, which parse the two-decimal text back
            ' and store it, so an accepted value is written back rounded to two decimals.
            CtrlZi(i - v1).Text = String.Format("{0:N2}", gs_quosup(i))
            CtrlDescri(i - v1).Text = gs_litolo(i)
            CtrlGamma(i - v1).Text = String.Format("{0:N2}", gs_gamma(i))
            CtrlNreti(i - v1).SelectedIndex = gs_punret(i)
            CtrlReti(i - v1).BackgroundImage = RetinoImmagine(gs_punret(i))
            CtrlOCR(i - v1).Text = String.Format("{0:N2}", gs_OCR(i))
        Next i

        For i = v1 To v2
            ' Markers are cleared after the refill because every box now shows a stored value, and
            ' the refill's own TextChanged calls may have set markers.
            err.SetError(CtrlNi(i - v1), "")
            err.SetError(CtrlZi(i - v1), "")
            err.SetError(CtrlDescri(i - v1), "")
            err.SetError(CtrlGamma(i - v1), "")
            err.SetError(CtrlOCR(i - v1), "")
        Next i

        NumeroDati.Text = "Il numero di strati è: " & gs_nrostr

        ' Redraws the main form so it always follows the current table.
        AggiornaPrincipale()

    End Sub

    Public Sub TabAggiungi()
        'Aggiunge uno strato sul fondo del terreno

        If gs_nrostr = 100 Then
            MessageBox.Show("Raggiunto il numero limite di strati.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' The new bottom layer copies the last layer's data and sits 3 lower: a last quota of -6.0
        ' gives -9.0, keeping the strictly falling order that DatiAssegnaZ checks. This needs at
        ' least one existing layer.
        gs_quosup(gs_nrostr) = gs_quosup(gs_nrostr - 1) - 3.0#
        gs_litolo(gs_nrostr) = gs_litolo(gs_nrostr - 1)
        gs_gamma(gs_nrostr) = gs_gamma(gs_nrostr - 1)
        gs_punret(gs_nrostr) = gs_punret(gs_nrostr - 1)
        gs_OCR(gs_nrostr) = gs_OCR(gs_nrostr - 1)
        gs_nrostr = gs_nrostr + 1

        ' Past four layers each new layer adds one scroll position (5 layers gives Maximum 1).
        ' Otherwise the window sits at layer 0, so the new layer's row is row gs_nrostr - 1, which
        ' is shown.
        If gs_nrostr > 4 Then
            scorri.Visible = True
            scorri.Maximum = scorri.Maximum + 1
        Else
            CtrlNi(gs_nrostr - 1).Visible = True
            CtrlZi(gs_nrostr - 1).Visible = True
            CtrlDescri(gs_nrostr - 1).Visible = True
            CtrlGamma(gs_nrostr - 1).Visible = True
            CtrlNreti(gs_nrostr - 1).Visible = True
            CtrlReti(gs_nrostr - 1).Visible = True
            CtrlOCR(gs_nrostr - 1).Visible = True
        End If
        TabRiempi()

    End Sub

    Public Sub TabAggiungiSelezionato(ByVal ind As Integer)
        'Aggiunge uno strato intermedio

        If gs_nrostr = 100 Then
            MessageBox.Show("Raggiunto il numero limite di strati.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' The visibility step below treats gs_nrostr after this call as the new count.
        AggiungiStrato(ind)

        If gs_nrostr > 4 Then
            scorri.Visible = True
            scorri.Maximum = scorri.Maximum + 1
        Else
            CtrlNi(gs_nrostr - 1).Visible = True
            CtrlZi(gs_nrostr - 1).Visible = True
            CtrlDescri(gs_nrostr - 1).Visible = True
            CtrlGamma(gs_nrostr - 1).Visible = True
            CtrlNreti(gs_nrostr - 1).Visible = True
            CtrlReti(gs_nrostr - 1).Visible = True
            CtrlOCR(gs_nrostr - 1).Visible = True
        End If
        TabRiempi()

    End Sub

    Public Sub TabEliminaUltimo()
        Dim i As Integer

        ' At least one layer is always kept.
        If gs_nrostr = 1 Then
            MessageBox.Show("Raggiunto il numero minimo di strati.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Only the count drops; the entry past the new count stays in the arrays and is ignored.
        gs_nrostr = gs_nrostr - 1
        ' Under five layers the scroll bar is hidden and Maximum set to 0, which also brings Value
        ' down to 0, and rows past the count are hidden: going 4 to 3 hides row 3, while going 5
        ' to 4 hides none. Otherwise one position is removed, for example Maximum 3 to 2 when
        ' going from 7 to 6 layers.
        If gs_nrostr < 5 Then
            scorri.Visible = False
            scorri.Maximum = 0
            For i = gs_nrostr To 3
                CtrlNi(i).Visible = False
                CtrlZi(i).Visible = False
                CtrlDescri(i).Visible = False
                CtrlGamma(i).Visible = False
                CtrlNreti(i).Visible = False
                CtrlReti(i).Visible = False
                CtrlOCR(i).Visible = False
            Next i
        Else
            scorri.Maximum = scorri.Maximum - 1
        End If
        TabRiempi()

    End Sub

    Public Sub TabEliminaSelezionato(ByVal ind As Integer)
        Dim i As Integer

        If gs_nrostr = 1 Then
            MessageBox.Show("Raggiunto il numero minimo di strati.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Same visibility rules as TabEliminaUltimo, applied to the count left after the layer at
        ' ind is removed.
        EliminaStrato(ind)

        If gs_nrostr < 5 Then
            scorri.Visible = False
            scorri.Maximum = 0
            For i = gs_nrostr To 3
                CtrlNi(i).Visible = False
                CtrlZi(i).Visible = False
                CtrlDescri(i).Visible = False
                CtrlGamma(i).Visible = False
                CtrlNreti(i).Visible = False
                CtrlReti(i).Visible = False
                CtrlOCR(i).Visible = False
            Next i
        Else
            scorri.Maximum = scorri.Maximum - 1
        End If
        TabRiempi()

    End Sub

    Public Sub TabEliminaTutti()
        Dim i As Integer

        If gs_nrostr = 1 Then
            MessageBox.Show("Raggiunto il numero minimo di strati.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        'resetta il numero degli strati
        gs_nrostr = 1

        scorri.Visible = False
        scorri.Maximum = 0
        For i = 1 To 3
            CtrlNi(i).Visible = False
            CtrlZi(i).Visible = False
            CtrlDescri(i).Visible = False
            CtrlGamma(i).Visible = False
            CtrlNreti(i).Visible = False
            CtrlReti(i).Visible = False
            CtrlOCR(i).Visible = False
        Next i
        TabRiempi()

    End Sub

    ''' <summary>
    ''' Accepts a quota for the layer at scorri.Value + iz only if it parses, is not above zero, is
    ''' lower than the layer above and higher than the layer below. With neighbours -2 and -5, -3 is
    ''' stored, while -2 and -5 are rejected. Every rejection leaves the stored value unchanged and
    ''' shows the reason on the box.
    ''' </summary>
    Public Sub DatiAssegnaZ(ByVal iz As Integer, ByVal tes As String)
        Dim errori As Double, inum As Integer

        err.SetError(CtrlZi(iz), "")

        ' Absolute layer index: Value 3 and row 2 give layer 5.
        inum = scorri.Value + iz
        Try
            errori = Double.Parse(tes)
        Catch ex As System.Exception
            err.SetError(CtrlZi(iz), ex.Message)
            Exit Sub
        End Try

        If errori > 0 Then
            err.SetError(CtrlZi(iz), "Quota non accettabile perchè maggiore di zero!")
            Exit Sub
        End If

        ' The first layer has no layer above and the last has none below, so each check runs only
        ' when that neighbour exists.
        If inum > 0 Then
            If errori >= gs_quosup(inum - 1) Then
                err.SetError(CtrlZi(iz), "Quota non accettabile perchè superiore o uguale allo strato precedente!")
                Exit Sub
            End If
        End If

        If inum < gs_nrostr - 1 Then
            If errori <= gs_quosup(inum + 1) Then
                err.SetError(CtrlZi(iz), "Quota non accettabile perchè inferiore o uguale allo strato successivo!")
                Exit Sub
            End If
        End If

        gs_quosup(inum) = errori

    End Sub

    ''' <summary>
    ''' Stores the gamma value for layer scorri.Value + igI if it parses and is not negative; zero
    ''' is accepted.
    ''' </summary>
    Public Sub DatiAssegnaGamma(ByVal igI As Integer, ByVal tes As String)
        Dim errori As Double, inum As Integer

        err.SetError(CtrlGamma(igI), "")

        inum = scorri.Value + igI
        Try
            errori = Double.Parse(tes)
        Catch ex As System.Exception
            err.SetError(CtrlGamma(igI), ex.Message)
            Exit Sub
        End Try

        If errori < 0 Then
            err.SetError(CtrlGamma(igI), "Non sono ammessi valori negativi")
            Exit Sub
        End If

        gs_gamma(inum) = errori

    End Sub

    ''' <summary>
    ''' Stores the description for layer scorri.Value + id; any text of at least one character is
    ''' accepted.
    ''' </summary>
    Public Sub DatiAssegnaDescr(ByVal id As Integer, ByVal tes As String)
        Dim inum As Integer
        err.SetError(CtrlDescri(id), "")
        inum = scorri.Value + id
        If tes.Length < 1 Then
            err.SetError(CtrlDescri(id), "Testo troppo corto!")
            Exit Sub
        End If
        gs_litolo(inum) = tes
    End Sub

    ''' <summary>
    ''' Pattern choices are stored without checks, and the swatch and main form are updated at once
    ''' instead of waiting for Leave.
    ''' </summary>
    Public Sub DatiAssegnaNret(ByVal ir As Integer, ByVal ind As Integer)
        Dim inum As Integer

        inum = scorri.Value + ir
        gs_punret(inum) = ind
        CtrlReti(ir).BackgroundImage = RetinoImmagine(ind)
        AggiornaPrincipale()
    End Sub

    ''' <summary>
    ''' Stores the OCR value for layer scorri.Value + iOCR with the same rules as gamma: it must
    ''' parse and not be negative.
    ''' </summary>
    Public Sub DatiAssegnaOCR(ByVal iOCR As Integer, ByVal tes As String)
        Dim errori As Double, inum As Integer

        err.SetError(CtrlOCR(iOCR), "")

        inum = scorri.Value + iOCR
        Try
            errori = Double.Parse(tes)
        Catch ex As System.Exception
            err.SetError(CtrlOCR(iOCR), ex.Message)
            Exit Sub
        End Try

        If errori < 0 Then
            err.SetError(CtrlOCR(iOCR), "Non sono ammessi valori negativi")
            Exit Sub
        End If

        gs_OCR(inum) = errori

    End Sub

    ''' <summary>
    ''' Maps a row number 0–3 to that row's control; any other number returns Nothing, so callers
    ''' must keep row numbers in that range. The six functions below work the same way for the other
    ''' columns.
    ''' </summary>
    Public Function CtrlNi(ByVal i As Integer) As Label
        If i = 0 Then
            Return n1
        ElseIf i = 1 Then
            Return n2
        ElseIf i = 2 Then
            Return n3
        ElseIf i = 3 Then
            Return n4
        Else
            Return Nothing
        End If
    End Function

    Public Function CtrlZi(ByVal i As Integer) As TextBox
        If i = 0 Then
            Return z1
        ElseIf i = 1 Then
            Return z2
        ElseIf i = 2 Then
            Return z3
        ElseIf i = 3 Then
            Return z4
        Else
            Return Nothing
        End If
    End Function

    Public Function CtrlDescri(ByVal i As Integer) As TextBox
        If i = 0 Then
            Return descr1
        ElseIf i = 1 Then
            Return descr2
        ElseIf i = 2 Then
            Return descr3
        ElseIf i = 3 Then
            Return descr4
        Else
            Return Nothing
        End If
    End Function

    Public Function CtrlGamma(ByVal i As Integer) As TextBox
        If i = 0 Then
            Return gamma1
        ElseIf i = 1 Then
            Return gamma2
        ElseIf i = 2 Then
            Return gamma3
        ElseIf i = 3 Then
            Return gamma4
        Else
            Return Nothing
        End If
    End Function

    Public Function CtrlNreti(ByVal i As Integer) As ComboBox
        If i = 0 Then
            Return nret1
        ElseIf i = 1 Then
            Return nret2
        ElseIf i = 2 Then
            Return nret3
        ElseIf i = 3 Then
            Return nret4
        Else
            Return Nothing
        End If
    End Function

    Public Function CtrlReti(ByVal i As Integer) As PictureBox
        If i = 0 Then
            Return ret1
        ElseIf i = 1 Then
            Return ret2
        ElseIf i = 2 Then
            Return ret3
        ElseIf i = 3 Then
            Return ret4
        Else
            Return Nothing
        End If
    End Function

    Public Function CtrlOCR(ByVal i As Integer) As TextBox
        If i = 0 Then
            Return OCR1
        ElseIf i = 1 Then
            Return OCR2
        ElseIf i = 2 Then
            Return OCR3
        ElseIf i = 3 Then
            Return OCR4
        Else
            Return Nothing
        End If
    End Function

#End Region

    Private Sub tasto_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tasto_agg.Click
        ' The add button is already disabled in demo mode; this check also blocks the click path.
        If g_dp.DemoAttiva Then
            MessageBox.Show("Operazione non consentita in modalità DEMO", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        TabAggiungi()
    End Sub

    Private Sub tasto_eliult_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tasto_eliult.Click
        TabEliminaUltimo()
    End Sub

    Private Sub Conferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Conferma.Click
        Dim ris As DialogResult
        Dim i As Integer
        Dim traslaz As Double

        If Not gs_quosup(0) = 0 Then
            ' The first layer's quota must be exactly zero. On Yes every quota is moved by the
            ' same amount, so gaps and order are kept: -0.5, -2, -6 become 0, -1.5, -5.5. The form
            ' then stays open for a second confirmation. On No nothing changes.
            ris = MessageBox.Show("La quota del primo strato deve essere uguale a zero." & Chr(13) & Chr(10) & "Si vuole che il programma ricalcoli automaticamente le quote?" & Chr(13) & Chr(10) & "Rispondendo no non verrà modificato niente.", "IS GeoStrati", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
            If ris = DialogResult.Yes Then
                traslaz = -gs_quosup(0)
                For i = 0 To gs_nrostr - 1
                    gs_quosup(i) = gs_quosup(i) + traslaz
                Next i
                TabRiempi()
            Else
                Exit Sub
            End If
        Else
            ' The form closes only when the first quota is already zero, and gs_classif is then
            ' cleared.
            gs_classif = False
            Me.Close()
        End If

    End Sub

    Private Sub Annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Annulla.Click
        ' Edits were written live into the globals, so the snapshot is restored and the main form
        ' redrawn before closing.
        gs_classif = False
        backup_ripristina()
        AggiornaPrincipale()
        Me.Close()
    End Sub

    ' determina se è  selezionata l'aggiunta o l'eliminazione di strati 
    Private Sub AggEli_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AggEli.Click
        ' Switches between delete mode ("E", salmon) and add mode ("A", spring green); the
        ' row-number double-click handlers read this text to choose the action.
        If g_dp.DemoAttiva Then
            MessageBox.Show("Operazione non consentita in modalità DEMO", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        If AggEli.Text = "E" Then
            AggEli.Text = "A"
            AggEli.BackColor = Color.FromName("SpringGreen")
        Else
            AggEli.Text = "E"
            AggEli.BackColor = Color.FromName("Salmon")
        End If
    End Sub

    Private Sub n1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles n1.DoubleClick
        Dim indice As Integer

        If g_dp.DemoAttiva Then
            MessageBox.Show("Operazione non consentita in modalità DEMO", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' The label text is set by TabRiempi to the absolute layer number plus one, so label "6"
        ' gives layer 5 whatever the scroll position.
        indice = Integer.Parse(n1.Text) - 1
        If AggEli.Text = "E" Then
            TabEliminaSelezionato(indice)
        Else
            TabAggiungiSelezionato(indice)
        End If

    End Sub

    Private Sub n2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles n2.DoubleClick
        Dim indice As Integer

        If g_dp.DemoAttiva Then
            MessageBox.Show("Operazione non consentita in modalità DEMO", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Same as n1: the label's layer number minus one, then delete or add depending on the
        ' toggle.
        indice = Integer.Parse(n2.Text) - 1
        If AggEli.Text = "E" Then
            TabEliminaSelezionato(indice)
        Else
            TabAggiungiSelezionato(indice)
        End If

    End Sub

    Private Sub n3_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles n3.DoubleClick
        Dim indice As Integer

        If g_dp.DemoAttiva Then
            MessageBox.Show("Operazione non consentita in modalità DEMO", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Same as n1 for the third row.
        indice = Integer.Parse(n3.Text) - 1
        If AggEli.Text = "E" Then
            TabEliminaSelezionato(indice)
        Else
            TabAggiungiSelezionato(indice)
        End If

    End Sub

    Private Sub n4_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles n4.DoubleClick
        Dim indice As Integer

        If g_dp.DemoAttiva Then
            MessageBox.Show("Operazione non consentita in modalità DEMO", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Same as n1 for the fourth row.
        indice = Integer.Parse(n4.Text) - 1
        If AggEli.Text = "E" Then
            TabEliminaSelezionato(indice)
        Else
            TabAggiungiSelezionato(indice)
        End If

    End Sub

    Private Sub ElimTutti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ElimTutti.Click
        ' No demo check here; TabEliminaTutti keeps only the first layer.
        TabEliminaTutti()
    End Sub

    Private Sub num_spesultimo_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_spesultimo.ISNumTextChanging
        err.SetError(num_spesultimo, "")
        ' Only values from 50 up to but not including 10000 are let through. Accepted input is
        ' stored in metres, and the control is rewritten from the stored value before the main
        ' form redraws. Rejected input leaves ConsentiModifica unset and shows an error marker.
        If (e.ValoreNuovo >= 50) And (e.ValoreNuovo < 10000) Then
            e.ConsentiModifica = True
            gs_hultst = MideVan.UMis.ConvertiLunghezza(e.ValoreNuovo, MideVan.UMis.UnitaLunghezza.mm, MideVan.UMis.UnitaLunghezza.m)
            AggiornaControlli()
            AggiornaPrincipale()
        Else
            err.SetError(num_spesultimo, "Valore non corretto")
        End If
    End Sub
End Class
