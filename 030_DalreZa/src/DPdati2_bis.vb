' Edits a table of soundings, each a depth and a number of blows, held in shared globals: gs_zdp
' in metres, gs_ndp, and the count gs_numdp, plus a target depth gs_zultim. Every edit, paste,
' insertion or deletion writes straight into those globals, and the grid is then rebuilt from them
' by AggiornaTabella. A snapshot taken on load is the only way back: Annulla restores it, while
' Conferma just closes and keeps the changes. The b_eventoff flag is raised while the form fills
' its own controls.
Imports MideVan

Public Class DPdati2_bis
    '
    Private b_eventoff As Boolean
    '
    Private Sub DPdati2_bis_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The snapshot must be taken before any control is filled, so that Annulla can return to
        ' the state the form opened with.
        backup_crea()
        b_eventoff = True
        Call AggiornaTabella()
        Call AggiornaControlli()
        b_eventoff = False
    End Sub
    '
    Public Sub AggiornaControlli()
        ' The control shows the project's length unit but is fed centimetres, so a stored -5 m
        ' appears as -500.
        num_zultima.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
        num_zultima.NumValore = UMis.ConvertiLunghezza(gs_zultim, UMis.UnitaLunghezza.Metri, UMis.UnitaLunghezza.Centimetri)
        err_prov.SetError(num_zultima, "")
    End Sub
    '
    Dim bk_numdp As Integer
    ''' <summary>
    ''' These arrays hold indices 0 to 2000. Only the first bk_numdp entries are meaningful.
    ''' </summary>
    Dim bk_zdp(2000) As Double
    Dim bk_ndp(2000) As Integer
    Dim bk_zultim As Double
    Private Sub backup_crea()
        Dim i As Integer
        bk_numdp = gs_numdp
        ' Only the live part of the globals is copied. Slots beyond gs_numdp are neither saved nor
        ' restored.
        For i = 0 To gs_numdp - 1
            bk_zdp(i) = gs_zdp(i)
            bk_ndp(i) = gs_ndp(i)
        Next i
        bk_zultim = gs_zultim
    End Sub
    Private Sub backup_ripristina()
        Dim i As Integer
        gs_numdp = bk_numdp
        For i = 0 To bk_numdp - 1
            gs_zdp(i) = bk_zdp(i)
            gs_ndp(i) = bk_ndp(i)
        Next i
        gs_zultim = bk_zultim
    End Sub
    '
    Private Sub AggiornaTabella()
        Dim i As Integer
        ' The grid is rebuilt only when its shape no longer matches the data. Otherwise only the
        ' row titles and cell values below are rewritten.
        If (gri_dp.GriNumRig <> gs_numdp) Or (gri_dp.GriNumCol <> 2) Then
            gri_dp.GriTitoloRigAlt = 24
            gri_dp.GriTitoloColLar = 60
            gri_dp.GriImposta(gs_numdp, 2)
            gri_dp.GriTitoloColonne(0).Larghezza = 91
            gri_dp.GriTitoloColonne(0).ColSfondo = Color.FromArgb(255, 232, 255, 232)
            gri_dp.GriTitoloColonne(0).Titolo = "Z"
            gri_dp.GriTitoloColonne(0).Descrizione = "|Profondità sondaggio|"
            gri_dp.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.TestoNumero
            gri_dp.GriTitoloColonne(0).TipoDatoGrandezza = UMisGrandezza.Lunghezza
            ' The depth column uses the same length unit index as num_zultima, shown with 2
            ' decimals and the Intelligente rounding mode.
            gri_dp.GriTitoloColonne(0).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
            gri_dp.GriTitoloColonne(0).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Intelligente
            gri_dp.GriTitoloColonne(0).TipoDatoOpzioniNumero.Decimali = 2
            gri_dp.GriTitoloColonne(1).Larghezza = 91
            gri_dp.GriTitoloColonne(1).ColSfondo = Color.FromArgb(255, 232, 255, 232)
            gri_dp.GriTitoloColonne(1).Titolo = "Ndp"
            gri_dp.GriTitoloColonne(1).Descrizione = "|Numero di colpi|"
            gri_dp.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.TestoNumero
            gri_dp.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Nessuna
        End If
        For i = 0 To gs_numdp - 1
            gri_dp.GriTitoloRighe(i).ColSfondo = Color.FromArgb(255, 232, 255, 232)
            gri_dp.GriTitoloRighe(i).Titolo = i + 1
            gri_dp.GriTitoloRighe(i).Descrizione = "Punto " & (i + 1)
            ' Stored metres are given to the grid as centimetres: -1.5 becomes -150.
            gri_dp.GriValoreNumero(i, 0) = gs_zdp(i) * 100.0#
            gri_dp.GriValoreNumero(i, 1) = gs_ndp(i)
        Next i
        NumeroDati.Text = "Il numero di prove eseguite è: " & gs_numdp
    End Sub
    '
    Private Sub gri_dp_ISGriTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrGriStringhe.ISGriTextChangingEventArgs) Handles gri_dp.ISGriTextChanging
        ' The flag stops edits raised while the form is loading its own values from being written
        ' back to the globals.
        If b_eventoff Then Exit Sub
        Select Case e.ICol
            Case 0  'Profondita prova espressa in cm
                ' Only depths of zero or below are accepted. The cell value is in centimetres, so
                ' -150 is stored as -1.5 m, and any positive entry is refused.
                If e.ValoreNumeroNuovo <= 0 Then
                    gs_zdp(e.IRig) = e.ValoreNumeroNuovo / 100.0R
                    e.ConsentiModifica = True
                Else
                    e.ConsentiModifica = False
                End If
            Case 1  'Numero di colpi
                ' Blow counts must lie between 0 and 100. CInt rounds to the nearest integer, with
                ' ties going to the even value, so 2.5 is stored as 2.
                If e.ValoreNumeroNuovo <= 100 And e.ValoreNumeroNuovo >= 0 Then
                    gs_ndp(e.IRig) = CInt(e.ValoreNumeroNuovo)
                    e.ConsentiModifica = True
                Else
                    e.ConsentiModifica = False
                End If
            Case Else
                e.ConsentiModifica = False
        End Select
    End Sub
    '
    Private Sub bt_aggpunto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_aggpunto.Click
        Dim rt, rti, rtf As Integer
        ' The cap of 2000 points is checked before any index gs_numdp is written.
        If gs_numdp = 2000 Then
            MessageBox.Show("Raggiunto il numero limite di sondaggi.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        rt = gri_dp.GriSelRighe(rti, rtf)
        ' With rows selected, insertion is handed to AggiungiSondaggioDp at the first selected
        ' row. Otherwise a point is appended one gs_pasprv step below the last one and copies its
        ' blow count. For example, a last depth of -3.0 with a step of 0.2 gives -3.2.
        If rt > 0 Then
            AggiungiSondaggioDp(rti)
        Else
            gs_zdp(gs_numdp) = gs_zdp(gs_numdp - 1) - gs_pasprv
            gs_ndp(gs_numdp) = gs_ndp(gs_numdp - 1)
            gs_numdp += 1
        End If
        Call AggiornaTabella()
        gri_dp.Invalidate()
    End Sub
    '
    Private Sub bt_elipunto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_elipunto.Click
        Dim rti, rtf, i As Integer
        If gs_numdp = 1 Then
            MessageBox.Show("Raggiunto il numero minimo di sondaggi.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' If every row is selected, the message is shown and then index 1 is deleted gs_numdp-1
        ' times. This leaves only the first point.
        If gri_dp.GriSelRighe(rti, rtf) = gs_numdp Then
            MessageBox.Show("Impossibile eliminare tutti i sondaggi.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            For i = 2 To gs_numdp
                Call EliminaSondaggioDp(1)
            Next i
        ElseIf gri_dp.GriSelRighe(rti, rtf) > 0 Then
            ' The same index rti is passed once for each selected row, from rti to rtf.
            For i = rti To rtf
                EliminaSondaggioDp(rti)
            Next i
        Else
            ' With no selection, only the count drops. The last point leaves the table, but its
            ' values stay in the arrays.
            gs_numdp -= 1
        End If
        Call AggiornaTabella()
        gri_dp.Invalidate()
    End Sub
    '
    Private Sub Incolla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Incolla.Click
        Try
            Call IncollaExcel()
        Catch ex As Exception
            MessageBox.Show("Errore nella trasposizione dati, controllare i dati da Excel.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' The table is refreshed even after a failed paste.
        b_eventoff = True
        Call AggiornaTabella()
        b_eventoff = False
    End Sub
    '
    Private Sub IncollaExcel()
        Dim i, nrt, nct As Integer
        Dim v(,) As String
        Dim attiva As Boolean = False
        ' Nothing changes unless the clipboard holds CSV data with exactly two columns and at most
        ' 2000 rows.
        If AppAppunti.CsvDisponibili Then
            Call AppAppunti.CSVDimensioni(nrt, nct)
            If nct = 2 Then 'Sondaggio
                v = AppAppunti.CSVIncolla()
                v = gri_dp.GriTraduciValoriStringhe(v)
                If nrt > 2000 Then
                    MessageBox.Show("Raggiunto il numero limite di sondaggi.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                ' Every row is parsed before the count and the arrays are changed, so a value that
                ' fails to parse leaves the previous points as they were.
                Dim z(nrt - 1) As Double, n(nrt - 1) As Integer
                For i = 0 To nrt - 1
                    ' Pasted depths arrive in centimetres: -250 becomes -2.5 m.
                    z(i) = Double.Parse(v(i, 0)) / 100.0R
                    n(i) = Integer.Parse(v(i, 1))
                Next
                gs_numdp = nrt
                For i = 0 To nrt - 1
                    gs_zdp(i) = z(i)
                    gs_ndp(i) = n(i)
                Next
                ' Positive depths are only reported. The pasted points have already been stored
                ' and are kept.
                For i = 0 To nrt - 1
                    If gs_zdp(i) > 0 Then
                        attiva = True
                        Exit For
                    End If
                Next
                If attiva Then MessageBox.Show("Le quote dei sondaggi devono essere negative!", "IS GeoStrati", _
                                           MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Incollare due colonne di dati!", "IS GeoStrati", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            MessageBox.Show("Nessun dato ''copiato'' da Excel in memoria.", "IS GeoStrati", _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub
    '
    Private Sub EliminaTutto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EliminaTutto.Click
        Dim i As Integer
        ' VB reads the loop bound once. With 5 points, index 1 is deleted 4 times and only the
        ' first point remains.
        For i = 2 To gs_numdp
            Call EliminaSondaggioDp(1)
        Next i
        Call AggiornaTabella()
    End Sub
    '
    Private Sub num_zultima_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_zultima.ISNumTextChanging
        ' The error icon is cleared first, so it reflects only the latest keystroke.
        err_prov.SetError(num_zultima, "")
        If e.ValoreNuovo < 0 Then
            e.ConsentiModifica = True
            ' The typed value arrives in centimetres: -500 becomes -5 m. Zero or positive values
            ' only raise the error icon and leave gs_zultim unchanged.
            gs_zultim = UMis.ConvertiLunghezza(e.ValoreNuovo, UMis.UnitaLunghezza.Centimetri, UMis.UnitaLunghezza.Metri)
            ' Refreshing the control rewrites the accepted value in centimetres from the stored
            ' metres.
            Call AggiornaControlli()
        Else
            err_prov.SetError(num_zultima, "Valore non corretto")
        End If
    End Sub
    '
    Private Sub Ctr_AggiungiSondaggi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ctr_AggiungiSondaggi.Click
        ' The sign test reads the control's value, not gs_zultim.
        If num_zultima.NumValore >= 0.0 Then
            MessageBox.Show("La quota definita deve essere negativa", "IS GeoStrati", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' Nothing is added when the last point already lies at or below the target depth.
        If gs_zdp(gs_numdp - 1) <= gs_zultim Then Exit Sub
        '
        While gs_zdp(gs_numdp - 1) - gs_pasprv >= gs_zultim
            If gs_numdp = 2000 Then
                MessageBox.Show("Raggiunto il numero limite di sondaggi.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit While
            Else
                gs_zdp(gs_numdp) = gs_zdp(gs_numdp - 1) - gs_pasprv
                gs_ndp(gs_numdp) = 0
                gs_numdp = gs_numdp + 1
            End If
        End While
        '
        Call AggiornaTabella()
    End Sub
    '
    Private Sub Conferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Conferma.Click
        ' No copying is needed on confirm, because every edit already lives in the globals.
        Me.Close()
    End Sub
    '
    Private Sub Annulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Annulla.Click
        ' The snapshot is copied back before closing, which undoes every change made in this
        ' session.
        Call backup_ripristina()
        Me.Close()
    End Sub
    '
    Public Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent
        Call WGui.ScalaFontDpi(Me, 96)
    End Sub
    '
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Vdp As New DPvisualizzaNspt
        ' The view opens modally, owned by this form, and blocks it until closed.
        Vdp.ShowDialog(Me)
    End Sub
    '
End Class
