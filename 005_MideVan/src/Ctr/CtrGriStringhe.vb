Imports System.Collections.ObjectModel
Imports System.ComponentModel

''' <summary>
''' Griglia di stringhe modificabile. Le colonne (GriTitoloColonne) dicono il tipo dei dati
''' (testo, numero con la sua grandezza, elenco di stringhe, casella di spunta, colore, cella
''' disegnata dal chiamante); le righe (GriTitoloRighe) ne danno titoli e colori.
''' Un valore scritto dall'utente è proposto con ISGriTextChanging, che può rifiutarlo; se è
''' accettato la cella lo tiene e segue ISGriTextChanged. I valori impostati dal codice
''' (GriValoreStringa, GriValoreNumero, ...) non generano eventi.
''' </summary>
<DefaultEvent("ISGriTextChanging")> _
Partial Public Class CtrGriStringhe
    Inherits UserControl

    Public Event ISGriTextChanging(ByVal sender As Object, ByVal e As ISGriTextChangingEventArgs)
    Public Event ISGriTextChanged(ByVal sender As Object, ByVal e As ISGriIndexEventArgs)
    Public Event ISGriSelectedIndexChanged(ByVal sender As Object, ByVal e As ISGriSelectedIndexChangedEventArgs)
    Public Event ISGriMouseClick(ByVal sender As Object, ByVal e As ISGriMouseClickEventArgs)
    Public Event ISGriMouseDoubleClick(ByVal sender As Object, ByVal e As ISGriMouseDoubleClickEventArgs)
    Public Event ISGriUserPaint(ByVal sender As Object, ByVal e As ISGriUserPaintEventArgs)
    Public Event ISGriPaste(ByVal sender As Object, ByVal e As ISGriClipboardEventArgs)

    Private WithEvents c_gri As DataGridView
    Private WithEvents c_men As ContextMenuStrip
    Private WithEvents c_ele As ComboBox
    Private ReadOnly m_col As TabColonne
    Private ReadOnly m_rig As New List(Of TabRiga)
    Private ReadOnly m_rro As ReadOnlyCollection(Of TabRiga)
    Private m_modo As TabModo = TabModo.Normale
    Private m_seg As TabTipoSegnalazione = TabTipoSegnalazione.Nessuna
    Private m_csv As Boolean
    Private m_sempre As Boolean
    Private m_tutto As Boolean = True
    Private m_niente As Boolean = True
    Private m_sel As Integer = -1
    Private m_int As Boolean
    Private m_edi As Boolean
    Private m_txv As String
    Private m_pen As Boolean
    Private m_val As Object
    Private m_acc As Boolean

    Public Sub New()
        m_col = New TabColonne(Me)
        m_rro = New ReadOnlyCollection(Of TabRiga)(m_rig)
        c_gri = New DataGridView()
        c_men = New ContextMenuStrip()
        c_ele = New ComboBox()
        c_ele.DropDownStyle = ComboBoxStyle.DropDownList
        c_ele.Visible = False
        Me.SuspendLayout()
        With c_gri
            .Dock = DockStyle.Fill
            .BorderStyle = BorderStyle.None
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeRows = False
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            .EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            .EnableHeadersVisualStyles = False
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable
            .ShowCellToolTips = True
            .ContextMenuStrip = c_men
        End With
        Me.Controls.Add(c_gri)
        c_gri.Controls.Add(c_ele)
        ColoriSelezione(False)
        Me.Size = New Size(200, 150)
        Me.ResumeLayout(False)
    End Sub

#Region " Proprietà "

    ''' <summary>Titoli e tipi delle colonne.</summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property GriTitoloColonne() As TabColonne
        Get
            Return m_col
        End Get
    End Property

    ''' <summary>Titoli e colori delle righe (tanti quante le righe).</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GriTitoloRighe() As ReadOnlyCollection(Of TabRiga)
        Get
            Return m_rro
        End Get
    End Property

    ''' <summary>Numero delle righe: cambiarlo aggiunge o toglie righe in fondo.</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property GriNumRig() As Integer
        Get
            Return m_rig.Count
        End Get
        Set(ByVal value As Integer)
            Ristruttura(Sub() ImpostaNumRig(value))
        End Set
    End Property

    ''' <summary>Numero delle colonne.</summary>
    <Browsable(False)> _
    Public ReadOnly Property GriNumCol() As Integer
        Get
            Return m_col.Count
        End Get
    End Property

    ''' <summary>Larghezza della colonna dei titoli delle righe (sotto 4 pixel non si mostra).</summary>
    Public Property GriTitoloColLar() As Integer
        Get
            Return If(c_gri.RowHeadersVisible, c_gri.RowHeadersWidth, 0)
        End Get
        Set(ByVal value As Integer)
            c_gri.RowHeadersVisible = value >= 4
            If value >= 4 Then c_gri.RowHeadersWidth = value
        End Set
    End Property

    ''' <summary>Altezza della riga dei titoli delle colonne.</summary>
    Public Property GriTitoloRigAlt() As Integer
        Get
            Return c_gri.ColumnHeadersHeight
        End Get
        Set(ByVal value As Integer)
            c_gri.ColumnHeadersHeight = Math.Max(4, value)
        End Set
    End Property

    ''' <summary>Se vero nessuna cella si modifica.</summary>
    Public Property GriSolaLettura() As Boolean
        Get
            Return c_gri.ReadOnly
        End Get
        Set(ByVal value As Boolean)
            c_gri.ReadOnly = value
            ApplicaColonne()
        End Set
    End Property

    ''' <summary>Se vero si possono selezionare più celle o righe.</summary>
    Public Property GriSelezioneMultipla() As Boolean
        Get
            Return c_gri.MultiSelect
        End Get
        Set(ByVal value As Boolean)
            c_gri.MultiSelect = value
        End Set
    End Property

    ''' <summary>Se vero l'utente non cambia le dimensioni dei titoli e delle colonne.</summary>
    Public Property GriBloccaIntestazione() As Boolean
        Get
            Return Not c_gri.AllowUserToResizeColumns
        End Get
        Set(ByVal value As Boolean)
            c_gri.AllowUserToResizeColumns = Not value
        End Set
    End Property

    ''' <summary>Se vero la selezione resta evidenziata anche quando la griglia non ha il fuoco.</summary>
    Public Property GriMostraSempreSelezione() As Boolean
        Get
            Return m_sempre
        End Get
        Set(ByVal value As Boolean)
            m_sempre = value
            ColoriSelezione(value OrElse c_gri.Focused)
        End Set
    End Property

    ''' <summary>Se vero si copia (Ctrl+C) e si incolla (Ctrl+V) come tabella di testo.</summary>
    Public Property GriAttivaCSV() As Boolean
        Get
            Return m_csv
        End Get
        Set(ByVal value As Boolean)
            m_csv = value
            c_gri.ClipboardCopyMode = If(value, DataGridViewClipboardCopyMode.EnableWithoutHeaderText, DataGridViewClipboardCopyMode.Disable)
        End Set
    End Property

    ''' <summary>Se vero il menu della griglia offre "Seleziona tutto".</summary>
    Public Property GriSelezioneTuttoAttiva() As Boolean
        Get
            Return m_tutto
        End Get
        Set(ByVal value As Boolean)
            m_tutto = value
        End Set
    End Property

    ''' <summary>Se vero il menu della griglia offre "Seleziona niente".</summary>
    Public Property GriSelezioneNienteAttiva() As Boolean
        Get
            Return m_niente
        End Get
        Set(ByVal value As Boolean)
            m_niente = value
        End Set
    End Property

    ''' <summary>Modo in cui si segnala un valore rifiutato o non valido.</summary>
    Public Property GriSegnala() As TabTipoSegnalazione
        Get
            Return m_seg
        End Get
        Set(ByVal value As TabTipoSegnalazione)
            m_seg = value
        End Set
    End Property

    ''' <summary>Riga della prima cella selezionata (-1 se nessuna).</summary>
    <Browsable(False)> _
    Public ReadOnly Property GriSelRig() As Integer
        Get
            Dim r As Integer = -1
            For Each c As DataGridViewCell In c_gri.SelectedCells
                If r < 0 OrElse c.RowIndex < r Then r = c.RowIndex
            Next
            Return r
        End Get
    End Property

    ''' <summary>Colonna della prima cella selezionata (-1 se nessuna).</summary>
    <Browsable(False)> _
    Public ReadOnly Property GriSelCol() As Integer
        Get
            Dim k As Integer = -1
            For Each c As DataGridViewCell In c_gri.SelectedCells
                If k < 0 OrElse c.ColumnIndex < k Then k = c.ColumnIndex
            Next
            Return k
        End Get
    End Property

    Protected Overrides Sub OnBackColorChanged(ByVal e As EventArgs)
        MyBase.OnBackColorChanged(e)
        c_gri.BackgroundColor = Me.BackColor
    End Sub

#End Region

#Region " Impostazione "

    ''' <summary>
    ''' Imposta righe e colonne; le celle restano vuote. Se mantieni è falso le colonne
    ''' tornano quelle predefinite (testo senza titolo), altrimenti tengono le impostazioni.
    ''' </summary>
    Public Sub GriImposta(ByVal nrig As Integer, ByVal ncol As Integer, Optional ByVal mantieni As Boolean = False)
        Ristruttura(Sub()
                        ImpostaNumRig(0)
                        If Not mantieni Then m_col.Clear()
                        While m_col.Count > ncol
                            m_col.RemoveAt(m_col.Count - 1)
                        End While
                        While m_col.Count < ncol
                            m_col.Add(New TabColonna())
                        End While
                        ImpostaNumRig(nrig)
                    End Sub)
    End Sub

    ''' <summary>Come GriImposta(0, ncol, mantieni), con le colonne disposte secondo modo.</summary>
    Public Sub GriImposta(ByVal modo As TabModo, ByVal ncol As Integer, Optional ByVal mantieni As Boolean = False)
        m_modo = modo
        GriImposta(0, ncol, mantieni)
    End Sub

    ''' <summary>Aggiunge n righe in fondo.</summary>
    Public Sub GriAggRig(ByVal n As Integer)
        Ristruttura(Sub() ImpostaNumRig(m_rig.Count + n))
    End Sub

    ''' <summary>
    ''' Toglie n righe a partire dalla riga i; con rinumera i titoli delle righe tornano 1, 2, ...
    ''' </summary>
    Public Sub GriEliRig(ByVal i As Integer, ByVal n As Integer, ByVal rinumera As Boolean)
        Ristruttura(Sub()
                        For k As Integer = 1 To n
                            If i >= m_rig.Count Then Exit For
                            m_rig(i).m_gri = Nothing
                            m_rig.RemoveAt(i)
                            If i < c_gri.Rows.Count Then c_gri.Rows.RemoveAt(i)
                        Next
                        If rinumera Then
                            For k As Integer = 0 To m_rig.Count - 1
                                m_rig(k).Titolo = (k + 1).ToString
                            Next
                        End If
                    End Sub)
    End Sub

    ' Esegue un cambio di struttura senza eventi di selezione, poi segnala la selezione nuova.
    Private Sub Ristruttura(ByVal azione As Action)
        Dim sel As Integer = m_sel
        m_int = True
        Try
            azione()
            If sel < 0 Then c_gri.ClearSelection()
        Finally
            m_int = False
        End Try
        ControllaSelezione()
    End Sub

    Private Sub ImpostaNumRig(ByVal n As Integer)
        n = Math.Max(0, n)
        While m_rig.Count > n
            m_rig(m_rig.Count - 1).m_gri = Nothing
            m_rig.RemoveAt(m_rig.Count - 1)
        End While
        While m_rig.Count < n
            m_rig.Add(New TabRiga(Me, (m_rig.Count + 1).ToString))
        End While
        SincronizzaRighe()
    End Sub

    ' Porta le righe della griglia al numero dei titoli (servono colonne per avere righe).
    Private Sub SincronizzaRighe()
        If c_gri.Columns.Count = 0 Then Exit Sub
        While c_gri.Rows.Count > m_rig.Count
            c_gri.Rows.RemoveAt(c_gri.Rows.Count - 1)
        End While
        Dim i0 As Integer = c_gri.Rows.Count
        If m_rig.Count > i0 Then c_gri.Rows.Add(m_rig.Count - i0)
        For i As Integer = i0 To m_rig.Count - 1
            ApplicaRiga(i)
        Next
    End Sub

    Friend Sub ColonnaInserita(ByVal j As Integer)
        c_gri.Columns.Insert(j, NuovaColonna(m_col(j)))
        ApplicaColonne()
        SincronizzaRighe()
    End Sub

    Friend Sub ColonnaRimossa(ByVal j As Integer)
        c_gri.Columns.RemoveAt(j)
        ApplicaColonne()
    End Sub

    Friend Sub AggiornaColonna(ByVal tc As TabColonna, ByVal tipo As Boolean)
        Dim j As Integer = m_col.IndexOf(tc)
        If j < 0 OrElse j >= c_gri.Columns.Count Then Exit Sub
        If tipo Then
            Dim sel As Integer = m_sel
            m_int = True
            c_gri.Columns.RemoveAt(j)
            c_gri.Columns.Insert(j, NuovaColonna(tc))
            If c_gri.Rows.Count = 0 Then SincronizzaRighe()
            If sel < 0 Then c_gri.ClearSelection()
            m_int = False
        End If
        ApplicaColonne()
    End Sub

    Friend Sub AggiornaRiga(ByVal tr As TabRiga)
        Dim i As Integer = m_rig.IndexOf(tr)
        If i >= 0 AndAlso i < c_gri.Rows.Count Then ApplicaRiga(i)
    End Sub

    Private Function NuovaColonna(ByVal tc As TabColonna) As DataGridViewColumn
        Dim dc As DataGridViewColumn
        Select Case tc.TipoDato
            Case TabTipoDato.Booleano
                dc = New DataGridViewCheckBoxColumn()
            Case Else
                dc = New DataGridViewTextBoxColumn()
                dc.ValueType = GetType(String)
        End Select
        dc.SortMode = DataGridViewColumnSortMode.NotSortable
        Return dc
    End Function

    ' Titoli, larghezze e colori di tutte le colonne (l'ultima può estendersi al bordo).
    Private Sub ApplicaColonne()
        For j As Integer = 0 To Math.Min(m_col.Count, c_gri.Columns.Count) - 1
            Dim tc As TabColonna = m_col(j)
            Dim dc As DataGridViewColumn = c_gri.Columns(j)
            Dim sim As String = UMis.SimboloUnita(tc.TipoDatoGrandezza, tc.TipoDatoIndiceUnita)
            dc.HeaderText = If(String.IsNullOrEmpty(sim), tc.Titolo, tc.Titolo & " [" & sim & "]")
            dc.ToolTipText = tc.Descrizione
            dc.HeaderCell.Style.ForeColor = tc.ColTesto
            dc.HeaderCell.Style.BackColor = tc.ColSfondo
            Dim est As Boolean = (m_modo = TabModo.EstesaColonna AndAlso j = m_col.Count - 1)
            dc.AutoSizeMode = If(est, DataGridViewAutoSizeColumnMode.Fill, DataGridViewAutoSizeColumnMode.NotSet)
            If Not est Then dc.Width = Math.Max(dc.MinimumWidth, tc.Larghezza)
            ' Caselle di spunta, elenchi e colori si cambiano solo con un click (CambiaConClick).
            Dim sl As Boolean = tc.SolaLettura OrElse tc.TipoDato = TabTipoDato.Etichetta OrElse tc.TipoDato = TabTipoDato.PittoGrafica _
                OrElse tc.TipoDato = TabTipoDato.Booleano OrElse tc.TipoDato = TabTipoDato.Colore OrElse tc.TipoDato = TabTipoDato.ElencoStringhe
            If Not c_gri.ReadOnly AndAlso dc.ReadOnly <> sl Then dc.ReadOnly = sl
            If tc.Allineamento <> DataGridViewContentAlignment.NotSet Then
                dc.DefaultCellStyle.Alignment = tc.Allineamento
            ElseIf tc.TipoDato = TabTipoDato.Numero OrElse tc.TipoDato = TabTipoDato.TestoNumero Then
                dc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
        Next
    End Sub

    Private Sub ApplicaRiga(ByVal i As Integer)
        Dim tr As TabRiga = m_rig(i)
        Dim r As DataGridViewRow = c_gri.Rows(i)
        r.HeaderCell.Value = tr.Titolo
        r.HeaderCell.ToolTipText = tr.Descrizione
        r.HeaderCell.Style.BackColor = tr.ColSfondo
        r.DefaultCellStyle.ForeColor = If(tr.UsaColoriCelle, tr.ColTestoCelle, Color.Empty)
        r.DefaultCellStyle.BackColor = If(tr.UsaColoriCelle, tr.ColSfondoCelle, Color.Empty)
        If Not c_gri.ReadOnly AndAlso r.ReadOnly <> tr.SolaLettura Then r.ReadOnly = tr.SolaLettura
        If tr.Altezza > 0 Then r.Height = tr.Altezza
    End Sub

#End Region

#Region " Valori "

    ''' <summary>Testo della cella (per i numeri, come è mostrato).</summary>
    <Browsable(False)> _
    Public Property GriValoreStringa(ByVal r As Integer, ByVal c As Integer) As String
        Get
            Dim v As Object = c_gri.Rows(r).Cells(c).Value
            If v Is Nothing Then Return ""
            If m_col(c).TipoDato = TabTipoDato.Numero Then Return m_col(c).TipoDatoOpzioniNumero.Testo(Mostrato(c, CDbl(v)))
            Return v.ToString
        End Get
        Set(ByVal value As String)
            Dim v As Double
            Select Case m_col(c).TipoDato
                Case TabTipoDato.Numero
                    If CtrTesto.LeggiNumero(value, v) Then c_gri.Rows(r).Cells(c).Value = Programma(c, v)
                Case TabTipoDato.Booleano
                    c_gri.Rows(r).Cells(c).Value = CBool(value)
                Case Else
                    c_gri.Rows(r).Cells(c).Value = value
            End Select
        End Set
    End Property

    ' I numeri delle celle sono nell'unità del programma (indice 0 delle unità della grandezza
    ' della colonna); si mostrano e si scrivono nell'unità di indice TipoDatoIndiceUnita.
    Private Function Mostrato(ByVal c As Integer, ByVal v As Double) As Double
        Return UMis.Converti(v, m_col(c).TipoDatoGrandezza.Dimensione, 0, m_col(c).TipoDatoIndiceUnita)
    End Function

    Private Function Programma(ByVal c As Integer, ByVal v As Double) As Double
        Return UMis.Converti(v, m_col(c).TipoDatoGrandezza.Dimensione, m_col(c).TipoDatoIndiceUnita, 0)
    End Function

    ''' <summary>Numero della cella, nell'unità del programma (0 se la cella non ha un numero).</summary>
    <Browsable(False)> _
    Public Property GriValoreNumero(ByVal r As Integer, ByVal c As Integer) As Double
        Get
            Dim v As Object = c_gri.Rows(r).Cells(c).Value
            Dim d As Double
            If TypeOf v Is Double Then Return CDbl(v)
            If v IsNot Nothing AndAlso CtrTesto.LeggiNumero(v.ToString, d) Then Return Programma(c, d)
            Return 0
        End Get
        Set(ByVal value As Double)
            Select Case m_col(c).TipoDato
                Case TabTipoDato.Numero
                    c_gri.Rows(r).Cells(c).Value = value
                Case TabTipoDato.TestoNumero
                    c_gri.Rows(r).Cells(c).Value = m_col(c).TipoDatoOpzioniNumero.Testo(Mostrato(c, value))
                Case Else
                    c_gri.Rows(r).Cells(c).Value = value.ToString
            End Select
        End Set
    End Property

    ''' <summary>Indice in TipoDatoElenco della stringa della cella (-1 se non vi è).</summary>
    <Browsable(False)> _
    Public Property GriValoreIndice(ByVal r As Integer, ByVal c As Integer) As Integer
        Get
            Return Array.IndexOf(m_col(c).TipoDatoElenco, c_gri.Rows(r).Cells(c).Value)
        End Get
        Set(ByVal value As Integer)
            Dim ele As String() = m_col(c).TipoDatoElenco
            c_gri.Rows(r).Cells(c).Value = If(value >= 0 AndAlso value < ele.Length, ele(value), Nothing)
        End Set
    End Property

    <Browsable(False)> _
    Public Property GriValoreBooleano(ByVal r As Integer, ByVal c As Integer) As Boolean
        Get
            Dim v As Object = c_gri.Rows(r).Cells(c).Value
            Return v IsNot Nothing AndAlso CBool(v)
        End Get
        Set(ByVal value As Boolean)
            c_gri.Rows(r).Cells(c).Value = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property GriValoreColore(ByVal r As Integer, ByVal c As Integer) As Color
        Get
            Dim v As Object = c_gri.Rows(r).Cells(c).Value
            Return If(TypeOf v Is Color, CType(v, Color), Color.Empty)
        End Get
        Set(ByVal value As Color)
            c_gri.Rows(r).Cells(c).Value = value
        End Set
    End Property

    ''' <summary>
    ''' Rende leggibili come le celle della griglia i testi di una tabella (es. incollata dagli
    ''' appunti): nelle colonne di numeri ogni testo, nell'unità mostrata, diventa il numero
    ''' nell'unità del programma scritto nella cultura corrente. Restituisce Nothing se un testo di
    ''' una colonna di numeri non è un numero.
    ''' </summary>
    Public Function GriTraduciValoriStringhe(ByVal m As String(,)) As String(,)
        If m Is Nothing Then Return Nothing
        Dim t(m.GetLength(0) - 1, m.GetLength(1) - 1) As String
        For i As Integer = 0 To m.GetLength(0) - 1
            For j As Integer = 0 To m.GetLength(1) - 1
                t(i, j) = m(i, j)
                If j < m_col.Count AndAlso (m_col(j).TipoDato = TabTipoDato.Numero OrElse m_col(j).TipoDato = TabTipoDato.TestoNumero) Then
                    Dim v As Double
                    If Not CtrTesto.LeggiNumero(m(i, j), v) Then Return Nothing
                    t(i, j) = Programma(j, v).ToString
                End If
            Next
        Next
        Return t
    End Function

#End Region

#Region " Selezione "

    ''' <summary>
    ''' Numero delle righe selezionate; i1 e i2 ricevono la prima e l'ultima (-1 se nessuna).
    ''' </summary>
    Public Function GriSelRighe(ByRef i1 As Integer, ByRef i2 As Integer) As Integer
        Dim righe As New HashSet(Of Integer)
        For Each c As DataGridViewCell In c_gri.SelectedCells
            righe.Add(c.RowIndex)
        Next
        If righe.Count = 0 Then
            i1 = -1
            i2 = -1
        Else
            i1 = righe.Min
            i2 = righe.Max
        End If
        Return righe.Count
    End Function

    ''' <summary>Seleziona la riga i (fuori dalle righe: nessuna).</summary>
    Public Sub GriAttivaRiga(ByVal i As Integer)
        If i < 0 OrElse i >= c_gri.Rows.Count OrElse c_gri.Columns.Count = 0 Then
            c_gri.ClearSelection()
            Exit Sub
        End If
        c_gri.CurrentCell = c_gri.Rows(i).Cells(0)
        c_gri.ClearSelection()
        c_gri.Rows(i).Selected = True
    End Sub

    ''' <summary>Seleziona la cella (r, c).</summary>
    Public Sub GriAttivaCella(ByVal r As Integer, ByVal c As Integer)
        c_gri.CurrentCell = c_gri.Rows(r).Cells(c)
    End Sub

    ' Segnala la selezione se la riga selezionata è cambiata.
    Private Sub ControllaSelezione()
        If m_int Then Exit Sub
        Dim r As Integer = GriSelRig
        If r = m_sel Then Exit Sub
        m_sel = r
        RaiseEvent ISGriSelectedIndexChanged(Me, New ISGriSelectedIndexChangedEventArgs(r, GriSelCol))
    End Sub

    Private Sub c_gri_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles c_gri.SelectionChanged
        ' Mono svuota la selezione mentre distrugge la griglia: non è una scelta dell'utente.
        If Disposing OrElse IsDisposed Then Exit Sub
        ControllaSelezione()
    End Sub

    Private Sub ColoriSelezione(ByVal visibile As Boolean)
        c_gri.DefaultCellStyle.SelectionBackColor = If(visibile, SystemColors.Highlight, SystemColors.Window)
        c_gri.DefaultCellStyle.SelectionForeColor = If(visibile, SystemColors.HighlightText, SystemColors.WindowText)
    End Sub

    Private Sub c_gri_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles c_gri.Enter
        ColoriSelezione(True)
    End Sub

    Private Sub c_gri_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles c_gri.Leave
        ColoriSelezione(m_sempre)
    End Sub

#End Region

#Region " Modifica da parte dell'utente "

    ' Propone al gestore il testo scritto nella cella (r, c): restituisce il valore da tenere,
    ' o Nothing se il testo non è valido o è rifiutato.
    Private Function Proponi(ByVal r As Integer, ByVal c As Integer, ByVal testo As String) As Object
        Dim tc As TabColonna = m_col(c)
        Dim numero As Double
        Dim ind As Integer = -1
        Dim nuovo As Object = testo
        Select Case tc.TipoDato
            Case TabTipoDato.Numero, TabTipoDato.TestoNumero
                If Not CtrTesto.LeggiNumero(testo, numero) OrElse Not tc.TipoDatoOpzioniDecimale.Ammesso(numero) Then
                    Segnala(r, c, "Il testo non è un numero valido")
                    Return Nothing
                End If
                numero = Programma(c, numero)
                If tc.TipoDato = TabTipoDato.Numero Then nuovo = numero
            Case TabTipoDato.ElencoStringhe
                ind = Array.IndexOf(tc.TipoDatoElenco, testo)
                If ind < 0 Then Return Nothing
            Case Else
                CtrTesto.LeggiNumero(testo, numero)
        End Select
        Dim e As New ISGriTextChangingEventArgs(r, c, testo, numero, ind, False, Color.Empty)
        Return Consenti(e, nuovo)
    End Function

    ' Genera ISGriTextChanging: restituisce nuovo se il gestore lo accetta, altrimenti Nothing.
    Private Function Consenti(ByVal e As ISGriTextChangingEventArgs, ByVal nuovo As Object) As Object
        RaiseEvent ISGriTextChanging(Me, e)
        If Not e.ConsentiModifica Then
            Segnala(e.IRig, e.ICol, "Valore non accettato")
            Return Nothing
        End If
        Segnala(e.IRig, e.ICol, "")
        Return nuovo
    End Function

    Private Sub Segnala(ByVal r As Integer, ByVal c As Integer, ByVal testo As String)
        If m_seg = TabTipoSegnalazione.Cella Then c_gri.Rows(r).Cells(c).ErrorText = testo
    End Sub

    Private Sub c_gri_CellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles c_gri.CellBeginEdit
        Dim v As Object = c_gri.Rows(e.RowIndex).Cells(e.ColumnIndex).FormattedValue
        m_txv = If(v Is Nothing, "", v.ToString)
        m_edi = True
        m_pen = False
        m_acc = False
    End Sub

    ' Alla fine della modifica il testo scritto è proposto al gestore; il valore da tenere (il
    ' nuovo o, se rifiutato, quello di prima) si scrive nella cella quando la griglia vi
    ' ripone il testo.
    Private Sub c_gri_CellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs) Handles c_gri.CellValidating
        If Not m_edi Then Exit Sub
        m_edi = False
        Dim testo As String = If(e.FormattedValue Is Nothing, "", e.FormattedValue.ToString)
        If testo = m_txv Then Exit Sub
        Dim nuovo As Object = Proponi(e.RowIndex, e.ColumnIndex, testo)
        m_acc = nuovo IsNot Nothing
        m_val = If(m_acc, nuovo, c_gri.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
        m_pen = True
    End Sub

    Private Sub c_gri_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles c_gri.CellValueChanged
        If Not m_pen Then Exit Sub
        m_pen = False
        c_gri.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = m_val
    End Sub

    Private Sub c_gri_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles c_gri.CellEndEdit
        m_edi = False
        If m_pen Then
            m_pen = False
            c_gri.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = m_val
        End If
        If Not m_acc Then Exit Sub
        m_acc = False
        RaiseEvent ISGriTextChanged(Me, New ISGriIndexEventArgs(e.RowIndex, e.ColumnIndex))
    End Sub

    ' Caselle di spunta e colori: il click propone il valore nuovo.
    Private Sub CambiaConClick(ByVal r As Integer, ByVal c As Integer, ByVal doppio As Boolean)
        If r < 0 OrElse c < 0 OrElse c_gri.ReadOnly OrElse m_col(c).SolaLettura OrElse m_rig(r).SolaLettura Then Exit Sub
        Dim cella As DataGridViewCell = c_gri.Rows(r).Cells(c)
        Dim nuovo As Object = Nothing
        Select Case m_col(c).TipoDato
            Case TabTipoDato.Booleano
                If doppio Then Exit Sub
                Dim b As Boolean = Not GriValoreBooleano(r, c)
                nuovo = Consenti(New ISGriTextChangingEventArgs(r, c, b.ToString, If(b, 1, 0), -1, b, Color.Empty), b)
            Case TabTipoDato.ElencoStringhe
                If Not doppio Then MostraElenco(r, c)
                Exit Sub
            Case TabTipoDato.Colore
                If Not doppio Then Exit Sub
                Using dlg As New ColorDialog()
                    dlg.Color = GriValoreColore(r, c)
                    If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                    nuovo = Consenti(New ISGriTextChangingEventArgs(r, c, dlg.Color.Name, 0, -1, False, dlg.Color), dlg.Color)
                End Using
        End Select
        If nuovo Is Nothing Then Exit Sub
        cella.Value = nuovo
        RaiseEvent ISGriTextChanged(Me, New ISGriIndexEventArgs(r, c))
    End Sub

    ' Elenco di stringhe: una casella a discesa sopra la cella; la scelta è proposta come se
    ' fosse scritta.
    Private Sub MostraElenco(ByVal r As Integer, ByVal c As Integer)
        c_ele.Items.Clear()
        c_ele.Items.AddRange(m_col(c).TipoDatoElenco)
        c_ele.SelectedIndex = GriValoreIndice(r, c)
        c_ele.Bounds = c_gri.GetCellDisplayRectangle(c, r, False)
        c_ele.Tag = New Point(c, r)
        c_ele.Visible = True
        c_ele.Focus()
    End Sub

    Private Sub c_ele_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles c_ele.SelectionChangeCommitted
        Dim p As Point = CType(c_ele.Tag, Point)
        c_ele.Visible = False
        If c_ele.SelectedIndex < 0 OrElse c_ele.Text = GriValoreStringa(p.Y, p.X) Then Exit Sub
        Dim nuovo As Object = Proponi(p.Y, p.X, c_ele.Text)
        If nuovo Is Nothing Then Exit Sub
        c_gri.Rows(p.Y).Cells(p.X).Value = nuovo
        RaiseEvent ISGriTextChanged(Me, New ISGriIndexEventArgs(p.Y, p.X))
    End Sub

    Private Sub c_ele_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles c_ele.Leave
        c_ele.Visible = False
    End Sub

    Private Sub c_gri_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles c_gri.Scroll
        c_ele.Visible = False
    End Sub

    Private Sub c_gri_CellMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles c_gri.CellMouseClick
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse e.Button <> MouseButtons.Left Then Exit Sub
        CambiaConClick(e.RowIndex, e.ColumnIndex, False)
        If m_col(e.ColumnIndex).SingoloClickAttivo Then
            ' Mono entra in modifica già alla pressione sulla cella corrente: la modifica si chiude
            ' prima che il gestore apra la sua finestra, o la cella terrebbe il testo di prima.
            c_gri.EndEdit()
            RaiseEvent ISGriMouseClick(Me, New ISGriMouseClickEventArgs(e.RowIndex, e.ColumnIndex))
        End If
    End Sub

    Private Sub c_gri_CellMouseDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles c_gri.CellMouseDoubleClick
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse e.Button <> MouseButtons.Left Then Exit Sub
        CambiaConClick(e.RowIndex, e.ColumnIndex, True)
        If m_col(e.ColumnIndex).DoppioClickAttivo Then
            RaiseEvent ISGriMouseDoubleClick(Me, New ISGriMouseDoubleClickEventArgs(e.RowIndex, e.ColumnIndex))
        End If
    End Sub

    Private Sub c_gri_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles c_gri.KeyDown
        If e.KeyCode = Keys.Space AndAlso c_gri.CurrentCell IsNot Nothing Then
            CambiaConClick(c_gri.CurrentCell.RowIndex, c_gri.CurrentCell.ColumnIndex, False)
        ElseIf m_csv AndAlso e.Control AndAlso e.KeyCode = Keys.V Then
            Incolla()
            e.Handled = True
        End If
    End Sub

    ' Incolla la tabella degli appunti: al gestore di ISGriPaste se c'è, altrimenti nelle celle a
    ' partire da quella corrente, proponendo ogni valore come se fosse scritto.
    Private Sub Incolla()
        If Not AppAppunti.CsvDisponibili() Then Exit Sub
        Dim m As String(,) = AppAppunti.CSVIncolla()
        If ISGriPasteEvent IsNot Nothing Then
            RaiseEvent ISGriPaste(Me, New ISGriClipboardEventArgs(m))
            Exit Sub
        End If
        If c_gri.ReadOnly OrElse c_gri.CurrentCell Is Nothing Then Exit Sub
        Dim r0 As Integer = c_gri.CurrentCell.RowIndex
        Dim c0 As Integer = c_gri.CurrentCell.ColumnIndex
        For i As Integer = 0 To m.GetLength(0) - 1
            For j As Integer = 0 To m.GetLength(1) - 1
                Dim r As Integer = r0 + i
                Dim c As Integer = c0 + j
                If r >= c_gri.Rows.Count OrElse c >= c_gri.Columns.Count Then Continue For
                If c_gri.Rows(r).Cells(c).ReadOnly Then Continue For
                Dim nuovo As Object = Proponi(r, c, m(i, j))
                If nuovo Is Nothing Then Continue For
                c_gri.Rows(r).Cells(c).Value = nuovo
                RaiseEvent ISGriTextChanged(Me, New ISGriIndexEventArgs(r, c))
            Next
        Next
    End Sub

    Private Sub c_men_Opening(ByVal sender As Object, ByVal e As CancelEventArgs) Handles c_men.Opening
        c_men.Items.Clear()
        If m_csv Then
            c_men.Items.Add("Copia", Nothing, Sub() If c_gri.GetCellCount(DataGridViewElementStates.Selected) > 0 Then Clipboard.SetDataObject(c_gri.GetClipboardContent()))
            If Not c_gri.ReadOnly Then c_men.Items.Add("Incolla", Nothing, Sub() Incolla())
        End If
        If m_tutto AndAlso c_gri.MultiSelect Then c_men.Items.Add("Seleziona tutto", Nothing, Sub() c_gri.SelectAll())
        If m_niente Then c_men.Items.Add("Seleziona niente", Nothing, Sub() c_gri.ClearSelection())
        e.Cancel = c_men.Items.Count = 0
    End Sub

#End Region

#Region " Disegno "

    Private Sub c_gri_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles c_gri.CellFormatting
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse e.ColumnIndex >= m_col.Count Then Exit Sub
        Dim tc As TabColonna = m_col(e.ColumnIndex)
        If tc.TipoDato = TabTipoDato.Numero AndAlso TypeOf e.Value Is Double Then
            e.Value = tc.TipoDatoOpzioniNumero.Testo(Mostrato(e.ColumnIndex, CDbl(e.Value)))
            e.FormattingApplied = True
        ElseIf tc.TipoDato = TabTipoDato.Colore Then
            If TypeOf e.Value Is Color Then
                e.CellStyle.BackColor = CType(e.Value, Color)
                e.CellStyle.SelectionBackColor = CType(e.Value, Color)
            End If
            e.Value = ""
            e.FormattingApplied = True
        End If
    End Sub

    Private Sub c_gri_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs) Handles c_gri.CellPainting
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse e.ColumnIndex >= m_col.Count Then Exit Sub
        If m_col(e.ColumnIndex).TipoDato <> TabTipoDato.PittoGrafica Then Exit Sub
        e.PaintBackground(e.ClipBounds, (e.State And DataGridViewElementStates.Selected) <> 0)
        RaiseEvent ISGriUserPaint(Me, New ISGriUserPaintEventArgs(e.RowIndex, e.ColumnIndex, e.Graphics, e.CellBounds))
        e.Handled = True
    End Sub

    Private Sub c_gri_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles c_gri.DataError
        ' Un valore che non è nell'elenco di una colonna di stringhe resta nella cella e non si mostra.
        e.ThrowException = False
    End Sub

#End Region

End Class
