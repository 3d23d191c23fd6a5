' Toolbar handlers for the form's result charts, grouped by quantity (Dr, Eu, E, Fi, G, Cu, M,
' Liq, Vs, Addens), offering clipboard copy, JPEG save, page setup and printing. All printing goes
' through one PrintDocument1. Each print button sets a distinct DocumentName before calling Print,
' and the PrintPage handler switches on that name to pick the Disegna routine, so the two sets of
' strings must stay identical. Saving draws the same Disegna routine into an off-screen bitmap
' sized like the chart's scrollable panel. CopiaInAppuntiDr turns the relative-density results
' into a table of strings for AppAppunti.CSVCopia2.
Imports MideVan

Partial Public Class RiepilogoSpt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' All page-setup buttons open the same PageSetupDialog1, and nothing chart-specific is set
    ''' before it is shown.
    ''' </summary>
    Private Sub tsb_proppag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_proppag.Click

        PageSetupDialog1.ShowDialog()

    End Sub

    Private Sub tsb_stampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampa.Click
        ' This name is the only thing that tells PrintDocument1_PrintPage which chart to draw, so
        ' it must match the Case label exactly. If the dialog is cancelled, the name stays set but
        ' nothing is printed.
        PrintDocument1.DocumentName = "IS GeoStrati - Dr"
        If (PrintDialog1.ShowDialog() = DialogResult.OK) Then
            PrintDocument1.Print()
        End If

    End Sub
    ''' <summary>
    ''' The Eu clipboard export is handed over entirely to CopiaInAppuntiEu.
    ''' </summary>
    Private Sub tsb_copiaeu_Click(sender As Object, e As EventArgs) Handles tsb_copiaeu.Click
        CopiaInAppuntiEu()
    End Sub

    Private Sub tsb_salvaeu_Click(sender As Object, e As EventArgs) Handles tsb_salvaeu.Click
        ' SaveFileDialog1 is shared by every chart group, so it is reconfigured on each use. The
        ' preset FileName "*.jpg" makes the list show JPG files, and DefaultExt adds .jpg when the
        ' user types a name without an extension.
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.DefaultExt = "jpg"
        SaveFileDialog1.FileName = "*.jpg"


        ' The drawing is rendered only on OK. The chosen path goes unchanged to SalvaDisegnoEu,
        ' which writes JPEG data even if the "all files" filter and another extension were picked.
        If SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            SalvaDisegnoEu(SaveFileDialog1.FileName)
        End If

    End Sub

    Private Sub tsb_proppageu_Click(sender As Object, e As EventArgs) Handles tsb_proppageu.Click

        PageSetupDialog1.ShowDialog()

    End Sub

    Private Sub tsb_stampaeu_Click(sender As Object, e As EventArgs) Handles tsb_stampaeu.Click
        ' This name routes the print to DisegnaEu in the PrintPage switch.
        PrintDocument1.DocumentName = "IS GeoStrati - Eu"
        If (PrintDialog1.ShowDialog() = DialogResult.OK) Then
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub tsb_copiae_Click(sender As Object, e As EventArgs) Handles tsb_copiae.Click
        ' The E group follows the same copy, save, setup and print pattern as Eu.
        CopiaInAppuntiE()
    End Sub

    Private Sub tsb_salvae_Click(sender As Object, e As EventArgs) Handles tsb_salvae.Click
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.DefaultExt = "jpg"
        SaveFileDialog1.FileName = "*.jpg"


        If SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' The file is written by SalvaDisegnoE, sized from foglioe.
            SalvaDisegnoE(SaveFileDialog1.FileName)
        End If
    End Sub
    Private Sub tsb_proppage_Click(sender As Object, e As EventArgs) Handles tsb_proppage.Click
        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampae_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampae.Click
        ' This name must match the "IS GeoStrati - E" Case, which is a separate label from the Eu
        ' one.
        PrintDocument1.DocumentName = "IS GeoStrati - E"
        If (PrintDialog1.ShowDialog() = DialogResult.OK) Then
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub tsb_copiafi_Click(sender As Object, e As EventArgs) Handles tsb_copiafi.Click
        CopiaInAppuntiFi()
    End Sub

    Private Sub tsb_salvafi_Click(sender As Object, e As EventArgs) Handles tsb_salvafi.Click
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.DefaultExt = "jpg"
        SaveFileDialog1.FileName = "*.jpg"


        If SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' The Fi chart is rendered from fogliofi by DisegnaFi.
            SalvaDisegnoFi(SaveFileDialog1.FileName)
        End If

    End Sub

    Private Sub tsb_propagfi_Click(sender As Object, e As EventArgs) Handles tsb_propagfi.Click
        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampafi_Click(sender As Object, e As EventArgs) Handles tsb_stampafi.Click
        ' This name selects DisegnaFi when the page is printed.
        PrintDocument1.DocumentName = "IS GeoStrati - Fi"
        If (PrintDialog1.ShowDialog() = DialogResult.OK) Then
            PrintDocument1.Print()
        End If

    End Sub

    Private Sub tsb_copiag_Click(sender As Object, e As EventArgs) Handles tsb_copiag.Click
        CopiaInAppuntiG()
    End Sub

    Private Sub tsb_salvag_Click(sender As Object, e As EventArgs) Handles tsb_salvag.Click
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.DefaultExt = "jpg"
        SaveFileDialog1.FileName = "*.jpg"


        If SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' The G chart is rendered from fogliog by DisegnaG.
            SalvaDisegnoG(SaveFileDialog1.FileName)
        End If


    End Sub

    Private Sub tsb_proppagg_Click(sender As Object, e As EventArgs) Handles tsb_proppagg.Click
        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampag.Click
        ' This name selects DisegnaG when the page is printed.
        PrintDocument1.DocumentName = "IS GeoStrati - G"
        If (PrintDialog1.ShowDialog() = DialogResult.OK) Then
            PrintDocument1.Print()
        End If
    End Sub


    Private Sub tsb_copiacu_Click(sender As Object, e As EventArgs) Handles tsb_copiacu.Click
        CopiaInAppuntiCu()
    End Sub

    Private Sub tsb_salvacu_Click(sender As Object, e As EventArgs) Handles tsb_salvacu.Click
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.DefaultExt = "jpg"
        SaveFileDialog1.FileName = "*.jpg"


        If SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' The Cu chart is rendered from fogliocu by DisegnaCu.
            SalvaDisegnoCu(SaveFileDialog1.FileName)
        End If
    End Sub

    Private Sub tsb_proppagcu_Click(sender As Object, e As EventArgs) Handles tsb_proppagcu.Click
        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampacu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampacu.Click
        ' This name selects DisegnaCu when the page is printed.
        PrintDocument1.DocumentName = "IS GeoStrati - Cu"
        If (PrintDialog1.ShowDialog() = DialogResult.OK) Then
            PrintDocument1.Print()
        End If

    End Sub
    Private Sub tsb_copiam_Click(sender As Object, e As EventArgs) Handles tsb_copiam.Click
        CopiaInAppuntiM()
    End Sub

    Private Sub tsb_salvam_Click(sender As Object, e As EventArgs) Handles tsb_salvam.Click
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.DefaultExt = "jpg"
        SaveFileDialog1.FileName = "*.jpg"


        If SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' The M chart is rendered from fogliom by DisegnaM.
            SalvaDisegnoM(SaveFileDialog1.FileName)
        End If



    End Sub

    Private Sub tsb_proppagm_Click(sender As Object, e As EventArgs) Handles tsb_proppagm.Click

        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampam_Click(sender As Object, e As EventArgs) Handles tsb_stampam.Click
        ' This name selects DisegnaM when the page is printed.
        PrintDocument1.DocumentName = "IS GeoStrati - M"
        If (PrintDialog1.ShowDialog() = DialogResult.OK) Then
            PrintDocument1.Print()
        End If

    End Sub

    Private Sub tsb_copialiq_Click(sender As Object, e As EventArgs) Handles tsb_copialiq.Click
        CopiaInAppuntiLiq()
    End Sub

    Private Sub tsb_salvaliq_Click(sender As Object, e As EventArgs) Handles tsb_salvaliq.Click
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.DefaultExt = "jpg"
        SaveFileDialog1.FileName = "*.jpg"


        If SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' The Liq chart is rendered from foglioliq by DisegnaLiq.
            SalvaDisegnoLiq(SaveFileDialog1.FileName)
        End If

    End Sub

    Private Sub tsb_proprpagliq_Click(sender As Object, e As EventArgs) Handles tsb_proprpagliq.Click

        PageSetupDialog1.ShowDialog()

    End Sub

    Private Sub tsb_stampaliq_Click(sender As Object, e As EventArgs) Handles tsb_stampaliq.Click
        ' This name selects DisegnaLiq when the page is printed.
        PrintDocument1.DocumentName = "IS GeoStrati - Liq"
        If (PrintDialog1.ShowDialog() = DialogResult.OK) Then
            PrintDocument1.Print()

        End If
    End Sub

    Private Sub tsb_copiavs_Click(sender As Object, e As EventArgs) Handles tsb_copiavs.Click
        ' The Vs buttons call the routines with the Vs2 suffix for both copying and drawing.
        CopiaInAppuntiVs2()
    End Sub

    Private Sub tsb_salvavs_Click(sender As Object, e As EventArgs) Handles tsb_salvavs.Click
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.DefaultExt = "jpg"
        SaveFileDialog1.FileName = "*.jpg"


        If SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' The Vs chart is rendered from fogliovs by DisegnaVs2.
            SalvaDisegnoVs2(SaveFileDialog1.FileName)
        End If
    End Sub

    Private Sub tsb_proppagvs_Click(sender As Object, e As EventArgs) Handles tsb_proppagvs.Click

        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampavs_Click(sender As Object, e As EventArgs) Handles tsb_stampavs.Click
        ' This name is "Vs" without the 2, and the Case label uses the same text.
        PrintDocument1.DocumentName = "IS GeoStrati - Vs"
        If (PrintDialog1.ShowDialog() = DialogResult.OK) Then
            PrintDocument1.Print()
        End If

    End Sub

    ''' <summary>
    ''' PrintDocument1.Print raises this once per page. HasMorePages is never set, so each print job
    ''' is a single page. The chart is drawn into e.MarginBounds, the area inside the page-setup
    ''' margins, not the whole sheet.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim g As Graphics = e.Graphics
        Dim DimRect As Rectangle = e.MarginBounds

        ' A DocumentName with no matching Case draws nothing and prints a blank page. Adding a
        ' chart means adding both a print button that sets a new name and a Case here.
        Select Case (PrintDocument1.DocumentName)
            Case "IS GeoStrati - Dr"
                DisegnaDr(e.Graphics, DimRect)

            Case "IS GeoStrati - Fi"
                DisegnaFi(e.Graphics, DimRect)

            Case "IS GeoStrati - E"
                DisegnaE(e.Graphics, DimRect)

            Case "IS GeoStrati - Eu"
                DisegnaEu(e.Graphics, DimRect)

            Case "IS GeoStrati - G"
                DisegnaG(e.Graphics, DimRect)

            Case "IS GeoStrati - Cu"
                DisegnaCu(e.Graphics, DimRect)

            Case "IS GeoStrati - M"
                DisegnaM(e.Graphics, DimRect)

            Case "IS GeoStrati - Liq"
                DisegnaLiq(e.Graphics, DimRect)

            Case "IS GeoStrati - Vs"
                DisegnaVs2(e.Graphics, DimRect)

            Case "IS GeoStrati - Add"

                DisegnaAddens(e.Graphics, DimRect)

        End Select

    End Sub

    Private Sub tsb_copia_addens_Click(sender As Object, e As EventArgs) Handles tsb_copia_addens.Click
        ' The Addens clipboard export is handed over to CopiaInAppuntiAddens.
        CopiaInAppuntiAddens()
    End Sub

    Private Sub tsb_salva_addens_Click_1(sender As Object, e As EventArgs) Handles tsb_salva_addens.Click
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.DefaultExt = "jpg"
        SaveFileDialog1.FileName = "*.jpg"


        If SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' The Addens chart is rendered from foglioaddens by DisegnaAddens.
            SalvaDisegnoAddens(SaveFileDialog1.FileName)
        End If
    End Sub

    Private Sub tsb_proppag_addens_Click_1(sender As Object, e As EventArgs) Handles tsb_proppag_addens.Click
        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampa_addens_Click_1(sender As Object, e As EventArgs) Handles tsb_stampa_addens.Click
        ' This name selects DisegnaAddens in the PrintPage switch.
        PrintDocument1.DocumentName = "IS GeoStrati - Add"
        If (PrintDialog1.ShowDialog() = DialogResult.OK) Then
            PrintDocument1.Print()
        End If
    End Sub


    ''' <summary>
    ''' Draws the chart off-screen at its full scrollable size and writes it as JPEG to nf. Taking
    ''' the size from fogliodr.AutoScrollMinSize captures the whole drawing, not just the visible
    ''' part: a 1200x900 minimum scroll size gives a 1200x900 image whatever the window size. A zero
    ''' width or height makes the Bitmap constructor throw before the Try is entered.
    ''' </summary>
    Private Sub SalvaDisegnoDr(ByVal nf As String)

        Dim bm As Bitmap
        Dim tmpgraph As Graphics
        Dim sz As Size

        sz = fogliodr.AutoScrollMinSize
        bm = New Bitmap(sz.Width, fogliodr.AutoScrollMinSize.Height)
        tmpgraph = Graphics.FromImage(bm)
        Try
            ' A new Bitmap starts fully transparent, and JPEG has no alpha channel, so without
            ' this white fill the background would be saved as black.
            tmpgraph.Clear(Color.White)

            ' This is the same routine used for printing, but the rectangle starts at the origin
            ' and covers the whole bitmap instead of the page margins.
            DisegnaDr(tmpgraph, New Rectangle(0, 0, bm.Width, bm.Height))
            bm.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            ' The Finally releases both GDI+ objects even if Save throws, for example on an
            ' unwritable path. The exception still propagates to the caller.
            tmpgraph.Dispose()
            bm.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Same render-and-save sequence as SalvaDisegnoDr, sized from fogliofi and drawn by DisegnaFi.
    ''' </summary>
    Private Sub SalvaDisegnoFi(ByVal nf As String)

        Dim bm As Bitmap
        Dim tmpgraph As Graphics
        Dim sz As Size

        sz = fogliofi.AutoScrollMinSize
        bm = New Bitmap(sz.Width, fogliofi.AutoScrollMinSize.Height)
        tmpgraph = Graphics.FromImage(bm)
        Try
            tmpgraph.Clear(Color.White)

            DisegnaFi(tmpgraph, New Rectangle(0, 0, bm.Width, bm.Height))
            bm.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            tmpgraph.Dispose()
            bm.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Same sequence, sized from foglioe and drawn by DisegnaE.
    ''' </summary>
    Private Sub SalvaDisegnoE(ByVal nf As String)

        Dim bm As Bitmap
        Dim tmpgraph As Graphics
        Dim sz As Size

        sz = foglioe.AutoScrollMinSize
        bm = New Bitmap(sz.Width, foglioe.AutoScrollMinSize.Height)
        tmpgraph = Graphics.FromImage(bm)
        Try
            tmpgraph.Clear(Color.White)

            DisegnaE(tmpgraph, New Rectangle(0, 0, bm.Width, bm.Height))
            bm.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            tmpgraph.Dispose()
            bm.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Same sequence, sized from foglioeu and drawn by DisegnaEu.
    ''' </summary>
    Private Sub SalvaDisegnoEu(ByVal nf As String)

        Dim bm As Bitmap
        Dim tmpgraph As Graphics
        Dim sz As Size

        sz = foglioeu.AutoScrollMinSize
        bm = New Bitmap(sz.Width, foglioeu.AutoScrollMinSize.Height)
        tmpgraph = Graphics.FromImage(bm)
        Try
            tmpgraph.Clear(Color.White)

            DisegnaEu(tmpgraph, New Rectangle(0, 0, bm.Width, bm.Height))
            bm.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            tmpgraph.Dispose()
            bm.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Same sequence, sized from fogliog and drawn by DisegnaG.
    ''' </summary>
    Private Sub SalvaDisegnoG(ByVal nf As String)

        Dim bm As Bitmap
        Dim tmpgraph As Graphics
        Dim sz As Size

        sz = fogliog.AutoScrollMinSize
        bm = New Bitmap(sz.Width, fogliog.AutoScrollMinSize.Height)
        tmpgraph = Graphics.FromImage(bm)
        Try
            tmpgraph.Clear(Color.White)

            DisegnaG(tmpgraph, New Rectangle(0, 0, bm.Width, bm.Height))
            bm.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            tmpgraph.Dispose()
            bm.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Same sequence, sized from fogliocu and drawn by DisegnaCu.
    ''' </summary>
    Private Sub SalvaDisegnoCu(ByVal nf As String)

        Dim bm As Bitmap
        Dim tmpgraph As Graphics
        Dim sz As Size

        sz = fogliocu.AutoScrollMinSize
        bm = New Bitmap(sz.Width, fogliocu.AutoScrollMinSize.Height)
        tmpgraph = Graphics.FromImage(bm)
        Try
            tmpgraph.Clear(Color.White)

            DisegnaCu(tmpgraph, New Rectangle(0, 0, bm.Width, bm.Height))
            bm.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            tmpgraph.Dispose()
            bm.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Same sequence, sized from fogliom and drawn by DisegnaM.
    ''' </summary>
    Private Sub SalvaDisegnoM(ByVal nf As String)

        Dim bm As Bitmap
        Dim tmpgraph As Graphics
        Dim sz As Size

        sz = fogliom.AutoScrollMinSize
        bm = New Bitmap(sz.Width, fogliom.AutoScrollMinSize.Height)
        tmpgraph = Graphics.FromImage(bm)
        Try
            tmpgraph.Clear(Color.White)

            DisegnaM(tmpgraph, New Rectangle(0, 0, bm.Width, bm.Height))
            bm.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            tmpgraph.Dispose()
            bm.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Same sequence, sized from foglioliq and drawn by DisegnaLiq.
    ''' </summary>
    Private Sub SalvaDisegnoLiq(ByVal nf As String)

        Dim bm As Bitmap
        Dim tmpgraph As Graphics
        Dim sz As Size

        sz = foglioliq.AutoScrollMinSize
        bm = New Bitmap(sz.Width, foglioliq.AutoScrollMinSize.Height)
        tmpgraph = Graphics.FromImage(bm)
        Try
            tmpgraph.Clear(Color.White)

            DisegnaLiq(tmpgraph, New Rectangle(0, 0, bm.Width, bm.Height))
            bm.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            tmpgraph.Dispose()
            bm.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Same sequence, sized from fogliovs and drawn by DisegnaVs2.
    ''' </summary>
    Private Sub SalvaDisegnoVs2(ByVal nf As String)

        Dim bm As Bitmap
        Dim tmpgraph As Graphics
        Dim sz As Size

        sz = fogliovs.AutoScrollMinSize
        bm = New Bitmap(sz.Width, fogliovs.AutoScrollMinSize.Height)
        tmpgraph = Graphics.FromImage(bm)
        Try
            tmpgraph.Clear(Color.White)

            DisegnaVs2(tmpgraph, New Rectangle(0, 0, bm.Width, bm.Height))
            bm.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            tmpgraph.Dispose()
            bm.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Same sequence, sized from foglioaddens and drawn by DisegnaAddens.
    ''' </summary>
    Private Sub SalvaDisegnoAddens(ByVal nf As String)

        Dim bm As Bitmap
        Dim tmpgraph As Graphics
        Dim sz As Size

        sz = foglioaddens.AutoScrollMinSize
        bm = New Bitmap(sz.Width, foglioaddens.AutoScrollMinSize.Height)
        tmpgraph = Graphics.FromImage(bm)
        Try
            tmpgraph.Clear(Color.White)

            DisegnaAddens(tmpgraph, New Rectangle(0, 0, bm.Width, bm.Height))
            bm.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            tmpgraph.Dispose()
            bm.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Builds a string grid of relative-density results and passes it to AppAppunti.CSVCopia2. Row
    ''' 0 holds a title, row 1 the column headers, and each row from 2 onward one computed depth.
    ''' The columns are depth, blow count, one per enabled correlation, then the mean.
    ''' </summary>
    Private Sub CopiaInAppuntiDr()

        Dim i, j As Integer
        Dim appcopia(,) As String
        Dim N, M As Integer
        Dim bl, bu As Double

        ' With no results there are no depths to list, so a single-cell message is copied instead
        ' and the method returns early.
        If (gs_numris = 0) Then
            ReDim appcopia(0, 0)
            appcopia(0, 0) = "Calcoli non eseguiti."
            AppAppunti.CSVCopia2(appcopia)
            Exit Sub
        End If

        ' Two rows are added for the title and the headers, so gs_numris = 3 gives N = 5 rows.
        N = gs_numris + 2
         ' These are the two fixed columns: depth and blow count.
         M = 1 + 1


        ' Each enabled correlation adds one column. These flags must be the same ones tested by
        ' the fill blocks below, or M and the final j will not agree.
        If (gs_spt_dr_skempt) Then
             M = M + 1
        End If
        If (gs_spt_dr_gibhol) Then
             M = M + 1
        End If
        If (gs_spt_dr_meyerh) Then
             M = M + 1
        End If
        If (gs_spt_dr_bazara) Then
             M = M + 1
        End If
        If (gs_spt_dr_cubish) Then
             M = M + 1
        End If
        If (gs_spt_dr_scmeze) Then
             M = M + 1
        End If
         ' One more column holds the mean. For example, with only Skempton and Meyerhof enabled, M
         ' = 2 + 2 + 1 = 5: Quota, Nspt, Skempton, Meyerhof, Media.
         M = M + 1

        ReDim appcopia(0 To N - 1, 0 To M - 1)
        ' The title depends on the test type. For any other gs_punpro value, cell (0,0) is not
        ' assigned.
        If (gs_punpro = TipoProva.spt) Then
            appcopia(0, 0) = "Risultati Densita' Relativa per la prova S.P.T. [%]"
        ElseIf (gs_punpro = TipoProva.dp) Then
            appcopia(0, 0) = "Risultati Densita' Relativa per la prova D.P. [%]"
        End If
        ' The other cells of the title row get empty strings, so only the first cell carries text.
        For i = 1 To M - 1
             appcopia(0, i) = ""
        Next

        appcopia(1, 0) = "Quota [m]"
        For i = 2 To N - 1
            ' Row i maps to result index i - 2, so gs_risz and each gs_risspt_dr_* array need at
            ' least gs_numris entries.
            appcopia(i, 0) = CStr(gs_risz(i - 2))
        Next

         j = 1
        If (gs_punpro = TipoProva.spt) Then
             appcopia(1, j) = "Nspt"
        Else
             appcopia(1, j) = "Ndp"
        End If


        For i = 2 To N - 1
            If (gs_punpro = TipoProva.spt) Then
                ' The value is the SPT count at that depth multiplied by the total correction
                ' factor, shown with one decimal. The N1 format uses the current culture's
                ' separators.
                appcopia(i,  j) = String.Format("{0:N1}", CalcNSptQuota(gs_risz(i - 2)) * CorrezioneSptTotale(gs_risz(i - 2)))
            Else
                 ' For DP, the routine returns two values through bl and bu, and only bl goes into
                 ' the table.
                 CalcNdpQuota(gs_risz(i - 2), bl, bu)
                appcopia(i,  j) = String.Format("{0:N1}", bl)
            End If
        Next

        ' j is the next free column. Each enabled block fills it and then advances it, so disabled
        ' methods leave no gaps between columns.
        j = 2

        If (gs_spt_dr_skempt) Then
            appcopia(1,  j) = "Skempton"
            For i = 2 To N - 1
                ' CStr writes the full stored value in current-culture format, unlike the
                ' one-decimal count column.
                appcopia(i,  j) = CStr(gs_risspt_dr_skempt(i - 2))
            Next
            j = j + 1
        End If

        If (gs_spt_dr_gibhol) Then
            appcopia(1,  j) = "Gibbs & Holts"
            For i = 2 To N - 1
                appcopia(i,  j) = CStr(gs_risspt_dr_gibhol(i - 2))
            Next

             j = j + 1
        End If

        If (gs_spt_dr_meyerh) Then
            appcopia(1,  j) = "Meyerhof"
            For i = 2 To N - 1
                appcopia(i,  j) = CStr(gs_risspt_dr_meyerh(i - 2))
            Next

             j = j + 1
        End If

        If (gs_spt_dr_bazara) Then
            appcopia(1,  j) = "Bazaraa"
            For i = 2 To N - 1
                appcopia(i,  j) = CStr(gs_risspt_dr_bazara(i - 2))
            Next

             j = j + 1
        End If

        If (gs_spt_dr_cubish) Then
            appcopia(1,  j) = "Cubrinowski & Ischiara"
            For i = 2 To N - 1
                appcopia(i,  j) = CStr(gs_risspt_dr_cubish(i - 2))
            Next

             j = j + 1
        End If

        If (gs_spt_dr_scmeze) Then
            appcopia(1,  j) = "Schultze & Mezembach"
            For i = 2 To N - 1
                appcopia(i,  j) = CStr(gs_risspt_dr_scmeze(i - 2))
            Next

             j = j + 1
        End If

        ' The mean always goes in the last column, which j reaches exactly when the column count
        ' above matches the blocks that ran.
        appcopia(1,  j) = "Media"
        For i = 2 To N - 1
            appcopia(i,  j) = CStr(gs_risspt_dr_medio(i - 2))
        Next
        AppAppunti.CSVCopia2(appcopia)

    End Sub

End Class
