' Edits a set of plane orientations held in shared global arrays (g_nome, g_dip, g_dipdir, with
' g_numgia as their count) and draws them on three stereogram panels and a density control,
' alongside a list of Markland tests stored in parallel arrays indexed by cm_test. Edits move one
' way: a grid, paste or numeric-control handler validates the value, writes it into the global
' arrays, then calls Ridisegna, and the Paint handlers read the arrays on the next repaint.
' Leaving through Button1 or Button5 writes three 800x800 images to new temporary files and closes
' with DialogResult OK. Button5 also sets stc_LancStab to 1 and records the selected test index.
' On a later load, stc_LancStab = 2 copies the stc_* results back into that test's slot.
' Form6_Load then resets stc_LancStab to 0.
Option Strict Off

Imports MideVan

Public Class Form6

    ''' <summary>
    ''' ScalaFontDpi is given Me with 96 and runs after InitializeComponent, so the controls it can
    ''' reach through the form already exist when it is called.
    ''' </summary>
    Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata InitializeComponent().
        MideVan.WGui.ScalaFontDpi(Me, 96)

    End Sub

    ''' <summary>
    ''' Declared WithEvents so that tg_ColumnChanging and tg_RowDeleting are attached to whatever
    ''' table is assigned here; while it is Nothing, neither handler runs.
    ''' </summary>
    Private WithEvents tg As DataTable
    ''' <summary>
    ''' Re-entrancy guard for the tg handlers: while True, tg_ColumnChanging returns at once, so the
    ''' handlers can write cells of tg themselves without recursing into their own validation.
    ''' </summary>
    Dim tgdis As Boolean


    ''' <summary>
    ''' When True, the colour and grid-step radio handlers return without changing anything.
    ''' </summary>
    Dim disattiva As Boolean

    Private Sub Form6_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The four labels are shown only in demo mode; tg_ColumnChanging applies the matching
        ' 30-row limit.
        If g_dp.DemoAttiva = True Then
            Label4.Visible = True
            Label5.Visible = True
            Label6.Visible = True
            Label13.Visible = True
        Else
            Label4.Visible = False
            Label5.Visible = False
            Label6.Visible = False
            Label13.Visible = False
        End If
        ' stc_LancStab = 2 : aggiornamento parametri
        If stc_LancStab = 2 Then
            ' The stc_* values are copied into slot stc_LancStab_i, the index Button5 stored
            ' before closing, and tab 3 is selected so the updated test is in view.
            g_dip_fronte = stc_jfr_dip
            g_dipdir_fronte = stc_jfr_dipdir
            g_dip_fronte = stc_jfr_dip
            g_dipdir_fronte = stc_jfr_dipdir
            g_dip_markI_1(stc_LancStab_i) = stc_j1_dip
            g_dipdir_markI_1(stc_LancStab_i) = stc_j1_dipdir
            g_dip_markI_2(stc_LancStab_i) = stc_j2_dip
            g_dipdir_markI_2(stc_LancStab_i) = stc_j2_dipdir
            g_attrito_markI(stc_LancStab_i) = stc_phi

            TabControl1.SelectedIndex = 3
        End If
        ' Reset on every load, so the copy-back above happens at most once per Button5 round trip.
        stc_LancStab = 0
        If fronte_ok = True Then
            cb_fronte.Checked = True
            c_dip_fronte.Enabled = True
            c_dipdir_fronte.Enabled = True
        Else
            cb_fronte.Checked = False
            c_dip_fronte.Enabled = False
            c_dipdir_fronte.Enabled = False
        End If
        ' Rebuilds the cm_test list and selects the last test, loading its five values into the
        ' Markland controls before the front controls are filled.
        AggiornaMarkland(g_dip_markI_num - 1)

        c_dip_fronte.NumValore = g_dip_fronte
        c_dipdir_fronte.NumValore = g_dipdir_fronte

        ' Setting Checked to True raises CheckedChanged only when the value actually changes; when
        ' it does, the defaults become a white background, s_paster = 10 and s_sc = True.
        RadioButton1.Checked = True
        RadioButton3.Checked = True
        RadioButton10.Checked = True
        RadioButton7.Checked = True
        ' The line orientation typed earlier is restored only when the weighted mode was last
        ' applied; otherwise both boxes start empty.
        If s_usapeso = True Then
            RadioButton8.Checked = True
            txt_dip.Text = s_diplinea.ToString
            txt_dipdir.Text = s_dipdirlinea.ToString
        Else
            txt_dip.Text = ""
            txt_dipdir.Text = ""
        End If
        ' Selecting index 0 sets s_aper to 10 through ComboBox1_SelectedIndexChanged, provided the
        ' index was not already 0.
        ComboBox1.SelectedIndex = 0

        ' Fills the grid from the global arrays and ends with Ridisegna, so every panel repaints
        ' with the loaded data.
        AggiornaControlliGriglia()
        Ctr_densita1.Bloccato = False
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Close()
    End Sub

    Private Sub p_piani_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles p_piani.Paint
        ' ncol_selezionato is read but not passed on; only the selected row reaches the drawing
        ' calls, which pass it to DisegnaPoli and the great-circle routines.
        Dim ncol_selezionato As Integer = CtrGri_Giaciture.GriSelCol
        Dim raggio As Integer
        Dim nriga_selezionato As Integer = CtrGri_Giaciture.GriSelRig
        Dim rett As Rectangle = p_piani.ClientRectangle
        Dim x0, y0 As Integer
        ' Nothing is drawn unless the client area exceeds 200 pixels in both directions; a smaller
        ' panel stays blank. QuadratoStereogramma derives centre and radius from the rectangle,
        ' and RadioButton2.Checked is passed as the dark-background flag.
        If rett.Width > 200 And rett.Height > 200 Then
            QuadratoStereogramma(rett, x0, y0, raggio)
            DisegnaStereogrammaPolare(e.Graphics, x0, y0, raggio, RadioButton2.Checked, s_paster)
            DisegnaPoli(e.Graphics, x0, y0, raggio, RadioButton2.Checked, nriga_selezionato)
            ' RadioButton7 chooses DisegnaSemiCerchi and any other state chooses
            ' DisegnaSemiEllissi; its handler also sets s_sc to True, and RadioButton9 sets it to
            ' False.
            If RadioButton7.Checked = True Then
                DisegnaSemiCerchi(e.Graphics, x0, y0, raggio, nriga_selezionato, RadioButton2.Checked)
            Else
                DisegnaSemiEllissi(e.Graphics, x0, y0, raggio, nriga_selezionato, RadioButton2.Checked)
            End If
        End If
    End Sub

    Private Sub p_piani_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles p_piani.MouseMove
        Dim raggio As Integer
        Dim rett As Rectangle = p_piani.ClientRectangle
        Dim x0, y0 As Integer
        ' The geometry is recomputed with the same call the Paint handler uses, so the tooltip
        ' refers to the same centre and radius as the drawing. There is no 200-pixel check here.
        QuadratoStereogramma(rett, x0, y0, raggio)
        Dim msg As String = MessaggioStereogramma(x0, y0, raggio, e.X, e.Y)
        ToolTip1.SetToolTip(p_piani, msg)
    End Sub

    Private Sub p_piani_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles p_piani.MouseLeave
        ' An empty tooltip text hides the tooltip once the pointer leaves the panel.
        ToolTip1.SetToolTip(p_piani, "")
    End Sub

    Private Sub p_piani_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles p_piani.Resize
        ' Invalidating on resize makes the square stereogram be recomputed for the new client
        ' rectangle instead of stretching the old image.
        p_piani.Invalidate()
    End Sub

    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If disattiva = True Then Exit Sub

        ' Only background colours change here; the drawing colours come from RadioButton2.Checked,
        ' which each Paint handler reads.
        p_piani.BackColor = Color.White
        p_poli.BackColor = Color.White
        Ctr_densita1.BackColor = Color.White
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If disattiva = True Then Exit Sub

        p_piani.BackColor = Color.Black
        p_poli.BackColor = Color.Black
        Ctr_densita1.BackColor = Color.Black
    End Sub

    Private Sub RadioButton4_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If disattiva = True Then Exit Sub

        ' s_paster is passed to DisegnaStereogrammaPolare by every Paint handler. The four buttons
        ' set it to 90, 10, 5 or 2, and Ridisegna repaints all four panels with the new value.
        s_paster = 90
        Ridisegna()
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If disattiva = True Then Exit Sub

        s_paster = 10
        Ridisegna()
    End Sub

    Private Sub RadioButton6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged
        If disattiva = True Then Exit Sub

        s_paster = 5
        Ridisegna()
    End Sub

    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged
        If disattiva = True Then Exit Sub

        s_paster = 2
        Ridisegna()
    End Sub

    Private Sub p_poli_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles p_poli.Paint
        Dim ncol_selezionato As Integer = CtrGri_Giaciture.GriSelCol
        Dim raggio As Integer
        Dim nriga_selezionato As Integer = CtrGri_Giaciture.GriSelRig
        Dim rett As Rectangle = p_poli.ClientRectangle
        Dim x0, y0 As Integer
        ' Same size rule and geometry as p_piani_Paint, but only the grid and the poles are drawn,
        ' with no great circles.
        If rett.Width > 200 And rett.Height > 200 Then
            QuadratoStereogramma(rett, x0, y0, raggio)
            DisegnaStereogrammaPolare(e.Graphics, x0, y0, raggio, RadioButton2.Checked, s_paster)
            DisegnaPoli(e.Graphics, x0, y0, raggio, RadioButton2.Checked, nriga_selezionato)

        End If
    End Sub

    Private Sub p_poli_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles p_poli.MouseMove
        Dim raggio As Integer
        Dim rett As Rectangle = p_poli.ClientRectangle
        Dim x0, y0 As Integer
        QuadratoStereogramma(rett, x0, y0, raggio)
        Dim msg As String = MessaggioStereogramma(x0, y0, raggio, e.X, e.Y)
        ToolTip1.SetToolTip(p_poli, msg)
    End Sub


    Private Sub tg_ColumnChanging(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) Handles tg.ColumnChanging
        If tgdis = True Then Exit Sub
        ' Modifica della riga, ovvero aggiunta o modifica di dati
        If IsDBNull(e.Row("Indici")) = True Then
            If g_dp.DemoAttiva = True Then
                ' In demo mode the 31st row is removed as soon as it is edited, so the arrays
                ' never hold more than 30 planes from this path.
                If g_numgia >= 30 Then
                    MessageBox.Show("Raggiunto max numero di giaciture in modalità DEMO.", "versione DEMO", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    tg.Rows.Remove(e.Row)
                    Exit Sub
                End If
            End If
            ' tgdis is set around the defaulting writes because each e.Row assignment raises
            ' ColumnChanging again; the guard makes those nested calls return at once.
            tgdis = True
            e.Row("Indici") = g_numgia + 1
            g_nome(g_numgia) = String.Format("k{0}", g_numgia + 1)
            e.Row("Nome piano") = g_nome(g_numgia)
            g_dip(g_numgia) = 0
            e.Row("Dip") = g_dip(g_numgia)
            g_dipdir(g_numgia) = 0
            e.Row("Dip-dir") = g_dipdir(g_numgia)
            g_numgia += 1
            tgdis = False
        End If

        Dim nome As String
        Dim valore As Double
        Dim indice As Integer

        ' Indici is 1-based while the arrays are 0-based, hence indice - 1. A rejected value only
        ' sets a column error and leaves the array unchanged.
        If e.Column.ColumnName = "Nome piano" Then
            nome = e.ProposedValue.ToString
            indice = e.Row("Indici")
            If nome.Length = 0 Then
                e.Row.SetColumnError(e.Column.ColumnName, "il nome non può essere nullo")
            Else
                e.Row.ClearErrors()
                g_nome(indice - 1) = nome
            End If
        End If

        If e.Column.ColumnName = "Dip" Then
            valore = e.ProposedValue
            indice = e.Row("Indici")
            ' The bounds are inclusive: 0 and 90 are accepted for dip, and 0 and 360 for dip-dir
            ' below.
            If valore < 0 Or valore > 90 Then
                e.Row.SetColumnError(e.Column.ColumnName, "il valore deve essere compreso tra 0° e 90°")
            Else
                e.Row.ClearErrors()
                g_dip(indice - 1) = valore
            End If
        End If
        If e.Column.ColumnName = "Dip-dir" Then
            valore = e.ProposedValue
            indice = e.Row("Indici")
            If valore < 0 Or valore > 360 Then
                e.Row.SetColumnError(e.Column.ColumnName, "il valore deve essere compreso tra 0° e 360°")
            Else
                e.Row.ClearErrors()
                g_dipdir(indice - 1) = valore
            End If
        End If

        ' Runs on every column change, rejected ones included, so the panels always repaint from
        ' the arrays as they stand.
        Ridisegna()
    End Sub
    Private Sub tg_RowDeleting(ByVal sender As Object, ByVal e As System.Data.DataRowChangeEventArgs) Handles tg.RowDeleting
        Dim indice As Integer = e.Row("Indici")

        ' Rows numbered above the deleted one move down by one so Indici stays contiguous.
        ' Example: with four rows, deleting Indici 2 turns 3 into 2 and 4 into 3. The deleted row
        ' keeps its own number and is passed on as array index 1.
        tgdis = True
        Dim i As Integer
        Dim indice1 As Integer
        For i = 0 To tg.Rows.Count - 1
            ' Indici is read-only, so it is unlocked around each write and locked again; tgdis
            ' keeps these writes out of tg_ColumnChanging.
            tg.Columns("Indici").ReadOnly = False
            indice1 = tg.Rows(i)("Indici")
            If indice1 > indice Then
                tg.Rows(i)("Indici") = indice1 - 1
            End If
            tg.Columns("Indici").ReadOnly = True
        Next
        tgdis = False
        ' The array entry is removed only after the table has been renumbered.
        EliminaGiacitura(indice - 1)
        Ridisegna()
    End Sub

    Private Sub DataGrid2_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Ridisegna()
    End Sub

    Private Sub Button4_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim f As New Form7
        Dim risultato As DialogResult = f.ShowDialog(Me)
        If risultato = Windows.Forms.DialogResult.OK Then
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Each call creates a new empty temporary file; the Salva routines then write the images
        ' into those three paths, which the caller reads through s_poli, s_giaciture and
        ' s_densita.
        s_poli = System.IO.Path.GetTempFileName
        s_giaciture = System.IO.Path.GetTempFileName
        s_densita = System.IO.Path.GetTempFileName

        SalvaDisegnoGiaciture(s_giaciture, 800, 800)
        SalvaDisegnoPoli(s_poli, 800, 800)
        SalvaDisegnoDensita(s_densita, 800, 800)

        ' DialogResult is set before Close so that ShowDialog in the caller returns OK;
        ' giac_compilato is set as well.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        giac_compilato = True
        Me.Close()
    End Sub

    Private Sub RadioButton7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton7.CheckedChanged
        s_sc = True
        Ridisegna()
    End Sub

    Private Sub RadioButton9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton9.CheckedChanged
        s_sc = False
        Ridisegna()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Switches to tab 2 first, so the density view is shown whichever branch runs.
        TabControl1.SelectedIndex = 2
        If RadioButton8.Checked = True Then  ' uso la rotazione con correzione
            Try
                ' Any parse failure sets both values to -10, which fails the range check below and
                ' leads to the message path, so a bad entry never reaches CalcolaGrigliaPesi01.
                s_diplinea = Double.Parse(txt_dip.Text)
                s_dipdirlinea = Double.Parse(txt_dipdir.Text)
            Catch ex As Exception
                s_diplinea = -10
                s_dipdirlinea = -10
            End Try
            If s_diplinea >= 0 And s_diplinea <= 90 And s_dipdirlinea >= 0 And s_dipdirlinea <= 360 Then
                s_usapeso = True
                Ridisegna()
                CalcolaGrigliaPesi01(s_diplinea, s_dipdirlinea, s_aper)    ' calcolo della griglia
            Else
                MessageBox.Show("Immettere valori corretti della giacitura della linea di stendimento.", "attenzione")
                txt_dip.Text = ""
                txt_dipdir.Text = ""
            End If
        ElseIf RadioButton10.Checked = True Then  ' uso la rotazione senza correzione
            s_usapeso = False
            Ridisegna()
            ' Without correction, the grid is computed with a fixed orientation of 45 and 45
            ' instead of the typed values, and s_usapeso is cleared so the boxes start empty on
            ' the next load.
            CalcolaGrigliaPesi01(45, 45, s_aper)    ' calcolo della griglia
        ElseIf RadioButton8.Checked = False And RadioButton10.Checked = False Then
            MessageBox.Show("Selezionare tipo di elaborazione.", "attenzione")
        End If
        giac_densElab = True
    End Sub
    Public Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Each value equals the square root of 100 divided by the percentage in its comment. For
        ' example, 5 % gives √20 ≈ 4.472, and 0.1 % gives √1000 ≈ 31.62. Other indices leave
        ' s_aper unchanged.
        Select Case ComboBox1.SelectedIndex
            Case 0  ' % uguale a 1
                s_aper = 10
            Case 1  ' % uguale a 5
                s_aper = 4.47213595499958
            Case 2  ' % uguale a 10
                s_aper = 3.16227766
            Case 3  ' % uguale a 0.5
                s_aper = 14.14213562
            Case 4  ' % uguale a 0.1
                s_aper = 31.6227766
        End Select
    End Sub


    Private Sub AggiornaControlliGriglia()
        ' With no planes the grid is cut to zero rows and disabled. The structure is rebuilt only
        ' when the row count differs from g_numgia or the grid does not have three columns;
        ' otherwise only the cell values are refreshed.
        If g_numgia = 0 Then
            CtrGri_Giaciture.GriImposta(0, 0, False)
            CtrGri_Giaciture.Enabled = False
        Else
            CtrGri_Giaciture.Enabled = True
            If CtrGri_Giaciture.GriNumRig <> g_numgia Or CtrGri_Giaciture.GriNumCol <> 3 Then
                CtrGri_Giaciture.GriImposta(g_numgia, 3, False)
                CtrGri_Giaciture.GriTitoloColonne(0).Titolo = "nome"
                CtrGri_Giaciture.GriTitoloColonne(0).Descrizione = "nome della giacitura"
                CtrGri_Giaciture.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.CHN
                CtrGri_Giaciture.GriTitoloColonne(0).Larghezza = 70
                CtrGri_Giaciture.GriTitoloColonne(1).Titolo = "dip"
                CtrGri_Giaciture.GriTitoloColonne(1).Descrizione = "dip (inclinazione) della giacitura "
                CtrGri_Giaciture.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.CHD
                CtrGri_Giaciture.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.AngoloPiano
                CtrGri_Giaciture.GriTitoloColonne(1).Larghezza = 60
                CtrGri_Giaciture.GriTitoloColonne(2).Titolo = "dip-dir"
                CtrGri_Giaciture.GriTitoloColonne(2).Descrizione = "dip-direction (immersione) della giacitura "
                CtrGri_Giaciture.GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.CHD
                CtrGri_Giaciture.GriTitoloColonne(2).TipoDatoGrandezza = UMisGrandezza.AngoloPiano
                CtrGri_Giaciture.GriTitoloColonne(2).Larghezza = 60

                ' Row titles are 1-based, so the first plane is shown as "1", matching the
                ' numbering used elsewhere on the form.
                For i As Integer = 0 To g_numgia - 1
                    CtrGri_Giaciture.GriTitoloRighe(i).Titolo = String.Format("{0}", i + 1)
                    CtrGri_Giaciture.GriTitoloRighe(i).Descrizione = String.Format("Giacitura {0}", i + 1)
                Next
            End If
            ' Values are copied on every call, so the grid always mirrors the arrays even when the
            ' structure was not rebuilt.
            For i As Integer = 0 To g_numgia - 1
                CtrGri_Giaciture.GriValoreStringa(i, 0) = g_nome(i)
                CtrGri_Giaciture.GriValoreNumero(i, 1) = g_dip(i)
                CtrGri_Giaciture.GriValoreNumero(i, 2) = g_dipdir(i)
            Next
        End If
        Ridisegna()
    End Sub

    Private Sub bt_agg_giac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_agg_giac.Click
        ' The count is raised before the grid is rebuilt, so the new row shows whatever the arrays
        ' already hold at index g_numgia - 1; no defaults are written here.
        g_numgia += 1
        AggiornaControlliGriglia()
        CtrGri_Giaciture.Focus()
    End Sub

    Private Sub bt_elim_giac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_elim_giac.Click
        If g_numgia = 0 Then Exit Sub
        Dim ind As Integer
        ' The selected row is removed, or the last row when none is selected.
        ind = g_numgia - 1
        If CtrGri_Giaciture.GriSelRig >= 0 Then
            ind = CtrGri_Giaciture.GriSelRig
        End If
        ' The grid is rebuilt after the removal, so it shrinks to the new g_numgia.
        EliminaGiacitura(ind)
        AggiornaControlliGriglia()
    End Sub

    Private Sub CtrGri_Giaciture_ISGriSelectedIndexChanged(ByVal sender As Object, ByVal e As MideVan.CtrGriStringhe.ISGriSelectedIndexChangedEventArgs) Handles CtrGri_Giaciture.ISGriSelectedIndexChanged
        Ridisegna()
    End Sub

    Private Sub CtrGri_Giaciture_ISGriTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrGriStringhe.ISGriTextChangingEventArgs) Handles CtrGri_Giaciture.ISGriTextChanging
        ' Edits are rejected by default and allowed only when they pass the checks below. Names
        ' are always accepted, numbers only within 0–90 for dip or 0–360 for dip-dir, inclusive; a
        ' rejected number leaves the array as it was.
        e.ConsentiModifica = False
        Select Case e.ICol
            Case 0  ' modifica del nome della giacitura
                g_nome(e.IRig) = e.ValoreStringaNuovo
                e.ConsentiModifica = True
            Case 1  ' modifica del dip
                If e.ValoreNumeroNuovo >= 0.0 And e.ValoreNumeroNuovo <= 90.0 Then
                    g_dip(e.IRig) = e.ValoreNumeroNuovo
                    e.ConsentiModifica = True
                End If
            Case 2  ' modifica del dipdir
                If e.ValoreNumeroNuovo >= 0.0 And e.ValoreNumeroNuovo <= 360.0 Then
                    g_dipdir(e.IRig) = e.ValoreNumeroNuovo
                    e.ConsentiModifica = True
                End If
        End Select
        Ridisegna()
    End Sub

    Private Sub cb_fronte_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_fronte.CheckedChanged
        ' fronte_ok is read again by Form6_Load to restore both the checkbox and the enabled state
        ' of the two front controls.
        If cb_fronte.Checked = True Then
            fronte_ok = True
            c_dip_fronte.Enabled = True
            c_dipdir_fronte.Enabled = True
            Ridisegna()
        Else
            fronte_ok = False
            c_dip_fronte.Enabled = False
            c_dipdir_fronte.Enabled = False
            Ridisegna()
        End If
    End Sub

    Private Sub c_dip_fronte_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_dip_fronte.ISNumTextChanging
        ' An accepted value updates g_dip_fronte and the two labels on the Markland tab together,
        ' so those labels match the front whatever tab is visible.
        If e.ValoreNuovo >= 0.0 And e.ValoreNuovo <= 90.0 Then
            g_dip_fronte = e.ValoreNuovo
            e.ConsentiModifica = True
            Ridisegna()
            lb_dip_fr.Text = g_dip_fronte.ToString + " °"
            lb_dipdir_fr.Text = g_dipdir_fronte.ToString + " °"
            p_markland.Invalidate()
        Else
            e.ConsentiModifica = False
        End If
    End Sub

    Private Sub c_dipdir_fronte_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_dipdir_fronte.ISNumTextChanging
        If e.ValoreNuovo >= 0.0 And e.ValoreNuovo <= 360.0 Then
            g_dipdir_fronte = e.ValoreNuovo
            e.ConsentiModifica = True
            Ridisegna()
            lb_dip_fr.Text = g_dip_fronte.ToString + " °"
            lb_dipdir_fr.Text = g_dipdir_fronte.ToString + " °"
            p_markland.Invalidate()
        Else
            e.ConsentiModifica = False
        End If
    End Sub

    ''' <summary>
    ''' Invalidate only queues a repaint, so all four views redraw from the arrays on the next paint
    ''' cycle rather than inside this call.
    ''' </summary>
    Public Sub Ridisegna()
        p_piani.Invalidate()
        p_poli.Invalidate()
        Ctr_densita1.Invalidate()
        p_markland.Invalidate()
    End Sub

    Private Sub p_markland_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles p_markland.MouseLeave
        ToolTip1.SetToolTip(p_markland, "")
    End Sub

    Private Sub p_markland_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles p_markland.MouseMove
        Dim raggio As Integer
        Dim rett As Rectangle = p_markland.ClientRectangle
        Dim x0, y0 As Integer
        QuadratoStereogramma(rett, x0, y0, raggio)
        Dim msg As String = MessaggioStereogramma(x0, y0, raggio, e.X, e.Y)
        ToolTip1.SetToolTip(p_markland, msg)
    End Sub

    Private Sub p_markland_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles p_markland.Paint
        Dim ncol_selezionato As Integer = CtrGri_Giaciture.GriSelCol
        Dim raggio As Integer
        Dim nriga_selezionato As Integer = CtrGri_Giaciture.GriSelRig
        Dim rett As Rectangle = p_markland.ClientRectangle
        Dim x0, y0 As Integer
        ' Same size rule as the other panels; the selected test index from cm_test is passed so
        ' only that test's planes are drawn.
        If rett.Width > 200 And rett.Height > 200 Then
            QuadratoStereogramma(rett, x0, y0, raggio)
            DisegnaStereogrammaPolare(e.Graphics, x0, y0, raggio, RadioButton2.Checked, s_paster)
            DisegnaSemiCerchi_Markland(e.Graphics, x0, y0, raggio, nriga_selezionato, RadioButton2.Checked, cm_test.SelectedIndex)

        End If
    End Sub

    Private Sub c_markl_dip1_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_markl_dip1.ISNumTextChanging
        ' Each Markland control writes into the slot of the test selected in cm_test, and only
        ' p_markland is repainted; the other stereograms do not depend on these arrays.
        If e.ValoreNuovo >= 0.0 And e.ValoreNuovo <= 90.0 Then
            g_dip_markI_1(cm_test.SelectedIndex) = e.ValoreNuovo
            e.ConsentiModifica = True
            p_markland.Invalidate()
        Else
            e.ConsentiModifica = False
        End If
    End Sub

    Private Sub c_markl_dip2_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_markl_dip2.ISNumTextChanging
        If e.ValoreNuovo >= 0.0 And e.ValoreNuovo <= 90.0 Then
            g_dip_markI_2(cm_test.SelectedIndex) = e.ValoreNuovo
            e.ConsentiModifica = True
            p_markland.Invalidate()
        Else
            e.ConsentiModifica = False
        End If
    End Sub

    Private Sub c_markl_dipdir1_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_markl_dipdir1.ISNumTextChanging
        If e.ValoreNuovo >= 0.0 And e.ValoreNuovo <= 360.0 Then
            g_dipdir_markI_1(cm_test.SelectedIndex) = e.ValoreNuovo
            e.ConsentiModifica = True
            p_markland.Invalidate()
        Else
            e.ConsentiModifica = False
        End If
    End Sub

    Private Sub c_markl_dipdir2_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_markl_dipdir2.ISNumTextChanging
        If e.ValoreNuovo >= 0.0 And e.ValoreNuovo <= 360.0 Then
            g_dipdir_markI_2(cm_test.SelectedIndex) = e.ValoreNuovo
            e.ConsentiModifica = True
            p_markland.Invalidate()
        Else
            e.ConsentiModifica = False
        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' The tab is recognised by its caption text, so renaming the tab stops this label refresh.
        If TabControl1.SelectedTab.Text = "Test di Markland" Then
            lb_dip_fr.Text = g_dip_fronte.ToString + " °"
            lb_dipdir_fr.Text = g_dipdir_fronte.ToString + " °"
        End If
    End Sub

    Private Sub p_markland_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles p_markland.Resize
        p_markland.Invalidate()
    End Sub

    Private Sub c_attr_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_attr.ISNumTextChanging
        ' The friction angle uses the same inclusive 0–90 range as dip.
        If e.ValoreNuovo >= 0.0 And e.ValoreNuovo <= 90.0 Then
            g_attrito_markI(cm_test.SelectedIndex) = e.ValoreNuovo
            e.ConsentiModifica = True
            p_markland.Invalidate()
        Else
            e.ConsentiModifica = False
        End If
    End Sub

    Private Sub bt_giac_insExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_giac_insExcel.Click
        ' Any exception from IncollaExcel, such as a Double.Parse failure on a pasted cell, ends
        ' in one error message. The grid is rebuilt afterwards in every case, so it shows whatever
        ' the arrays hold at that point.
        Try
            IncollaExcel()
        Catch ex As Exception
            MessageBox.Show("Errore nella trasposizione dati, controllare i dati da Excel.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        AggiornaControlliGriglia()
    End Sub

    Private Sub IncollaExcel()
        Dim np As Integer
        Dim nc, nr As Integer
        If AppAppunti.CsvDisponibili() = True Then
            AppAppunti.CSVDimensioni(nr, nc)
            Dim vv(,) As String
            ' Two columns are read as dip and dip-dir, with names generated as "Piano K1", "Piano
            ' K2" and so on. Three columns are read as name, dip, dip-dir. Any other width is
            ' refused before anything is changed.
            If nc = 2 Then ' si presuppone due colonne di dati : dip dipdir 
                vv = AppAppunti.CSVIncolla
                ' The grid is cut to zero rows with the pasted column count before
                ' GriTraduciValoriStringhe runs; AggiornaControlliGriglia rebuilds it to three
                ' columns afterwards, since the shape then differs.
                CtrGri_Giaciture.GriImposta(0, 2, False)
                vv = CtrGri_Giaciture.GriTraduciValoriStringhe(vv)
                If vv Is Nothing = False Then
                    ' g_numgia is set to nr before the rows are checked one by one. If a row is
                    ' out of range, the rows before it are already stored, and the rows from it
                    ' onward keep their previous array contents.
                    g_numgia = nr
                    For np = 0 To g_numgia - 1
                        If Double.Parse(vv(np, 0)) < 0 Or Double.Parse(vv(np, 0)) > 90 Or Double.Parse(vv(np, 1)) < 0 Or Double.Parse(vv(np, 1)) > 360 Then
                            MessageBox.Show("Inserire valorei corretti: dip(0°-90°); dipdir(0°-360°)", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                        g_nome(np) = String.Format("Piano K{0}", np + 1)
                        g_dip(np) = Double.Parse(vv(np, 0))
                        g_dipdir(np) = Double.Parse(vv(np, 1))
                    Next
                End If
            ElseIf nc = 3 Then ' si presuppone tre colonne di dati : nome dip dipdir 
                vv = AppAppunti.CSVIncolla
                CtrGri_Giaciture.GriImposta(0, 3, False)
                vv = CtrGri_Giaciture.GriTraduciValoriStringhe(vv)
                If vv Is Nothing = False Then
                    g_numgia = nr
                    For np = 0 To g_numgia - 1
                        If Double.Parse(vv(np, 1)) < 0 Or Double.Parse(vv(np, 1)) > 90 Or Double.Parse(vv(np, 2)) < 0 Or Double.Parse(vv(np, 2)) > 360 Then
                            MessageBox.Show("Inserire valori corretti: dip(0°-90°); dipdir(0°-360°)", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                        g_nome(np) = vv(np, 0)
                        g_dip(np) = Double.Parse(vv(np, 1))
                        g_dipdir(np) = Double.Parse(vv(np, 2))
                    Next
                End If
            Else
                MessageBox.Show("Incollare due o tre colonne di dati (Nome giacitura, Dip, Dipdir)", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            MessageBox.Show("Nessun dato ""copiato"" da Excel in memoria.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim f As New EsTestMarkland
        Dim risultato As DialogResult = f.ShowDialog(Me)
        If risultato = Windows.Forms.DialogResult.OK Then
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        stc_LancStab = 1
        ' Records which test to update. Together with stc_LancStab = 1, this tells the next
        ' Form6_Load where to copy the stc_* results once they come back with stc_LancStab = 2.
        stc_LancStab_i = cm_test.SelectedIndex
        s_poli = System.IO.Path.GetTempFileName
        s_giaciture = System.IO.Path.GetTempFileName
        s_densita = System.IO.Path.GetTempFileName

        SalvaDisegnoGiaciture(s_giaciture, 800, 800)
        SalvaDisegnoPoli(s_poli, 800, 800)
        SalvaDisegnoDensita(s_densita, 800, 800)

        Me.DialogResult = Windows.Forms.DialogResult.OK
        giac_compilato = True
        Me.Close()
    End Sub


    Private Sub IpostaComeD1PerTestDiMarklandToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IpostaComeD1PerTestDiMarklandToolStripMenuItem.Click
        ' The control first gets t_dip, but the array gets 90 - t_dip, and AggiornaMarkland then
        ' reloads the control from the array. Example: t_dip 30 and t_dipdir 250 end as dip 60 and
        ' dip-dir 70, since 250 + 180 = 430 is wrapped to 70. These writes go to the last test,
        ' not necessarily the selected one.
        c_markl_dip1.NumValore = t_dip
        Dim dipdir2 As Double = t_dipdir + 180
        If dipdir2 >= 360 Then
            dipdir2 -= 360
        End If
        c_markl_dipdir1.NumValore = dipdir2
        g_dip_markI_1(g_dip_markI_num - 1) = 90 - t_dip
        g_dipdir_markI_1(g_dip_markI_num - 1) = dipdir2
        AggiornaMarkland(g_dip_markI_num - 1)
        p_markland.Invalidate()
        lb_dipXmark.Text = TestoLbXmark()
    End Sub

    Private Sub ImoostaComeD1PerTestDiMarklandToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImoostaComeD1PerTestDiMarklandToolStripMenuItem.Click
        ' Same conversion as the D1 handler, applied to the second plane of the last test.
        c_markl_dip2.NumValore = t_dip
        Dim dipdir2 As Double = t_dipdir + 180
        If dipdir2 >= 360 Then
            dipdir2 -= 360
        End If
        c_markl_dipdir2.NumValore = dipdir2
        g_dip_markI_2(g_dip_markI_num - 1) = 90 - t_dip
        g_dipdir_markI_2(g_dip_markI_num - 1) = dipdir2
        AggiornaMarkland(g_dip_markI_num - 1)
        p_markland.Invalidate()
        lb_dipXmark.Text = TestoLbXmark()
    End Sub

    Private Sub Ctr_densita1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Ctr_densita1.MouseMove
        Dim raggio As Integer
        Dim rett As Rectangle = Ctr_densita1.ClientRectangle
        Dim x0, y0 As Integer
        QuadratoStereogramma(rett, x0, y0, raggio)
        ' The seven-argument overload receives t_dip and t_dipdir, the same variables the two
        ' D1/D2 menu handlers read.
        Dim msg As String = MessaggioStereogramma(x0, y0, raggio, e.X, e.Y, t_dip, t_dipdir)
        ToolTip1.SetToolTip(Ctr_densita1, msg)
    End Sub

    Public Function TestoLbXmark() As String
        ' Making the label visible is a side effect of building the text. Both lines describe the
        ' last test (index g_dip_markI_num - 1), whatever test is selected.
        lb_dipXmark.Visible = True
        Dim ss As String = ""
        ss = "D1  dip: " + g_dip_markI_1(g_dip_markI_num - 1).ToString + " dipdir: " + g_dipdir_markI_1(g_dip_markI_num - 1).ToString _
            + vbNewLine + "D2  dip: " + g_dip_markI_2(g_dip_markI_num - 1).ToString + " dipdir: " + g_dipdir_markI_2(g_dip_markI_num - 1).ToString
        Return ss
    End Function

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        SaveFileDialog1.Filter = "File GeoRocce (*.jpg )|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.DefaultExt = "jpg"
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Draws the selected test into a 600x600 image at the chosen path; cancelling the
            ' dialog writes nothing.
            SalvaDisegnoMarkland(SaveFileDialog1.FileName, 600, 600, cm_test.SelectedIndex)

        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' CreaRelazioneMarkland is passed as a delegate, so the report content comes from that
        ' routine while g_dp.ProgSalvaRelazione works with SaveFileDialog1.
        g_dp.ProgSalvaRelazione(SaveFileDialog1, AddressOf CreaRelazioneMarkland, True, True, String.Empty)
    End Sub

    Private Sub cm_test_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cm_test.SelectedIndexChanged
        ' Loads the five values of the newly selected test into the controls. Those controls'
        ' ISNumTextChanging handlers write back into the arrays at the same selected index.
        c_markl_dip1.NumValore = g_dip_markI_1(cm_test.SelectedIndex)
        c_markl_dipdir1.NumValore = g_dipdir_markI_1(cm_test.SelectedIndex)
        c_markl_dip2.NumValore = g_dip_markI_2(cm_test.SelectedIndex)
        c_markl_dipdir2.NumValore = g_dipdir_markI_2(cm_test.SelectedIndex)
        c_attr.NumValore = g_attrito_markI(cm_test.SelectedIndex)
        p_markland.Invalidate()
    End Sub

    Private Sub bt_conci_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_conci_agg.Click
        ' The new test starts with every value at 0 and becomes the selected entry through
        ' AggiornaMarkland.
        g_dip_markI_num += 1
        g_dip_markI_1(g_dip_markI_num - 1) = 0
        g_dipdir_markI_1(g_dip_markI_num - 1) = 0
        g_dip_markI_2(g_dip_markI_num - 1) = 0
        g_dipdir_markI_2(g_dip_markI_num - 1) = 0
        g_attrito_markI(g_dip_markI_num - 1) = 0

        AggiornaMarkland(g_dip_markI_num - 1)
    End Sub

    Private Sub bt_conci_elim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_conci_elim.Click
        ' At least one test is always kept. Entries after the selected one shift down by one.
        ' Example: with four tests and index 1 selected, 2 moves to 1 and 3 moves to 2, and the
        ' count becomes 3. Deleting index 3 runs no copy, and the selection falls back to min(3,
        ' 2) = 2.
        If g_dip_markI_num <= 1 Then Exit Sub

        For j As Integer = cm_test.SelectedIndex To g_dip_markI_num - 2
            g_dip_markI_1(j) = g_dip_markI_1(j + 1)
            g_dipdir_markI_1(j) = g_dipdir_markI_1(j + 1)
            g_dip_markI_2(j) = g_dip_markI_2(j + 1)
            g_dipdir_markI_2(j) = g_dipdir_markI_2(j + 1)
            g_attrito_markI(j) = g_attrito_markI(j + 1)
        Next
        g_dip_markI_num -= 1
        AggiornaMarkland(Math.Min(cm_test.SelectedIndex, g_dip_markI_num - 1))
    End Sub

    Private Sub AggiornaMarkland(ByVal ind As Integer)
        ' The index is clamped to 0 so that a caller passing g_dip_markI_num - 1 with a count of 0
        ' still indexes slot 0.
        ind = Math.Max(0, ind)
        ' After Clear, SelectedIndex is -1, so setting it below always fires
        ' cm_test_SelectedIndexChanged. That handler loads the same five controls that are set
        ' again here.
        cm_test.Items.Clear()
        cm_test.BeginUpdate()
        ' Items are labelled from 1, so index 0 is shown as "1°".
        For i As Integer = 0 To g_dip_markI_num - 1
            cm_test.Items.Add((i + 1).ToString + "°")
        Next
        cm_test.EndUpdate()
        cm_test.SelectedIndex = ind

        c_markl_dip1.NumValore = g_dip_markI_1(ind)
        c_markl_dipdir1.NumValore = g_dipdir_markI_1(ind)
        c_markl_dip2.NumValore = g_dip_markI_2(ind)
        c_markl_dipdir2.NumValore = g_dipdir_markI_2(ind)
        c_attr.NumValore = g_attrito_markI(ind)


        p_markland.Invalidate()
    End Sub
End Class
