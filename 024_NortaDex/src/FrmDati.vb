Imports System.Globalization

''' <summary>
''' Finestra di dati del pendio: righe di etichetta e campo costruite da chi la usa, tabelle e
''' pulsanti in basso. I valori passano alle variabili del progetto solo alla conferma; un
''' numero non valido ferma la conferma e si colora di rosso.
''' </summary>
Public Class FrmDati
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Labels go in column 0 and fields in column 1, one row per call, and full-width rows span
    ''' both. Layout stays suspended until OnLoad.
    ''' </summary>
    Protected WithEvents m_tab As TableLayoutPanel
    ''' <summary>
    ''' Right-to-left flow puts the first button added at the right edge, so PulsantiConferma leaves
    ''' Annulla rightmost with Conferma to its left.
    ''' </summary>
    Protected m_pul As FlowLayoutPanel
    ''' <summary>
    ''' Holds one closure per field, in the order the fields were added. Each closure checks its
    ''' control and, if the value is valid, writes it through the caller's setter.
    ''' </summary>
    Private m_conferme As New List(Of Func(Of Boolean))

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.AutoSize = True
        Me.AutoSizeMode = AutoSizeMode.GrowAndShrink
        Me.Padding = New Padding(8)
        m_pul = New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True, .FlowDirection = FlowDirection.RightToLeft}
        m_tab = New TableLayoutPanel With {.Dock = DockStyle.Fill, .AutoSize = True, .ColumnCount = 2}
        m_tab.SuspendLayout()
        ' The Fill table is added before the Bottom strip, so docking gives the strip its height
        ' first and the table takes what remains.
        Me.Controls.Add(m_tab)
        Me.Controls.Add(m_pul)
        Me.Text = g_dp.TitoloProg
    End Sub

    ''' <summary>
    ''' Su Mono le righe su tutte e due le colonne non contano nella larghezza della tabella, e i
    ''' pulsanti larghi quanto la finestra vanno a capo: la tabella si dispone solo ora, larga
    ''' almeno quanto la più larga di quelle righe e più della fila dei pulsanti.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' The +1 keeps the table strictly wider than the button row. For example, buttons needing
        ' 250 pixels and a note needing 400 plus a 6-pixel margin give a minimum width of 406;
        ' with no wider row the minimum stays 251.
        Dim l As Integer = m_pul.PreferredSize.Width + 1
        For Each c As Control In m_tab.Controls
            If m_tab.GetColumnSpan(c) > 1 Then l = Math.Max(l, Math.Max(c.Width, c.PreferredSize.Width) + c.Margin.Horizontal)
        Next
        m_tab.MinimumSize = New Size(l, 0)
        m_tab.ResumeLayout()
        MyBase.OnLoad(e)
    End Sub

    ''' <summary>
    ''' Shows up to six decimals and drops trailing zeros, so 10 appears as "10" and 1/3 as
    ''' 0.333333, using the user's decimal separator.
    ''' </summary>
    Public Shared Function TestoNumero(ByVal v As Double) As String
        Return v.ToString("0.######", CultureInfo.CurrentCulture)
    End Function

    ''' <summary>
    ''' The user's culture is tried first, then the invariant one, so under a comma-decimal culture
    ''' both "1,5" and "1.5" read as 1.5. NumberStyles.Float allows no group separators. An empty
    ''' box fails both attempts.
    ''' </summary>
    Public Shared Function LeggiNumero(ByVal s As String, ByRef v As Double) As Boolean
        Return Double.TryParse(s, NumberStyles.Float, CultureInfo.CurrentCulture, v) OrElse _
               Double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, v)
    End Function

    ''' <summary>
    ''' A Nothing label makes a full-width row. Otherwise the label's top margin lines its text up
    ''' with the field.
    ''' </summary>
    Private Sub AggiungiRiga(ByVal etichetta As String, ByVal ctl As Control)
        Dim r As Integer = m_tab.RowCount
        m_tab.RowCount += 1
        If etichetta Is Nothing Then
            m_tab.Controls.Add(ctl, 0, r)
            m_tab.SetColumnSpan(ctl, 2)
        Else
            m_tab.Controls.Add(New Label With {.Text = etichetta, .AutoSize = True, .Anchor = AnchorStyles.Left, .Margin = New Padding(3, 6, 3, 3)}, 0, r)
            m_tab.Controls.Add(ctl, 1, r)
        End If
    End Sub

    ''' <summary>Testo su tutta la riga.</summary>
    Public Function Nota(ByVal testo As String) As Label
        Dim lb As New Label With {.Text = testo, .AutoSize = True, .MaximumSize = New Size(520, 0), .Margin = New Padding(3, 8, 3, 3)}
        AggiungiRiga(Nothing, lb)
        Return lb
    End Function

    ''' <summary>Campo numerico; imposta riceve il valore alla conferma.</summary>
    Public Function Numero(ByVal etichetta As String, ByVal valore As Double, ByVal imposta As Action(Of Double)) As TextBox
        Dim tb As New TextBox With {.Text = TestoNumero(valore), .Width = 120}
        AggiungiRiga(etichetta, tb)
        ' The value is checked only at confirmation. A bad entry turns the box pink and stops
        ' Conferma; a later valid entry restores the normal colour.
        m_conferme.Add(Function()
                           Dim v As Double
                           If Not LeggiNumero(tb.Text, v) Then
                               tb.BackColor = Color.MistyRose
                               Return False
                           End If
                           tb.BackColor = SystemColors.Window
                           imposta(v)
                           Return True
                       End Function)
        Return tb
    End Function

    ''' <summary>Campo intero non negativo.</summary>
    Public Function Intero(ByVal etichetta As String, ByVal valore As Integer, ByVal imposta As Action(Of Integer)) As TextBox
        ' This goes through Numero, so decimals are accepted and then rounded half-to-even: "2.5"
        ' gives 2, "3.5" gives 4, and "-4" gives 0.
        Return Numero(etichetta, valore, Sub(v) imposta(CInt(Math.Max(0, Math.Round(v)))))
    End Function

    Public Function Spunta(ByVal etichetta As String, ByVal valore As Boolean, ByVal imposta As Action(Of Boolean)) As CheckBox
        Dim cb As New CheckBox With {.Text = etichetta, .Checked = valore, .AutoSize = True}
        AggiungiRiga(Nothing, cb)
        m_conferme.Add(Function()
                           imposta(cb.Checked)
                           Return True
                       End Function)
        Return cb
    End Function

    Public Function Scelta(ByVal etichetta As String, ByVal voci() As String, ByVal indice As Integer, ByVal imposta As Action(Of Integer)) As ComboBox
        Dim cb As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 260}
        cb.Items.AddRange(voci)
        ' An out-of-range index leaves nothing selected. The closure then skips the setter, so the
        ' old value survives unless the user picks an entry.
        If indice >= 0 AndAlso indice < voci.Length Then cb.SelectedIndex = indice
        AggiungiRiga(etichetta, cb)
        m_conferme.Add(Function()
                           If cb.SelectedIndex >= 0 Then imposta(cb.SelectedIndex)
                           Return True
                       End Function)
        Return cb
    End Function

    Public Function Testo(ByVal etichetta As String, ByVal valore As String, ByVal imposta As Action(Of String)) As TextBox
        ' Nothing shows as an empty box. At confirmation the text is written back as it stands.
        Dim tb As New TextBox With {.Text = If(valore, String.Empty), .Width = 260}
        AggiungiRiga(etichetta, tb)
        m_conferme.Add(Function()
                           imposta(tb.Text)
                           Return True
                       End Function)
        Return tb
    End Function

    Public Function Colore(ByVal etichetta As String, ByVal valore As Color, ByVal imposta As Action(Of Color)) As Button
        ' The button's background holds the pending colour. The picker changes it only on OK, and
        ' the setter receives it only at confirmation.
        Dim bt As New Button With {.BackColor = valore, .Width = 60}
        AddHandler bt.Click, Sub()
                                 Using dlg As New ColorDialog With {.Color = bt.BackColor}
                                     If dlg.ShowDialog(Me) = DialogResult.OK Then bt.BackColor = dlg.Color
                                 End Using
                             End Sub
        AggiungiRiga(etichetta, bt)
        m_conferme.Add(Function()
                           imposta(bt.BackColor)
                           Return True
                       End Function)
        Return bt
    End Function

    ''' <summary>
    ''' Tabella di numeri con le colonne date e le righe iniziali; alla conferma imposta riceve le
    ''' righe complete (le righe con un valore non numerico fermano la conferma).
    ''' </summary>
    Public Function Tabella(ByVal colonne() As String, ByVal righe As List(Of Double()), ByVal imposta As Action(Of List(Of Double()))) As DataGridView
        Dim dgv As New DataGridView With {.Width = 420, .Height = 260, .AllowUserToAddRows = True, .AllowUserToDeleteRows = True, _
                                          .RowHeadersWidth = 30, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
        For Each c As String In colonne
            dgv.Columns.Add(c, c)
        Next
        For Each r As Double() In righe
            dgv.Rows.Add(r.Select(Function(v) CObj(TestoNumero(v))).ToArray())
        Next
        AggiungiRiga(Nothing, dgv)
        m_conferme.Add(Function()
                           ' EndEdit commits the cell still being typed in, so it is not read with
                           ' its old value.
                           dgv.EndEdit()
                           Dim ris As New List(Of Double())
                           For Each rig As DataGridViewRow In dgv.Rows
                               If rig.IsNewRow Then Continue For
                               Dim v(colonne.Length - 1) As Double
                               For k As Integer = 0 To colonne.Length - 1
                                   ' A bad cell stops confirmation before imposta runs, so the
                                   ' table's rows are handed over whole or not at all.
                                   If Not LeggiNumero(CStr(If(rig.Cells(k).Value, "")), v(k)) Then
                                       rig.Cells(k).Style.BackColor = Color.MistyRose
                                       Return False
                                   End If
                               Next
                               ris.Add(v)
                           Next
                           imposta(ris)
                           Return True
                       End Function)
        Return dgv
    End Function

    ''' <summary>Pulsante in basso; con applica passa prima i valori, poi chiude con risultato.</summary>
    Public Function Pulsante(ByVal testo As String, ByVal risultato As DialogResult, ByVal applica As Boolean, Optional ByVal azione As Action = Nothing) As Button
        ' On click, values are first validated and written when applica is set, then azione runs,
        ' then DialogResult is set. Any result other than None closes a modal form.
        Dim bt As New Button With {.Text = testo, .AutoSize = True}
        AddHandler bt.Click, Sub()
                                 If applica AndAlso Not Conferma() Then Exit Sub
                                 If azione IsNot Nothing Then azione()
                                 If risultato <> DialogResult.None Then Me.DialogResult = risultato
                             End Sub
        m_pul.Controls.Add(bt)
        ' Registering the Cancel button makes Esc act like Annulla.
        If risultato = DialogResult.Cancel Then Me.CancelButton = bt
        Return bt
    End Function

    ''' <summary>Conferma e Annulla.</summary>
    Public Sub PulsantiConferma(Optional ByVal risultato As DialogResult = DialogResult.OK)
        ' Annulla writes nothing. Conferma validates, writes, and becomes the Enter-key button.
        Pulsante("Annulla", DialogResult.Cancel, False)
        Me.AcceptButton = Pulsante("Conferma", risultato, True)
    End Sub

    ''' <summary>Passa tutti i valori alle variabili; falso se un valore non è valido.</summary>
    Public Function Conferma() As Boolean
        ' Stops at the first invalid field, but fields before it have already been written while
        ' the form stays open. DatiModificati is set only when every field passes.
        For Each c As Func(Of Boolean) In m_conferme
            If Not c() Then Return False
        Next
        g_dp.DatiModificati = True
        Return True
    End Function

End Class
