''' <summary>
''' Edits a table of water-table layers held in the shared gs_ arrays, with gs_numfal as the count
''' of rows in use. Each row holds upper level, lower level, piezometer level and piezometer height;
''' the grid shows each value times 100 and the edit handler divides by 100 on the way back. Load
''' snapshots the arrays, and every add or delete writes straight into the shared arrays, then calls
''' AggiornaTabella to redraw the grid. Conferma closes and keeps those edits, while Annulla first
''' restores the snapshot, so the snapshot must be taken before any change.
''' </summary>
Public Class Falda_new
    ''' <summary>
    ''' When True, the edit handler returns at once; only Load sets it, around the first fill of the
    ''' grid.
    ''' </summary>
    Dim b_eventoff As Boolean
    'variabili backup
    Dim bk_numfal As Integer
    ''' <summary>
    ''' Declared with upper bound 50, so indices 0 to 50; the add buttons refuse once gs_numfal
    ''' reaches 50.
    ''' </summary>
    Dim bk_ysfald(50) As Double
    Dim bk_yifald(50) As Double
    Dim bk_zpiez(50) As Double
    Dim bk_hpiez(50) As Double

    Private Sub Falda_new_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Backup variabili
        backup_crea()

        'Caricamento dati
        b_eventoff = True
        ' The flag is raised around this fill so that any ISGriTextChanging raised while values
        ' are written into the grid is ignored.
        AggiornaTabella()
        b_eventoff = False
    End Sub


    Private Sub backup_crea()

        ' Copies only the first gs_numfal entries; entries past that count are left as they were
        ' in the backup arrays.
        bk_numfal = gs_numfal

        For i As Integer = 0 To gs_numfal - 1
            bk_ysfald(i) = gs_ysfald(i)
            bk_yifald(i) = gs_yifald(i)
            bk_zpiez(i) = gs_zpiez(i)
            bk_hpiez(i) = gs_hpiez(i)
        Next

    End Sub


    Private Sub backup_ripristina()

        ' The count and the first bk_numfal entries are written back; shared entries past
        ' bk_numfal are not touched, but the restored count keeps them out of the table.
        gs_numfal = bk_numfal

        For i As Integer = 0 To bk_numfal - 1
            gs_ysfald(i) = bk_ysfald(i)
            gs_yifald(i) = bk_yifald(i)
            gs_zpiez(i) = bk_zpiez(i)
            gs_hpiez(i) = bk_hpiez(i)
        Next

    End Sub
    Private Sub AggiornaTabella()
        ' The column layout is rebuilt only when the row count or the column count differs from
        ' the data; otherwise only row titles and values are refreshed.
        If gri_falda.GriNumRig <> gs_numfal Or gri_falda.GriNumCol <> 4 Then
            'Impostazione struttura
            gri_falda.GriTitoloRigAlt = 24
            gri_falda.GriTitoloColLar = 60
            gri_falda.GriImposta(gs_numfal, 4, False)

            gri_falda.GriTitoloColonne(0).Larghezza = 71
            gri_falda.GriTitoloColonne(0).ColSfondo = Color.Azure
            gri_falda.GriTitoloColonne(0).Titolo = "Z sup"
            gri_falda.GriTitoloColonne(0).Descrizione = "|Quota superiore falda|"
            gri_falda.GriTitoloColonne(0).TipoDato = MideVan.CtrGriStringhe.TabTipoDato.Number
            gri_falda.GriTitoloColonne(0).TipoDatoGrandezza = MideVan.UMisGrandezza.Lunghezza
            ' Each of the four columns gets the same number type, length quantity, unit and
            ' rounding to 2 decimals; only the title and description differ.
            gri_falda.GriTitoloColonne(0).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(MideVan.UMisConvenzioni.Tipologia.Unità)
            gri_falda.GriTitoloColonne(0).TipoDatoOpzioniNumero.Arrotondamento = MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Decimali
            gri_falda.GriTitoloColonne(0).TipoDatoOpzioniNumero.Decimali = 2

            gri_falda.GriTitoloColonne(1).Larghezza = 71
            gri_falda.GriTitoloColonne(1).ColSfondo = Color.Azure
            gri_falda.GriTitoloColonne(1).Titolo = "Z inf"
            gri_falda.GriTitoloColonne(1).Descrizione = "|Quota inferiore falda|"
            gri_falda.GriTitoloColonne(1).TipoDato = MideVan.CtrGriStringhe.TabTipoDato.Number
            gri_falda.GriTitoloColonne(1).TipoDatoGrandezza = MideVan.UMisGrandezza.Lunghezza
            gri_falda.GriTitoloColonne(1).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(MideVan.UMisConvenzioni.Tipologia.Unità)
            gri_falda.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Decimali
            gri_falda.GriTitoloColonne(1).TipoDatoOpzioniNumero.Decimali = 2

            gri_falda.GriTitoloColonne(2).Larghezza = 71
            gri_falda.GriTitoloColonne(2).ColSfondo = Color.Azure
            gri_falda.GriTitoloColonne(2).Titolo = "Z piez"
            gri_falda.GriTitoloColonne(2).Descrizione = "|Quota a cui è installato il piezometro|"
            gri_falda.GriTitoloColonne(2).TipoDato = MideVan.CtrGriStringhe.TabTipoDato.Number
            gri_falda.GriTitoloColonne(2).TipoDatoGrandezza = MideVan.UMisGrandezza.Lunghezza
            gri_falda.GriTitoloColonne(2).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(MideVan.UMisConvenzioni.Tipologia.Unità)
            gri_falda.GriTitoloColonne(2).TipoDatoOpzioniNumero.Arrotondamento = MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Decimali
            gri_falda.GriTitoloColonne(2).TipoDatoOpzioniNumero.Decimali = 2

            gri_falda.GriTitoloColonne(3).Larghezza = 71
            gri_falda.GriTitoloColonne(3).ColSfondo = Color.Azure
            gri_falda.GriTitoloColonne(3).Titolo = "H piez"
            gri_falda.GriTitoloColonne(3).Descrizione = "|Altezza piezometrica misurata dalla quota a cui è installato il piezometro|"
            gri_falda.GriTitoloColonne(3).TipoDato = MideVan.CtrGriStringhe.TabTipoDato.Number
            gri_falda.GriTitoloColonne(3).TipoDatoGrandezza = MideVan.UMisGrandezza.Lunghezza
            gri_falda.GriTitoloColonne(3).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(MideVan.UMisConvenzioni.Tipologia.Unità)
            gri_falda.GriTitoloColonne(3).TipoDatoOpzioniNumero.Arrotondamento = MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Decimali
            gri_falda.GriTitoloColonne(3).TipoDatoOpzioniNumero.Decimali = 2

        End If
        'Imposto dati
        For r As Integer = 0 To gs_numfal - 1
            gri_falda.GriTitoloRighe(r).ColSfondo = Color.Azure
            ' Row titles are 1-based: array index 0 shows as row 1, "Punto 1".
            gri_falda.GriTitoloRighe(r).Titolo = CStr(r + 1)
            gri_falda.GriTitoloRighe(r).Descrizione = "Punto " & CStr(r + 1)

            ' Stored values are shown multiplied by 100; for example, a stored -3 appears as -300.
            gri_falda.GriValoreNumero(r, 0) = gs_ysfald(r) * 100
            gri_falda.GriValoreNumero(r, 1) = gs_yifald(r) * 100
            gri_falda.GriValoreNumero(r, 2) = gs_zpiez(r) * 100
            gri_falda.GriValoreNumero(r, 3) = gs_hpiez(r) * 100

        Next
    End Sub


    Private Sub gri_falda_ISGriTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrGriStringhe.ISGriTextChangingEventArgs) Handles gri_falda.ISGriTextChanging

        ' The new value is written into the shared arrays before the grid applies it, and
        ' ConsentiModifica = False rejects the edit without touching the arrays.
        If b_eventoff Then Exit Sub

        Select Case e.ICol

            Case 0
                ' Upper level must be zero or negative and strictly above the row's lower level.
                ' With a lower level of -5, shown as -500, an entry of -300 is accepted and stored
                ' as -3, while -600 and 100 are rejected.
                If e.ValoreNumeroNuovo <= 0 And e.ValoreNumeroNuovo > gs_yifald(e.IRig) * 100 Then
                    gs_ysfald(e.IRig) = e.ValoreNumeroNuovo / 100
                    e.ConsentiModifica = True
                Else
                    e.ConsentiModifica = False
                End If

            Case 1
                ' Lower level must be strictly negative and strictly below the row's upper level
                ' shown value; zero is refused here, unlike the upper level.
                If e.ValoreNumeroNuovo < 0 And e.ValoreNumeroNuovo < gs_ysfald(e.IRig) * 100 Then
                    gs_yifald(e.IRig) = e.ValoreNumeroNuovo / 100
                    e.ConsentiModifica = True
                Else
                    e.ConsentiModifica = False
                End If

            Case 2
                ' Piezometer level accepts only zero or negative values; piezometer height only
                ' zero or positive.
                If e.ValoreNumeroNuovo <= 0 Then
                    gs_zpiez(e.IRig) = e.ValoreNumeroNuovo / 100
                    e.ConsentiModifica = True
                Else
                    e.ConsentiModifica = False
                End If

            Case 3
                If e.ValoreNumeroNuovo >= 0 Then
                    gs_hpiez(e.IRig) = e.ValoreNumeroNuovo / 100
                    e.ConsentiModifica = True
                Else
                    e.ConsentiModifica = False
                End If
            Case Else
                e.ConsentiModifica = False
        End Select
    End Sub

    ''' <summary>
    ''' Inserts a new row at index ind, shifting rows ind onward down by one; the caller must keep
    ''' gs_numfal below 50 before calling.
    ''' </summary>
    Public Sub AggiungiFalda(ByVal ind As Integer)

        gs_numfal = gs_numfal + 1

        ' Slitta di 1 gli elementi successivi all'indice
        For S As Integer = gs_numfal - 1 To ind + 1 Step -1
            gs_ysfald(S) = gs_ysfald(S - 1)
            gs_yifald(S) = gs_yifald(S - 1)
            gs_zpiez(S) = gs_zpiez(S - 1)
            gs_hpiez(S) = gs_hpiez(S - 1)
        Next

        ' Aggiunge il nuovo elemento
        If ind = 0 Then
            gs_ysfald(0) = 0.0
            gs_yifald(0) = -1.0
            gs_zpiez(0) = 0.0
            gs_hpiez(0) = 0.0
        Else
            ' The new row starts 3 below the lower level of the row above and is 2 thick; with the
            ' row above at a lower level of -5, it gets -8 and -10.
            gs_ysfald(ind) = gs_yifald(ind - 1) - 3
            gs_yifald(ind) = gs_ysfald(ind) - 2
            gs_zpiez(ind) = 0.0
            gs_hpiez(ind) = 0.0
        End If
    End Sub

    Private Sub bt_aggpunto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_aggpunto.Click

        '--- Verifica numero 
        If gs_numfal = 50 Then
            MessageBox.Show("Raggiunto il numero limite di falde.", "Attenzione!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim selIRig1 As Integer
        Dim selIRig2 As Integer
        ' GriSelRighe returns the number of selected rows and fills the first and last selected
        ' index; with a selection, the new row is inserted at the first selected index.
        If gri_falda.GriSelRighe(selIRig1, selIRig2) > 0 Then
            ' With no rows yet, a selection is ignored and a default row from -3 to -8 is created
            ' at index 0.
            If gs_numfal = 0 Then
                gs_ysfald(gs_numfal) = -3
                gs_yifald(gs_numfal) = -8
                gs_zpiez(gs_numfal) = 0.0
                gs_hpiez(gs_numfal) = 0.0
                gs_numfal = gs_numfal + 1
            Else
                AggiungiFalda(selIRig1)
            End If

        Else
            If gs_numfal >= 1 Then
                ' With no selection, a row is appended 3 below the last lower level and 8 thick,
                ' copying the last piezometer values; for a last lower level of -5, the new row
                ' spans -8 to -13.
                gs_ysfald(gs_numfal) = gs_yifald(gs_numfal - 1) - 3.0
                gs_yifald(gs_numfal) = gs_ysfald(gs_numfal) - 8.0
                gs_zpiez(gs_numfal) = gs_zpiez(gs_numfal - 1)
                gs_hpiez(gs_numfal) = gs_hpiez(gs_numfal - 1)
            Else
                gs_ysfald(gs_numfal) = -3.0
                gs_yifald(gs_numfal) = -8.0
                gs_zpiez(gs_numfal) = 0.0
                gs_hpiez(gs_numfal) = 0.0
            End If
            gs_numfal = gs_numfal + 1
        End If


        AggiornaTabella()
        gri_falda.Invalidate()

    End Sub

    Private Sub bt_elipunto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_elipunto.Click


        If gs_numfal = 0 Then
            MessageBox.Show("Raggiunto il numero minimo di falde.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim selIRig1 As Integer
        Dim selIRig2 As Integer
        ' When every row is selected, the count is simply set to 0; the array contents stay as
        ' they were.
        If gri_falda.GriSelRighe(selIRig1, selIRig2) = gs_numfal Then
            gs_numfal = 0
        ElseIf gri_falda.GriSelRighe(selIRig1, selIRig2) > 0 Then
            ' EliminaFalda is called once per selected row, each time with the first selected
            ' index rather than the loop variable.
            For i As Integer = selIRig1 To selIRig2

                Call EliminaFalda(selIRig1)

            Next
        Else

            ' With no selection, the last row is dropped by lowering the count only.
            gs_numfal = gs_numfal - 1
        End If


        AggiornaTabella()
        gri_falda.Invalidate()
    End Sub

    Private Sub tasto_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tasto_agg.Click

        '--- Verifica numero 
        If gs_numfal = 50 Then
            MessageBox.Show("Raggiunto il numero limite di falde.", "Attenzione!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim selIRig1 As Integer
        Dim selIRig2 As Integer
        If gri_falda.GriSelRighe(selIRig1, selIRig2) > 0 Then
            If gs_numfal = 0 Then
                gs_ysfald(gs_numfal) = -3
                gs_yifald(gs_numfal) = -8
                gs_zpiez(gs_numfal) = 0.0
                gs_hpiez(gs_numfal) = 0.0
                gs_numfal = gs_numfal + 1
            Else
                AggiungiFalda(selIRig1)
            End If
        Else
            If gs_numfal >= 1 Then
                gs_ysfald(gs_numfal) = gs_yifald(gs_numfal - 1) - 3.0
                gs_yifald(gs_numfal) = gs_ysfald(gs_numfal) - 8.0
                gs_zpiez(gs_numfal) = gs_zpiez(gs_numfal - 1)
                gs_hpiez(gs_numfal) = gs_hpiez(gs_numfal - 1)
            Else
                gs_ysfald(gs_numfal) = -3.0
                gs_yifald(gs_numfal) = -8.0
                gs_zpiez(gs_numfal) = 0.0
                gs_hpiez(gs_numfal) = 0.0
            End If
            gs_numfal = gs_numfal + 1
        End If

        AggiornaTabella()
        gri_falda.Invalidate()
    End Sub

    ''' <summary>
    ''' Same logic as bt_elipunto_Click, bound to a second button.
    ''' </summary>
    Private Sub tasto_eli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tasto_eli.Click

        If gs_numfal = 0 Then
            MessageBox.Show("Raggiunto il numero minimo di falde.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Dim selIRig1 As Integer
        Dim selIRig2 As Integer
        If gri_falda.GriSelRighe(selIRig1, selIRig2) = gs_numfal Then
            gs_numfal = 0
        ElseIf gri_falda.GriSelRighe(selIRig1, selIRig2) > 0 Then

            For i As Integer = selIRig1 To selIRig2

                Call EliminaFalda(selIRig1)

            Next
        Else

            gs_numfal = gs_numfal - 1

        End If

        AggiornaTabella()
        gri_falda.Invalidate()
    End Sub

    Private Sub EliminaTutto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EliminaTutto.Click
        ' Clears the table by count alone; since nothing is erased, Annulla can still restore the
        ' earlier rows from the backup.
        gs_numfal = 0
        AggiornaTabella()
        gri_falda.Invalidate()
    End Sub

    Private Sub Conferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Conferma.Click
        ' Edits are already in the shared arrays, so closing keeps them.
        Me.Close()
    End Sub

    Private Sub Annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Annulla.Click
        ' Restores the snapshot taken in Load before closing, undoing every add, delete and edit
        ' made while the form was open.
        backup_ripristina()
        Me.Close()
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MideVan.WGui.ScalaFontDpi(Me, 96)

    End Sub

End Class
