''' <summary>
''' Opzioni della relazione del navigatore (categoria "IS_NaviGeo_Relazione" dei parametri
''' globali): immagini (inserimento, risoluzione e misure massime) e caratteri di didascalie,
''' paragrafi e tabelle. La conferma le salva.
''' </summary>
Public Class DlgOpzioniRelazione
    Inherits Form

    ''' <summary>
    ''' CAT is the index of the parameter category that the constructor reads and Conferma writes.
    ''' Both must use the same value, or the dialog would show one set of parameters and save
    ''' another.
    ''' </summary>
    Private Const CAT As Integer = 1

    ''' <summary>
    ''' Each control maps to one slot of that category: ParBoolean(0), ParInteger(0) to (3),
    ''' ParDouble(0) and (1), and ParString(0) to (2). The slot used for each control in New must
    ''' match the one in Conferma.
    ''' </summary>
    Friend c_img As New CheckBox
    Friend c_pix As New NumericUpDown
    Friend c_lar As New NumericUpDown
    Friend c_alt As New NumericUpDown
    Friend c_hdid As New NumericUpDown
    Friend c_fdid As New TextBox
    Friend c_hpar As New NumericUpDown
    Friend c_fpar As New TextBox
    Friend c_htab As New NumericUpDown
    Friend c_ftab As New TextBox
    ''' <summary>
    ''' WithEvents is required by the Handles clauses of the two click procedures below.
    ''' </summary>
    Friend WithEvents c_ok As New Button
    Friend WithEvents c_ann As New Button

    Public Sub New()
        MyBase.New()
        Me.Text = NaviGeo.g_dp.TitoloProg & " - Opzioni relazione"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(460, 360)
        Dim tab As New TableLayoutPanel
        tab.Dock = DockStyle.Fill
        tab.ColumnCount = 2
        tab.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 60))
        tab.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 40))
        ' The values are read once, when the dialog is built, and are copied into the controls.
        ' Until Conferma runs, the parameters themselves are not changed.
        Dim prm As MideVan.PrmParametri = NaviGeo.g_dp.ParGlo(CAT)
        c_img.Text = "Inserisci immagini in relazione."
        c_img.AutoSize = True
        c_img.Checked = prm.ParBoolean(0)
        tab.Controls.Add(c_img)
        tab.SetColumnSpan(c_img, 2)
        ' Each call adds one row to the two-column table. The numeric overload sets range,
        ' decimals and starting value; the text overload sets only the text.
        Riga(tab, "Massima dimensione in pixel di un'immagine:", c_pix, 100, 1600, 0, prm.ParInteger(0))
        Riga(tab, "Massima larghezza in cm di un'immagine:", c_lar, 5, 16.5, 1, prm.ParDouble(0))
        Riga(tab, "Massima altezza in cm di un'immagine:", c_alt, 5, 24, 1, prm.ParDouble(1))
        Riga(tab, "Altezza carattere per le didascalie:", c_hdid, 6, 24, 0, prm.ParInteger(1))
        Riga(tab, "Font per le didascalie:", c_fdid, prm.ParString(0))
        Riga(tab, "Altezza carattere per i paragrafi:", c_hpar, 6, 24, 0, prm.ParInteger(2))
        Riga(tab, "Font per i paragrafi:", c_fpar, prm.ParString(1))
        Riga(tab, "Altezza carattere per le tabelle numeriche:", c_htab, 6, 24, 0, prm.ParInteger(3))
        Riga(tab, "Font per le tabelle numeriche:", c_ftab, prm.ParString(2))
        Dim bo As New FlowLayoutPanel
        bo.Dock = DockStyle.Fill
        bo.FlowDirection = FlowDirection.RightToLeft
        c_ann.Text = "Annulla"
        c_ok.Text = "OK"
        bo.Controls.AddRange(New Control() {c_ann, c_ok})
        tab.Controls.Add(bo)
        tab.SetColumnSpan(bo, 2)
        Me.Controls.Add(tab)
        Me.AcceptButton = c_ok
        Me.CancelButton = c_ann
    End Sub

    ''' <summary>
    ''' The table has two columns and fills row by row. The label therefore lands in the left column
    ''' and the control in the right one.
    ''' </summary>
    Private Shared Sub Riga(ByVal tab As TableLayoutPanel, ByVal testo As String, ByVal c As Control)
        tab.Controls.Add(New Label With {.Text = testo, .AutoSize = True, .Anchor = AnchorStyles.Left})
        c.Dock = DockStyle.Fill
        tab.Controls.Add(c)
    End Sub

    ''' <summary>
    ''' Minimum and Maximum are set before Value. NumericUpDown rejects a Value outside its range
    ''' with an ArgumentOutOfRangeException.
    ''' </summary>
    Private Shared Sub Riga(ByVal tab As TableLayoutPanel, ByVal testo As String, ByVal c As NumericUpDown, ByVal vmin As Decimal, ByVal vmax As Decimal, ByVal dec As Integer, ByVal v As Double)
        c.Minimum = vmin
        c.Maximum = vmax
        c.DecimalPlaces = dec
        ' Controls with decimals step by 0.5; whole-number controls step by 1.
        c.Increment = If(dec > 0, 0.5D, 1D)
        ' A stored value outside the range is clamped rather than rejected. A saved size of 2000
        ' pixels is shown as 1600, and a character height of 4 as 6.
        c.Value = Math.Min(Math.Max(CDec(v), vmin), vmax)
        Riga(tab, testo, c)
    End Sub

    Private Shared Sub Riga(ByVal tab As TableLayoutPanel, ByVal testo As String, ByVal c As TextBox, ByVal v As String)
        c.Text = v
        Riga(tab, testo, c)
    End Sub

    ''' <summary>Riporta i valori del dialogo nei parametri globali e li salva.</summary>
    Friend Sub Conferma()
        ' Values are written back in the same slot order that the constructor read them. The
        ' category is saved only after every slot is set.
        Dim prm As MideVan.PrmParametri = NaviGeo.g_dp.ParGlo(CAT)
        prm.ParBoolean(0) = c_img.Checked
        prm.ParInteger(0) = CInt(c_pix.Value)
        prm.ParDouble(0) = CDbl(c_lar.Value)
        prm.ParDouble(1) = CDbl(c_alt.Value)
        prm.ParInteger(1) = CInt(c_hdid.Value)
        ' Font names are trimmed before they are stored. A name typed with trailing spaces is
        ' saved without them.
        prm.ParString(0) = c_fdid.Text.Trim
        prm.ParInteger(2) = CInt(c_hpar.Value)
        prm.ParString(1) = c_fpar.Text.Trim
        prm.ParInteger(3) = CInt(c_htab.Value)
        prm.ParString(2) = c_ftab.Text.Trim
        NaviGeo.g_dp.SalvaParametriGlobali(CAT, Nothing)
    End Sub

    ''' <summary>
    ''' If Conferma throws, the message is shown and the handler returns before DialogResult is set,
    ''' so the dialog stays open.
    ''' </summary>
    Private Sub c_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_ok.Click
        Try
            Conferma()
        Catch ex As Exception
            MessageBox.Show(ex.Message, NaviGeo.g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel closes without touching the parameters. Any values edited in the controls are
    ''' discarded.
    ''' </summary>
    Private Sub c_ann_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_ann.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
