Imports MideVan

'-----------------------------------------------------------
' Dialoghi dei dati: generali, normativa, strati, falda, terreni, carichi
'-----------------------------------------------------------

''' <summary>Dati generali del progetto, riportati nella relazione.</summary>
Public Class DatiGenerali
    Inherits FrmDati
    Public Sub New()
        Text = "Dati generali"
        Testo("Titolo", gp_titolo, Sub(v) gp_titolo = v)
        Testo("Committente", gp_commit, Sub(v) gp_commit = v)
        Testo("Località", gp_locali, Sub(v) gp_locali = v)
        Testo("Progettista", gp_proget, Sub(v) gp_proget = v)
        PulsantiConferma()
    End Sub
End Class

''' <summary>Normativa di riferimento e azione sismica.</summary>
Public Class Normativa
    Inherits FrmDati
    Public Sub New()
        Text = "Normativa"
        ' gp_norma is also used as an index into the same list of names in TestoRiassunto, so both
        ' lists and the Norma enum must keep one order.
        Scelta("Normativa", New String() {"Nessuna", "D.M. 1988 + D.M. 1996", "Eurocodice 7 + Ordinanza 3274", "Nuove Norme Tecniche 2008"}, gp_norma, Sub(v) gp_norma = CType(v, Norma))
        Spunta("Azione sismica pseudostatica", gp_attsis, Sub(v) gp_attsis = v)
        Numero("Coefficiente sismico orizzontale kh", gp_kh, Sub(v) gp_kh = v)
        Numero("Coefficiente sismico verticale kv", gp_kv, Sub(v) gp_kv = v)
        ' The minimum factors in this note are fixed text and are not read from the calculation.
        Nota("Fattori di sicurezza minimi: D.M. 1988 1.30, Eurocodice 7 1.00 con i coefficienti M2, NTC 2008 1.10 (A2+M2+R2).")
        PulsantiConferma()
    End Sub
End Class

''' <summary>
''' Modo di inserimento degli strati: a mano sul disegno (Retry), da coordinate o da file (OK),
''' oppure eliminazione di tutti gli strati (Abort).
''' </summary>
Public Class InserimentoStrati
    Inherits FrmDati
    ''' <summary>
    ''' Importa and Coordinate use DialogResult.None so the form stays open if they fail; on success
    ''' they set DialogResult themselves. Elimina returns Abort and Disegna returns Retry, leaving
    ''' the work to the caller.
    ''' </summary>
    Public Sub New()
        Text = "Inserimento strati"
        Nota("Gli strati sono poligoni chiusi. Il file di coordinate ha una coppia x y per riga (in metri); una riga vuota separa gli strati.")
        Pulsante("Annulla", DialogResult.Cancel, False)
        Pulsante("Elimina tutti gli strati", DialogResult.Abort, False)
        Pulsante("Importa coordinate...", DialogResult.None, False, AddressOf Importa)
        Pulsante("Strato da coordinate...", DialogResult.None, False, AddressOf Coordinate)
        Pulsante("Disegna strato", DialogResult.Retry, False, Sub() gp_profil = InserimStrati.disegno)
    End Sub

    ' In versione dimostrativa al più due strati.
    Private Function StratoConsentito() As Boolean
        ' In demo mode, a new layer is refused once two exist. For example, with gp_numstra = 2
        ' the test 2 > 1 blocks a third, while with 1 layer a second is allowed.
        If g_dp.DemoAttiva AndAlso gp_numstra > 1 Then
            MessageBox.Show("In versione demo non è possibile inserire" & vbCrLf & "più di due strati.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If
        Return True
    End Function

    Private Sub Coordinate()
        If Not StratoConsentito() Then Exit Sub
        Dim f As New FrmDati With {.Text = "Strato da coordinate"}
        Dim pol As New G2dPoligono
        ' The nested form starts with an empty table. Its callback adds each row to pol as a
        ' vertex, in table order.
        f.Tabella(New String() {"x [m]", "y [m]"}, New List(Of Double()), Sub(r) r.ForEach(Sub(v) pol.Aggiungi(v(0), v(1))))
        f.PulsantiConferma()
        If f.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        ' The warning text gives the reason for rejection: fewer than three vertices that are not
        ' all in line.
        If Not AggiungiStrato(pol, True) Then
            MessageBox.Show("Lo strato deve avere almeno tre vertici non allineati.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        gp_profil = InserimStrati.inscoord
        DialogResult = DialogResult.OK
    End Sub

    Private Sub Importa()
        Using dlg As New OpenFileDialog With {.Filter = "Coordinate (*.txt;*.csv)|*.txt;*.csv|Tutti i file (*.*)|*.*"}
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            Dim pol As New G2dPoligono
            ' An empty line is appended so the last block closes a layer even when the file has no
            ' trailing blank line. Fields may be separated by spaces, semicolons or tabs. Any line
            ' that does not yield two numbers, such as a blank line or a header, ends the current
            ' polygon if it already has vertices.
            For Each riga As String In IO.File.ReadAllLines(dlg.FileName).Concat(New String() {""})
                Dim parti() As String = riga.Split(New Char() {" "c, ";"c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                Dim x, y As Double
                If parti.Length >= 2 AndAlso LeggiNumero(parti(0), x) AndAlso LeggiNumero(parti(1), y) Then
                    pol.Aggiungi(x, y)
                ElseIf pol.NumVertici > 0 Then
                    ' In demo mode the import stops at the limit; layers already added stay in
                    ' place.
                    If Not StratoConsentito() Then Exit For
                    AggiungiStrato(pol, True)
                    pol = New G2dPoligono
                End If
            Next
        End Using
        ' This is reached after any completed import, even one that added no layer.
        gp_profil = InserimStrati.impcoord
        DialogResult = DialogResult.OK
    End Sub
End Class

''' <summary>Coordinate dei vertici di tutti gli strati (numero dello strato, x, y).</summary>
Public Class CoordinateStrati
    Inherits FrmDati
    ''' <summary>
    ''' One row per vertex: the layer number counted from 1, then x and y.
    ''' </summary>
    Public Sub New()
        Text = "Coordinate strati"
        Dim righe As New List(Of Double())
        For i As Integer = 0 To gp_numstra - 1
            For j As Integer = 0 To gp_punstr(i) - 1
                righe.Add(New Double() {i + 1, gp_xistra(j, i), gp_yistra(j, i)})
            Next
        Next
        Tabella(New String() {"Strato", "x [m]", "y [m]"}, righe, AddressOf Imposta)
        Nota("Gli strati con meno di tre vertici sono eliminati.")
        PulsantiConferma()
    End Sub

    ''' <summary>
    ''' Rebuilds every layer from the table, grouped by layer number in ascending order. Groups with
    ''' fewer than three rows are dropped and the remaining layers are packed from index 0. Names
    ''' and terrains are copied first because packing overwrites the slots they would be read from.
    ''' For example, layers 1, 2 and 3 where layer 2 has two rows become new layers 0 and 1, taken
    ''' from old layers 0 and 2.
    ''' </summary>
    Private Sub Imposta(ByVal righe As List(Of Double()))
        Dim ter(MAXSTR) As Integer, nom(MAXSTR) As String
        Array.Copy(gp_terstr, ter, ter.Length)
        Array.Copy(gp_nomstr, nom, nom.Length)
        Dim n As Integer = 0
        For Each g In righe.GroupBy(Function(r) CInt(r(0))).OrderBy(Function(gr) gr.Key)
            If g.Count() < 3 OrElse n > MAXSTR Then Continue For
            ' Maps the layer number to its old index, clamped to the range 0 to MAXSTR, to take
            ' that layer's terrain and name.
            Dim i As Integer = Math.Max(0, Math.Min(MAXSTR, g.Key - 1))
            gp_terstr(n) = ter(i)
            gp_nomstr(n) = nom(i)
            ' Vertices beyond MAXPUN + 1 per layer are dropped, both in the count and in the Take
            ' below.
            gp_punstr(n) = Math.Min(g.Count(), MAXPUN + 1)
            Dim j As Integer = 0
            For Each r As Double() In g.Take(MAXPUN + 1)
                gp_xistra(j, n) = r(1)
                gp_yistra(j, n) = r(2)
                j += 1
            Next
            n += 1
        Next
        gp_numstra = n
        ' Called after gp_numstra is set, so it works on the rebuilt set of layers.
        ControllaOrientamentoProfilo()
    End Sub
End Class

''' <summary>
''' Falda: vertici del poligono dell'acqua (OK), disegno sul pendio (Retry) o eliminazione.
''' </summary>
Public Class Falda
    Inherits FrmDati
    Public Sub New()
        Text = "Falda"
        Spunta("Falda attiva nei calcoli", gp_attfal, Sub(v) gp_attfal = v)
        TabellaFalda(Me)
        Pulsante("Annulla", DialogResult.Cancel, False)
        ' Elimina returns the same OK as Conferma; the two differ only in that Elimina sets
        ' gp_npfalda to 0.
        Pulsante("Elimina falda", DialogResult.OK, False, Sub() gp_npfalda = 0)
        Pulsante("Disegna falda", DialogResult.Retry, True)
        AcceptButton = Pulsante("Conferma", DialogResult.OK, True)
    End Sub

    ''' <summary>Tabella dei vertici della falda.</summary>
    Public Shared Sub TabellaFalda(ByVal f As FrmDati)
        ' Shared by Falda and CoordinateFalda. The table is pre-filled from the current vertices.
        ' On return, the rows become a polygon passed to AggiungiFalda, and if it is rejected,
        ' gp_npfalda is set to 0.
        Dim righe As New List(Of Double())
        For j As Integer = 0 To gp_npfalda - 1
            righe.Add(New Double() {gp_xfalda(j), gp_yfalda(j)})
        Next
        f.Tabella(New String() {"x [m]", "y [m]"}, righe, Sub(r)
                                                              Dim pol As New G2dPoligono
                                                              r.ForEach(Sub(v) pol.Aggiungi(v(0), v(1)))
                                                              If Not AggiungiFalda(pol, False) Then gp_npfalda = 0
                                                          End Sub)
    End Sub
End Class

''' <summary>Coordinate dei vertici della falda.</summary>
Public Class CoordinateFalda
    Inherits FrmDati
    Public Sub New()
        Text = "Coordinate falda"
        Falda.TabellaFalda(Me)
        PulsantiConferma()
    End Sub
End Class

''' <summary>Terreni: nome, pesi di volume, coesione, attrito, coesione non drenata e colore.</summary>
Public Class ProprietàTerr
    Inherits FrmDati
    Private m_dgv As DataGridView

    Public Sub New()
        Text = "Proprietà terreni"
        m_dgv = New DataGridView With {.Width = 720, .Height = 280, .RowHeadersWidth = 30, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
        m_dgv.Columns.Add("nome", "Nome")
        ' The column order fixes the cell indices Imposta reads: 0 is the name, 1 to 5 are the
        ' numbers in this order, and 6 is the checkbox.
        For Each c As String In New String() {"γ [kN/m3]", "γsat [kN/m3]", "c' [kPa]", "φ' [°]", "cu [kPa]"}
            m_dgv.Columns.Add(c, c)
        Next
        m_dgv.Columns.Add(New DataGridViewCheckBoxColumn With {.HeaderText = "Non drenato"})
        For i As Integer = 0 To gp_numter - 1
            m_dgv.Rows.Add(gp_nomter(i), TestoNumero(gp_gamter(i)), TestoNumero(gp_gamsat(i)), TestoNumero(gp_coeter(i)), _
                           TestoNumero(gp_fiater(i)), TestoNumero(gp_cunter(i)), gp_nondre(i))
        Next
        Nota("I terreni si assegnano agli strati con Dati > Assegna terreni agli strati, trascinandoli sul disegno.")
        m_tab.Controls.Add(m_dgv, 0, m_tab.RowCount)
        m_tab.SetColumnSpan(m_dgv, 2)
        m_tab.RowCount += 1
        Pulsante("Annulla", DialogResult.Cancel, False)
        AcceptButton = Pulsante("Conferma", DialogResult.None, False, AddressOf Imposta)
    End Sub

    ''' <summary>
    ''' Works in two passes. EndEdit first commits the cell being typed in. The first pass validates
    ''' every numeric cell; the first bad one is coloured and the method returns with the form open
    ''' and nothing changed. Only when all cells are valid does the second pass overwrite the
    ''' terrain globals.
    ''' </summary>
    Private Sub Imposta()
        m_dgv.EndEdit()
        Dim n As Integer = 0
        Dim v(4) As Double
        For Each r As DataGridViewRow In m_dgv.Rows
            If r.IsNewRow Then Continue For
            For k As Integer = 0 To 4
                ' Empty cells (Nothing) are passed to LeggiNumero as empty text.
                If Not LeggiNumero(CStr(If(r.Cells(k + 1).Value, "")), v(k)) Then
                    r.Cells(k + 1).Style.BackColor = Color.MistyRose
                    Exit Sub
                End If
            Next
        Next
        For Each r As DataGridViewRow In m_dgv.Rows
            ' At most MAXTER + 1 rows are stored, at indices 0 to MAXTER.
            If r.IsNewRow OrElse n > MAXTER Then Continue For
            For k As Integer = 0 To 4
                LeggiNumero(CStr(r.Cells(k + 1).Value), v(k))
            Next
            ' A name cell holding Nothing gets a numbered default; for example, the third row
            ' becomes "Terreno 3".
            gp_nomter(n) = CStr(If(r.Cells(0).Value, "Terreno " & (n + 1)))
            gp_gamter(n) = v(0) : gp_gamsat(n) = v(1) : gp_coeter(n) = v(2) : gp_fiater(n) = v(3) : gp_cunter(n) = v(4)
            gp_nondre(n) = CBool(If(r.Cells(6).Value, False))
            ' The default colour is applied only to slots without one, so existing terrains keep
            ' their colours by position.
            If gp_colore(n).IsEmpty Then gp_colore(n) = Color.FromArgb(255, 200, 170, 110)
            n += 1
        Next
        ' At least one terrain always remains. If every row was deleted, n is 0 and gp_numter
        ' becomes 1, leaving slot 0 as it was.
        gp_numter = Math.Max(1, n)
        ' Layers whose terrain index no longer exists fall back to terrain 0. For example, when
        ' four terrains are cut to two, a layer using terrain 3 is set to 0.
        For i As Integer = 0 To gp_numstra - 1
            If gp_terstr(i) >= gp_numter Then gp_terstr(i) = 0
        Next
        g_dp.DatiModificati = True
        DialogResult = DialogResult.OK
    End Sub
End Class

''' <summary>Elenco dei terreni da trascinare sugli strati del disegno.</summary>
Public Class AssegnaTerreno
    Inherits FrmDati
    ''' <summary>
    ''' Dragging an item starts a drag that carries the terrain's index.
    ''' </summary>
    Private WithEvents m_lst As New ListBox With {.Width = 260, .Height = 200}

    Public Sub New()
        Text = "Assegna terreni"
        ShowInTaskbar = False
        Nota("Trascinare un terreno sullo strato a cui assegnarlo.")
        For i As Integer = 0 To gp_numter - 1
            m_lst.Items.Add(If(String.IsNullOrEmpty(gp_nomter(i)), "Terreno " & (i + 1), gp_nomter(i)))
        Next
        m_tab.Controls.Add(m_lst, 0, m_tab.RowCount)
        m_tab.SetColumnSpan(m_lst, 2)
        m_tab.RowCount += 1
        Pulsante("Chiudi", DialogResult.None, False, AddressOf Close)
    End Sub

    Private Sub m_lst_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles m_lst.MouseDown
        Dim i As Integer = m_lst.IndexFromPoint(e.Location)
        ' IndexFromPoint returns -1 when the pointer is not over an item, so a drag starts only on
        ' a real item and only with the left button.
        If e.Button = MouseButtons.Left AndAlso i >= 0 Then m_lst.DoDragDrop(New TerreniLista(i), DragDropEffects.Copy)
    End Sub
End Class

''' <summary>Nome e terreno dello strato gp_strclik.</summary>
Public Class ProprStrato
    Inherits FrmDati
    Public Sub New()
        ' A negative gp_strclik is read as layer 0.
        Dim i As Integer = Math.Max(0, gp_strclik)
        Text = "Proprietà strato"
        Testo("Nome", gp_nomstr(i), Sub(v) gp_nomstr(i) = v)
        ' Offers the names of terrains 0 to gp_numter - 1. The chosen index is stored in the
        ' layer's gp_terstr.
        Scelta("Terreno", Enumerable.Range(0, gp_numter).Select(Function(k) gp_nomter(k)).ToArray(), gp_terstr(i), Sub(v) gp_terstr(i) = v)
        PulsantiConferma()
    End Sub
End Class

''' <summary>Campi di un carico, comuni a Carichi e ProprCarico.</summary>
Public Module CampiDialoghi
    ''' <summary>
    ''' Binds every field of load k to its gp_ arrays. Carichi and ProprCarico both call it, so
    ''' their fields stay identical. The Tipo index 0 means concentrated, which PosizionaCarico
    ''' checks.
    ''' </summary>
    Public Sub CampiCarico(ByVal f As FrmDati, ByVal k As Integer)
        f.Testo("Nome", gp_nomcar(k), Sub(v) gp_nomcar(k) = v)
        f.Scelta("Tipo", New String() {"Concentrato [kN/m]", "Distribuito [kPa]"}, gp_tipcar(k), Sub(v) gp_tipcar(k) = v)
        f.Scelta("Durata", New String() {"Permanente", "Variabile"}, gp_durcar(k), Sub(v) gp_durcar(k) = CType(v, DurataCarico))
        f.Numero("Ascissa iniziale [m]", gp_xinizi(k), Sub(v) gp_xinizi(k) = v)
        f.Numero("Ascissa finale [m]", gp_xfinal(k), Sub(v) gp_xfinal(k) = v)
        f.Numero("Intensità iniziale", gp_qinizi(k), Sub(v) gp_qinizi(k) = v)
        f.Numero("Intensità finale", gp_qfinal(k), Sub(v) gp_qfinal(k) = v)
        f.Scelta("Direzione", New String() {"Verticale", "Normale al terreno", "Inclinata"}, gp_dircar(k), Sub(v) gp_dircar(k) = CType(v, DirezCarico))
        f.Numero("Inclinazione sulla verticale [°]", gp_inccar(k), Sub(v) gp_inccar(k) = v)
        f.Colore("Colore", gp_colcar(k), Sub(v) gp_colcar(k) = v)
    End Sub

    ''' <summary>Posiziona il carico k sul piano campagna tra le ascisse date, da sinistra a destra.</summary>
    Public Sub PosizionaCarico(ByVal k As Integer)
        ' A concentrated load (type 0) gets its end x set equal to its start x. If the ends are
        ' reversed, both the ends and their intensities are swapped to run left to right. For
        ' example, x 8→3 with q 10→20 becomes x 3→8 with q 20→10. Both y values are then taken on
        ' the ground surface at the corrected x.
        If gp_tipcar(k) = 0 Then gp_xfinal(k) = gp_xinizi(k)
        If gp_xinizi(k) > gp_xfinal(k) Then
            Dim t As Double = gp_xinizi(k) : gp_xinizi(k) = gp_xfinal(k) : gp_xfinal(k) = t
            t = gp_qinizi(k) : gp_qinizi(k) = gp_qfinal(k) : gp_qfinal(k) = t
        End If
        gp_yinizi(k) = TrovaySuperiore(Correggix(gp_xinizi(k), 0))
        gp_yfinal(k) = TrovaySuperiore(Correggix(gp_xfinal(k), 0))
    End Sub
End Module

''' <summary>
''' Inserimento di un carico: il nuovo carico (o il segnaposto non attivo) si posiziona con le
''' ascisse (OK) o sul disegno (Retry).
''' </summary>
Public Class Carichi
    Inherits FrmDati
    Public m_prc As Principale
    Private m_nuovo As Boolean

    ''' <summary>
    ''' Picks which load to edit. An inactive selected slot is reused as it stands: a placeholder or
    ''' a load just placed on the drawing. Otherwise, while gp_numcar is at most MAXCAR, a new slot
    ''' is opened at index gp_numcar with default values. When neither applies, the active load
    ''' gp_carsel is edited.
    ''' </summary>
    Public Sub New()
        Text = "Carichi"
        If gp_caratt(gp_carsel) = False Then
            ' carico segnaposto o appena posizionato sul disegno
        ElseIf gp_numcar <= MAXCAR Then
            gp_carsel = gp_numcar
            gp_numcar += 1
            m_nuovo = True
            ' A new load stays inactive until it is confirmed. It starts as a distributed (type
            ' 1), permanent, vertical load of 10 at both ends.
            gp_caratt(gp_carsel) = False
            gp_nomcar(gp_carsel) = "Carico " & gp_numcar
            gp_colcar(gp_carsel) = Color.Coral
            gp_tipcar(gp_carsel) = 1
            gp_durcar(gp_carsel) = DurataCarico.permanente
            gp_qinizi(gp_carsel) = 10 : gp_qfinal(gp_carsel) = 10
            gp_dircar(gp_carsel) = DirezCarico.verticale
            gp_inccar(gp_carsel) = 0
        End If
        Dim k As Integer = gp_carsel
        CampiCarico(Me, k)
        Pulsante("Annulla", DialogResult.Cancel, False)
        ' Retry marks the load for placement on the drawing. OK clears that mark, activates the
        ' load and positions it from the typed x values.
        Pulsante("Posiziona sul disegno", DialogResult.Retry, True, Sub() gp_inserx(k) = 1)
        AcceptButton = Pulsante("Conferma", DialogResult.OK, True, Sub()
                                                                       gp_inserx(k) = 0
                                                                       gp_caratt(k) = True
                                                                       PosizionaCarico(k)
                                                                   End Sub)
    End Sub

    ''' <summary>
    ''' A new load is removed if the dialog is cancelled. OK activates the selected load. Retry
    ''' leaves it inactive, so the next opening reuses it as the placeholder.
    ''' </summary>
    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        If m_nuovo AndAlso DialogResult = DialogResult.Cancel Then EliminaTipoCarico(gp_carsel)
        If DialogResult = DialogResult.OK Then gp_caratt(gp_carsel) = True
        MyBase.OnFormClosed(e)
    End Sub
End Class

''' <summary>Proprietà del carico gp_carsel (Yes alla conferma).</summary>
Public Class ProprCarico
    Inherits FrmDati
    ''' <summary>
    ''' The dialog confirms with Yes, and only on Yes is the load positioned again on the ground
    ''' surface after closing.
    ''' </summary>
    Public Sub New()
        Text = "Proprietà carico"
        Dim k As Integer = gp_carsel
        CampiCarico(Me, k)
        Spunta("Carico attivo", gp_caratt(k), Sub(v) gp_caratt(k) = v)
        PulsantiConferma(DialogResult.Yes)
        AddHandler FormClosed, Sub() If DialogResult = DialogResult.Yes Then PosizionaCarico(k)
    End Sub
End Class
