' Builds the toolbar actions of six CPT result sheets (elastic modulus E, shear modulus G,
' constrained modulus M, undrained strength Su, OCR and k0): copy the table to the clipboard, save
' the drawing as JPEG, open page setup and print. Each CopiaInAppunti routine reads the gs_ result
' arrays and fills a 2D string grid. Row 0 holds the title, row 1 the headers, and then there is
' one row per result depth in gs_risz. The columns are depth, qc from ModuleCPT.CalcQcQuota, one
' column per enabled method flag and usually an average. AppAppunti.CSVCopia2 receives the grid.
' Each SalvaDisegno routine renders its sheet's Disegna routine onto a bitmap sized from that
' sheet's AutoScrollMinSize.
Imports MideVan

Partial Public Class RiepilogoCpt
    Inherits System.Windows.Forms.Form

#Region "e"
    ''' <summary>
    ''' Builds the E table. Column order follows the fixed order of the method checks, not the order
    ''' in which methods were enabled. For example, with gs_numris = 3 and only Schmertmann and De
    ''' Beer on, the grid is 5 rows by 5 columns: depth, qc, Schmertmann, De Beer, Media.
    ''' </summary>
    Private Sub CopiaInAppuntiE()
        ' finestra "Risultati Modulo elastico"
        If gs_numris = 0 Then
            ' With no results, a single-cell grid holding a message still reaches the clipboard,
            ' so the copy action always replaces the clipboard content.
            Dim vetVuoto(0, 0) As String
            vetVuoto(0, 0) = "Calcoli non eseguiti."
            Call AppAppunti.CSVCopia2(vetVuoto)
            Exit Sub
        End If

        Dim qz(), qcqu() As Double
        Dim nRig, nCol, i, k As Integer
        Dim vetStringa(,) As String

        ' Two extra rows hold the title and the headers. Data row i maps to result index i - 2.
        nRig = gs_numris + 2

        ' The starting 1 plus this increment give the two fixed columns: depth in column 0 and qc
        ' in column 1.
        nCol = 1
        nCol += 1   ' add colonna per Quota

        If gs_cpt_E_schmert Then nCol += 1
        If gs_cpt_E_jamiol Then nCol += 1
        If gs_cpt_E_debeer Then nCol += 1
        If gs_cpt_E_bowles Then nCol += 1

        nCol += 1   ' add colonna per media

        ' VB ReDim takes upper bounds, so nRig - 1 and nCol - 1 give exactly nRig rows and nCol
        ' columns.
        ReDim vetStringa(nRig - 1, nCol - 1)

        vetStringa(0, 0) = "Risultati Modulo Elastico per la prova C.P.T. " & umis_tens_scritta

        ' Every title-row cell after the title gets an empty string, so no cell in row 0 is left
        ' as Nothing.
        For i = 1 To nCol - 1
            vetStringa(0, i) = ""
        Next i

        vetStringa(1, 0) = "Quota [m]"
        For i = 2 To nRig - 1
            ' CStr uses default number formatting, so depths are not fixed to two decimals like
            ' the qc column.
            vetStringa(i, 0) = CStr(gs_risz(i - 2))
        Next i


        k = 1   ' colonna di accesso ai dati
        ' The arrays are sized nRig, but only the first gs_numris slots (indices 0 to nRig - 3)
        ' are used.
        ReDim qcqu(nRig - 1), qz(nRig - 1)
        vetStringa(1, k) = "qc" & umis_tens_scritta

        For i = 2 To nRig - 1
            ' qcqu(i - 2) is passed to the call and read right after it, so the printed qc is
            ' whatever CalcQcQuota leaves in that element for this depth.
            ModuleCPT.CalcQcQuota(gs_risz(i - 2), qcqu(i - 2), qz(i - 2))
            ' qc is multiplied by umis_tens_moltMPa to match the unit text umis_tens_scritta in
            ' the header. N2 gives two decimals with the current culture's separators.
            vetStringa(i, k) = String.Format("{0:N2}", qcqu(i - 2) * umis_tens_moltMPa)
        Next i

        ' k tracks the next free column: each enabled method writes its header and values into
        ' column k and then advances it.
        k = 2  ' colonna di accesso ai dati

        If gs_cpt_E_schmert Then
            vetStringa(1, k) = "Schmertmann"
            For i = 2 To nRig - 1
                vetStringa(i, k) = String.Format("{0:N2}", gs_riscpt_E_schmert(i - 2))
            Next i
            k = k + 1
        End If

        If gs_cpt_E_jamiol Then
            vetStringa(1, k) = "Jamiolkowski"
            For i = 2 To nRig - 1
                ' Jamiolkowski results come as a min/max pair per depth. A differing pair prints
                ' as a "da ... a ..." range, both ends with two decimals.
                If gs_riscpt_Emin_jamiol(i - 2) <> gs_riscpt_Emax_jamiol(i - 2) Then
                    vetStringa(i, k) = "da " & String.Format("{0:N2}", gs_riscpt_Emin_jamiol(i - 2)) & " a " & String.Format("{0:N2}", gs_riscpt_Emax_jamiol(i - 2))
                Else
                    ' When min equals max the Double is converted implicitly with default
                    ' formatting, so the decimal count may differ from the N2 range cells.
                    vetStringa(i, k) = gs_riscpt_Emin_jamiol(i - 2)
                End If
            Next i
            k = k + 1
        End If

        If gs_cpt_E_debeer Then
            vetStringa(1, k) = "De Beer"
            For i = 2 To nRig - 1
                vetStringa(i, k) = String.Format("{0:N2}", gs_riscpt_E_debeer(i - 2))
            Next i
            k = k + 1
        End If

        If gs_cpt_E_bowles Then
            vetStringa(1, k) = "Bowles"
            For i = 2 To nRig - 1
                ' Bowles follows the same min/max rule as Jamiolkowski: a range text when the
                ' bounds differ, a plain implicitly converted value otherwise.
                If gs_riscpt_Emin_bowles(i - 2) <> gs_riscpt_Emax_bowles(i - 2) Then
                    vetStringa(i, k) = "da " & String.Format("{0:N2}", gs_riscpt_Emin_bowles(i - 2)) & " a " & String.Format("{0:N2}", gs_riscpt_Emax_bowles(i - 2))
                Else
                    vetStringa(i, k) = gs_riscpt_Emin_bowles(i - 2)
                End If
            Next i
            k = k + 1
        End If

        ' After the optional methods, k is the last column, nCol - 1, which was reserved for the
        ' average.
        vetStringa(1, k) = "Media"
        For i = 2 To nRig - 1
            vetStringa(i, k) = String.Format("{0:N2}", gs_riscpt_E_medio(i - 2))
        Next i

        ' The whole grid goes to the clipboard in one call. The empty title-row cells keep every
        ' row the same width.
        Call AppAppunti.CSVCopia2(vetStringa)

    End Sub

    ''' <summary>
    ''' Renders the E sheet at its full scroll size, not just the visible area, into an off-screen
    ''' bitmap and writes it to file nf.
    ''' </summary>
    Private Sub SalvaDisegnoE(ByVal nf As String)
        Dim dimensione As Size = foglioe.AutoScrollMinSize
        ' If AutoScrollMinSize has a zero width or height, the Bitmap constructor throws
        ' ArgumentException before anything is drawn.
        Dim ImageDisegno As New Bitmap(dimensione.Width, foglioe.AutoScrollMinSize.Height)
        Dim gDisegno As Graphics
        gDisegno = Graphics.FromImage(ImageDisegno)
        Try
            gDisegno.Clear(Color.White)
            ' DisegnaE2 gets a Graphics on the bitmap and a rectangle covering it, so the file
            ' receives the same drawing as the sheet. The white Clear gives JPEG, which has no
            ' transparency, a background.
            Me.DisegnaE2(gDisegno, New Rectangle(0, 0, ImageDisegno.Width, ImageDisegno.Height))

            ' The format is always JPEG, whatever extension the user typed in the dialog.
            ImageDisegno.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            ' Released after saving, even when Save throws.
            gDisegno.Dispose()
            ImageDisegno.Dispose()
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Copies the G table to the clipboard.
    ''' </summary>
    Private Sub tsb_copiag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_copiag.Click
        CopiaInAppuntiG()

    End Sub

    Private Sub tsb_salvag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_salvag.Click
        ' The filter offers JPG or any file. DefaultExt appends .jpg when the user gives a name
        ' without an extension.
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.DefaultExt = "jpg"
        ' Pre-filling "*.jpg" makes the dialog open showing a JPG pattern. Cancelling skips the
        ' save.
        SaveFileDialog1.FileName = "*.jpg"
        If (SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            SalvaDisegnoG(SaveFileDialog1.FileName)
        End If

    End Sub

    Private Sub tsb_proppagg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_proppagg.Click
        ' The dialog result is discarded. Whatever it changes applies through the shared
        ' PageSetupDialog1 used by all sheets.
        PageSetupDialog1.ShowDialog()

    End Sub

    Private Sub tsb_stampag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampag.Click
        ' All sheets print through the same PrintDocument1. Only DocumentName, the job name shown
        ' in the print queue, differs between these handlers.
        PrintDocument1.DocumentName = "IS GeoStrati - G"
        If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            PrintDocument1.Print()
        End If

    End Sub

#Region "g"
    ''' <summary>
    ''' Builds the G table with the same layout as the E table, with optional Mayne &amp; Rix and
    ''' Imai &amp; Tomaichi columns followed by Media.
    ''' </summary>
    Private Sub CopiaInAppuntiG()
        ' finestra "Risultati Modulo di taglio"
        If gs_numris = 0 Then
            Dim vetVuoto(0, 0) As String
            vetVuoto(0, 0) = "Calcoli non eseguiti."
            Call AppAppunti.CSVCopia2(vetVuoto)
            Exit Sub
        End If

        Dim qz(), qcqu() As Double
        Dim nRig, nCol, i, k As Integer
        Dim vetStringa(,) As String

        nRig = gs_numris + 2

        nCol = 1
        nCol += 1   ' add colonna per Quota

        If gs_cpt_G_mayrix Then nCol += 1
        If gs_cpt_G_imatom Then nCol += 1

        nCol += 1   ' add colonna per media

        ReDim vetStringa(nRig - 1, nCol - 1)

        vetStringa(0, 0) = "Risultati Modulo di Taglio per la prova C.P.T. " & umis_tens_scritta

        For i = 1 To nCol - 1
            vetStringa(0, i) = ""
        Next i

        vetStringa(1, 0) = "Quota [m]"
        For i = 2 To nRig - 1
            vetStringa(i, 0) = CStr(gs_risz(i - 2))
        Next i


        k = 1   ' colonna di accesso ai dati
        ReDim qcqu(nRig - 1), qz(nRig - 1)
        vetStringa(1, k) = "qc" & umis_tens_scritta

        For i = 2 To nRig - 1
            ModuleCPT.CalcQcQuota(gs_risz(i - 2), qcqu(i - 2), qz(i - 2))
            vetStringa(i, k) = String.Format("{0:N2}", qcqu(i - 2) * umis_tens_moltMPa)
        Next i

        k = 2  ' colonna di accesso ai dati

        If gs_cpt_G_mayrix Then
            vetStringa(1, k) = "Mayne & Rix"
            For i = 2 To nRig - 1
                ' G values are assigned as numbers and converted implicitly, so unlike qc they are
                ' not fixed to two decimals.
                vetStringa(i, k) = gs_riscpt_G_mayrix(i - 2)
            Next i
            k = k + 1
        End If

        If gs_cpt_G_imatom Then
            vetStringa(1, k) = "Imai & Tomaichi"
            For i = 2 To nRig - 1
                vetStringa(i, k) = gs_riscpt_G_imatom(i - 2)
            Next i
            k = k + 1
        End If

        vetStringa(1, k) = "Media"
        For i = 2 To nRig - 1
            ' The average column takes the last index, whatever the number of enabled methods.
            vetStringa(i, k) = gs_riscpt_G_medio(i - 2)
        Next i

        Call AppAppunti.CSVCopia2(vetStringa)

    End Sub

    ''' <summary>
    ''' Same rendering-to-JPEG steps as the E sheet, drawing with DisegnaG from the G sheet's scroll
    ''' size.
    ''' </summary>
    Private Sub SalvaDisegnoG(ByVal nf As String)
        Dim dimensione As Size = fogliog.AutoScrollMinSize
        Dim ImageDisegno As New Bitmap(dimensione.Width, fogliog.AutoScrollMinSize.Height)
        Dim gDisegno As Graphics
        gDisegno = Graphics.FromImage(ImageDisegno)
        Try
            gDisegno.Clear(Color.White)
            Me.DisegnaG(gDisegno, New Rectangle(0, 0, ImageDisegno.Width, ImageDisegno.Height))

            ImageDisegno.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            gDisegno.Dispose()
            ImageDisegno.Dispose()
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' Copies the M table to the clipboard.
    ''' </summary>
    Private Sub tsb_copiam_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_copiam.Click
        CopiaInAppuntiM()

    End Sub

    Private Sub tsb_salvam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_salvam.Click
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.DefaultExt = "jpg"
        SaveFileDialog1.FileName = "*.jpg"
        If (SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            SalvaDisegnoM(SaveFileDialog1.FileName)
        End If
    End Sub

    Private Sub tsb_proppagm_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_proppagm.Click
        PageSetupDialog1.ShowDialog()

    End Sub

    Private Sub tsb_stampam_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampam.Click
        ' Shares PrintDocument1 with the other sheets and only renames the job.
        PrintDocument1.DocumentName = "IS GeoStrati - M"
        If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            PrintDocument1.Print()
        End If

    End Sub

#Region "m"
    ''' <summary>
    ''' Builds the M table with optional Mitchell &amp; Gardner and Lumne &amp; Christophersen
    ''' columns, then Media. Method values use default number conversion.
    ''' </summary>
    Private Sub CopiaInAppuntiM()
        ' finestra "Risultati Modulo confinato"
        If gs_numris = 0 Then
            Dim vetVuoto(0, 0) As String
            vetVuoto(0, 0) = "Calcoli non eseguiti."
            Call AppAppunti.CSVCopia2(vetVuoto)
            Exit Sub
        End If

        Dim qz(), qcqu() As Double
        Dim nRig, nCol, i, k As Integer
        Dim vetStringa(,) As String

        nRig = gs_numris + 2

        nCol = 1
        nCol += 1   ' add colonna per Quota

        If gs_cpt_M_mitgard Then nCol += 1
        If gs_cpt_M_lumnchri Then nCol += 1

        nCol += 1   ' add colonna per media

        ReDim vetStringa(nRig - 1, nCol - 1)

        vetStringa(0, 0) = "Risultati Modulo Confinato per la prova C.P.T. " & umis_tens_scritta

        For i = 1 To nCol - 1
            vetStringa(0, i) = ""
        Next i

        vetStringa(1, 0) = "Quota [m]"
        For i = 2 To nRig - 1
            vetStringa(i, 0) = CStr(gs_risz(i - 2))
        Next i


        k = 1   ' colonna di accesso ai dati
        ReDim qcqu(nRig - 1), qz(nRig - 1)
        vetStringa(1, k) = "qc" & umis_tens_scritta

        For i = 2 To nRig - 1
            ModuleCPT.CalcQcQuota(gs_risz(i - 2), qcqu(i - 2), qz(i - 2))
            vetStringa(i, k) = String.Format("{0:N2}", qcqu(i - 2) * umis_tens_moltMPa)
        Next i

        k = 2  ' colonna di accesso ai dati

        If gs_cpt_M_mitgard Then
            vetStringa(1, k) = "Mitchell & Gardner"
            For i = 2 To nRig - 1
                ' The implicit Double-to-String conversion here uses the current culture's default
                ' format.
                vetStringa(i, k) = gs_riscpt_M_mitgard(i - 2)
            Next i
            k = k + 1
        End If

        If gs_cpt_M_lumnchri Then
            vetStringa(1, k) = "Lumne & Christophersen"
            For i = 2 To nRig - 1
                vetStringa(i, k) = gs_riscpt_M_lumnchri(i - 2)
            Next i
            k = k + 1
        End If

        vetStringa(1, k) = "Media"
        For i = 2 To nRig - 1
            vetStringa(i, k) = gs_riscpt_M_medio(i - 2)
        Next i

        Call AppAppunti.CSVCopia2(vetStringa)

    End Sub

    ''' <summary>
    ''' Same JPEG export, drawing with DisegnaM at the M sheet's scroll size.
    ''' </summary>
    Private Sub SalvaDisegnoM(ByVal nf As String)
        Dim dimensione As Size = fogliom.AutoScrollMinSize
        Dim ImageDisegno As New Bitmap(dimensione.Width, fogliom.AutoScrollMinSize.Height)
        Dim gDisegno As Graphics
        gDisegno = Graphics.FromImage(ImageDisegno)
        Try
            gDisegno.Clear(Color.White)
            Me.DisegnaM(gDisegno, New Rectangle(0, 0, ImageDisegno.Width, ImageDisegno.Height))

            ImageDisegno.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            gDisegno.Dispose()
            ImageDisegno.Dispose()
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Copies the Su table to the clipboard.
    ''' </summary>
    Private Sub tsb_copiasu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_copiasu.Click
        CopiaInAppuntiSu()

    End Sub

    Private Sub tsb_salvasu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_salvasu.Click
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.DefaultExt = "jpg"
        SaveFileDialog1.FileName = "*.jpg"
        If (SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            SalvaDisegnoSu(SaveFileDialog1.FileName)
        End If

    End Sub

    Private Sub tsb_proppagsu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_proppagsu.Click
        PageSetupDialog1.ShowDialog()

    End Sub

    Private Sub tsb_stampasu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampasu.Click
        ' Shares PrintDocument1 with the other sheets and only renames the job.
        PrintDocument1.DocumentName = "IS GeoStrati - Su"
        If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            PrintDocument1.Print()
        End If

    End Sub

#Region "su"
    ''' <summary>
    ''' Builds the Su table. Levadoux &amp; Baligh and the AGI recommendations may show a min/max
    ''' range, Lumne e Eide a single value, then Media.
    ''' </summary>
    Private Sub CopiaInAppuntiSu()
        ' finestra "Risultati Resistenza non drenata"
        If gs_numris = 0 Then
            Dim vetVuoto(0, 0) As String
            vetVuoto(0, 0) = "Calcoli non eseguiti."
            Call AppAppunti.CSVCopia2(vetVuoto)
            Exit Sub
        End If

        Dim qz(), qcqu() As Double
        Dim nRig, nCol, i, k As Integer
        Dim vetStringa(,) As String

        nRig = gs_numris + 2

        nCol = 1
        nCol += 1   ' add colonna per Quota

        If gs_cpt_Su_levbal Then nCol += 1
        If gs_cpt_su_agi77 Then nCol += 1
        If gs_cpt_su_lumeid Then nCol += 1

        nCol += 1   ' add colonna per media

        ReDim vetStringa(nRig - 1, nCol - 1)

        vetStringa(0, 0) = "Risultati Resistenza non Drenata per la prova C.P.T. " & umis_tens_scritta

        For i = 1 To nCol - 1
            vetStringa(0, i) = ""
        Next i

        vetStringa(1, 0) = "Quota [m]"
        For i = 2 To nRig - 1
            vetStringa(i, 0) = CStr(gs_risz(i - 2))
        Next i


        k = 1   ' colonna di accesso ai dati
        ReDim qcqu(nRig - 1), qz(nRig - 1)
        vetStringa(1, k) = "qc" & umis_tens_scritta

        For i = 2 To nRig - 1
            ModuleCPT.CalcQcQuota(gs_risz(i - 2), qcqu(i - 2), qz(i - 2))
            vetStringa(i, k) = String.Format("{0:N2}", qcqu(i - 2) * umis_tens_moltMPa)
        Next i

        k = 2  ' colonna di accesso ai dati

        If gs_cpt_Su_levbal Then
            vetStringa(1, k) = "Levadoux & Baligh"
            For i = 2 To nRig - 1
                If gs_riscpt_Sumin_levbal(i - 2) <> gs_riscpt_Sumax_levbal(i - 2) Then
                    ' Unlike the E ranges, the ends are joined with & and not formatted with N2,
                    ' so each bound shows its default string form.
                    vetStringa(i, k) = "da " & gs_riscpt_Sumin_levbal(i - 2) & " a " & gs_riscpt_Sumax_levbal(i - 2)
                Else
                    vetStringa(i, k) = gs_riscpt_Sumin_levbal(i - 2)
                End If
            Next i
            k = k + 1
        End If

        If gs_cpt_su_agi77 Then
            vetStringa(1, k) = "Raccomandazioni AGI"
            For i = 2 To nRig - 1
                If gs_riscpt_Sumin_agi77(i - 2) <> gs_riscpt_Sumax_agi77(i - 2) Then
                    ' AGI uses the same range-or-single rule as Levadoux & Baligh, with
                    ' unformatted bounds.
                    vetStringa(i, k) = "da " & gs_riscpt_Sumin_agi77(i - 2) & " a " & gs_riscpt_Sumax_agi77(i - 2)
                Else
                    vetStringa(i, k) = gs_riscpt_Sumin_agi77(i - 2)
                End If
            Next i
            k = k + 1
        End If

        If gs_cpt_su_lumeid Then
            vetStringa(1, k) = "Lumne e Eide"
            For i = 2 To nRig - 1
                ' Lumne e Eide has a single value per depth, so no range check applies.
                vetStringa(i, k) = gs_riscpt_Su_lumeid(i - 2)
            Next i
            k = k + 1
        End If

        vetStringa(1, k) = "Media"
        For i = 2 To nRig - 1
            vetStringa(i, k) = gs_riscpt_Su_medio(i - 2)
        Next i

        Call AppAppunti.CSVCopia2(vetStringa)

    End Sub

    ''' <summary>
    ''' Same JPEG export, drawing with DisegnaSu at the Su sheet's scroll size.
    ''' </summary>
    Private Sub SalvaDisegnoSu(ByVal nf As String)
        Dim dimensione As Size = fogliosu.AutoScrollMinSize
        Dim ImageDisegno As New Bitmap(dimensione.Width, fogliosu.AutoScrollMinSize.Height)
        Dim gDisegno As Graphics
        gDisegno = Graphics.FromImage(ImageDisegno)
        Try
            gDisegno.Clear(Color.White)
            Me.DisegnaSu(gDisegno, New Rectangle(0, 0, ImageDisegno.Width, ImageDisegno.Height))

            ImageDisegno.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            gDisegno.Dispose()
            ImageDisegno.Dispose()
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Copies the OCR table to the clipboard.
    ''' </summary>
    Private Sub tsb_copiaocr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_copiaocr.Click
        CopiaInAppuntiOCR()

    End Sub

    Private Sub tsb_salvaocr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_salvaocr.Click
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.DefaultExt = "jpg"
        SaveFileDialog1.FileName = "*.jpg"
        If (SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            SalvaDisegnoocr(SaveFileDialog1.FileName)
        End If

    End Sub

    Private Sub tsb_proppagocr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_proppagocr.Click
        PageSetupDialog1.ShowDialog()

    End Sub

    Private Sub tsb_stampaocr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampaocr.Click
        ' Shares PrintDocument1 with the other sheets and only renames the job.
        PrintDocument1.DocumentName = "IS GeoStrati - ocr"
        If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            PrintDocument1.Print()
        End If

    End Sub

#Region "OCR"
    ''' <summary>
    ''' Builds the OCR table. It has two different empty cases: no results at all, and results
    ''' present but no OCR method enabled.
    ''' </summary>
    Private Sub CopiaInAppuntiOCR()
        ' finestra "rapporti di consistenza laterale o tra punte"
        If gs_numris = 0 Then
            Dim vetVuoto(0, 0) As String
            vetVuoto(0, 0) = "Calcoli non eseguiti."
            Call AppAppunti.CSVCopia2(vetVuoto)
            Exit Sub
        End If


        Dim nRig, nCol, i, k As Integer
        Dim vetStringa(,) As String

        ' The full grid is built only if at least one OCR method is on. Otherwise the Else branch
        ' copies a single message cell, so no grid is made with just depth, qc and Media.
        If gs_cpt_ocr_sully Or gs_cpt_ocr_mayhol Then

            nRig = gs_numris + 2

            nCol = 1
            nCol += 1   ' add colonna per Quota

            If gs_cpt_ocr_sully Then nCol += 1
            If gs_cpt_ocr_mayhol Then nCol += 1

            nCol += 1   ' add colonna per media

            ReDim vetStringa(nRig - 1, nCol - 1)

            ' The title carries [-] because OCR is dimensionless, while the qc header below still
            ' uses the stress unit text.
            vetStringa(0, 0) = "Risultati OCR per la prova C.P.T. [-]"

            For i = 1 To nCol - 1
                vetStringa(0, i) = ""
            Next i

            vetStringa(1, 0) = "Quota [m]"
            For i = 2 To nRig - 1
                vetStringa(i, 0) = CStr(gs_risz(i - 2))
            Next i


            Dim qz(), qcqu() As Double
            k = 1   ' colonna di accesso ai dati
            ReDim qcqu(nRig - 1), qz(nRig - 1)
            vetStringa(1, k) = "qc" & umis_tens_scritta

            For i = 2 To nRig - 1
                ModuleCPT.CalcQcQuota(gs_risz(i - 2), qcqu(i - 2), qz(i - 2))
                vetStringa(i, k) = String.Format("{0:N2}", qcqu(i - 2) * umis_tens_moltMPa)
            Next i

            k = 2  ' colonna di accesso ai dati

            If gs_cpt_ocr_sully Then
                vetStringa(1, k) = "Sully"
                For i = 2 To nRig - 1
                    vetStringa(i, k) = gs_riscpt_ocr_sully(i - 2)
                Next i
                k = k + 1
            End If
            ' With both methods on, Sully takes column 2 and Mayne & Holts column 3, leaving
            ' column 4 for Media.
            If gs_cpt_ocr_mayhol Then
                vetStringa(1, k) = "Mayne & Holts"
                For i = 2 To nRig - 1
                    vetStringa(i, k) = gs_riscpt_ocr_mayhol(i - 2)
                Next i
                k = k + 1
            End If

            vetStringa(1, k) = "Media"
            For i = 2 To nRig - 1
                vetStringa(i, k) = gs_riscpt_ocr_medio(i - 2)
            Next i

            Call AppAppunti.CSVCopia2(vetStringa)

        Else

            ' A 1 by 1 grid holding only the message, built the same way as the no-results case.
            nRig = 1
            nCol = 1

            Dim vetStr(,) As String
            ReDim vetStr(nRig - 1, nCol - 1)

            vetStr(0, 0) = "Risultati non calcolati"

            Call AppAppunti.CSVCopia2(vetStr)

        End If

    End Sub

    ''' <summary>
    ''' Same JPEG export, drawing with Disegnaocr at the OCR sheet's scroll size.
    ''' </summary>
    Private Sub SalvaDisegnoocr(ByVal nf As String)
        Dim dimensione As Size = foglioocr.AutoScrollMinSize
        Dim ImageDisegno As New Bitmap(dimensione.Width, foglioocr.AutoScrollMinSize.Height)
        Dim gDisegno As Graphics
        gDisegno = Graphics.FromImage(ImageDisegno)
        Try
            gDisegno.Clear(Color.White)
            Me.Disegnaocr(gDisegno, New Rectangle(0, 0, ImageDisegno.Width, ImageDisegno.Height))

            ImageDisegno.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            gDisegno.Dispose()
            ImageDisegno.Dispose()
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Copies the k0 table to the clipboard.
    ''' </summary>
    Private Sub tsb_copiak0_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsb_copiak0.Click
        CopiaInAppuntik0()
    End Sub

    Private Sub tsb_salvak0_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsb_salvak0.Click
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.DefaultExt = "jpg"
        SaveFileDialog1.FileName = "*.jpg"
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            SalvaDisegnok0(SaveFileDialog1.FileName)
        End If
    End Sub

    Private Sub tsb_proppagk0_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsb_proppagk0.Click
        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampak0_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsb_stampak0.Click
        ' Shares PrintDocument1 with the other sheets and only renames the job.
        PrintDocument1.DocumentName = "IS GeoStrati - k0"
        If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            PrintDocument1.Print()
        End If
    End Sub

#Region "k0"
    ''' <summary>
    ''' Builds the k0 table: depth, qc and an optional Kulhawy &amp; Mayne column. There is no
    ''' average column.
    ''' </summary>
    Private Sub CopiaInAppuntik0()
        ' finestra "rapporti coeff. spinta a riposo"

        If gs_numris = 0 Then
            Dim vetVuoto(0, 0) As String
            vetVuoto(0, 0) = "Calcoli non eseguiti."
            Call AppAppunti.CSVCopia2(vetVuoto)
            Exit Sub
        End If

        Dim qz(), qcqu() As Double
        Dim nRig, nCol, i, k As Integer
        Dim vetStringa(,) As String

        nRig = gs_numris + 2

        nCol = 1
        nCol += 1   ' add colonna per Quota

        ' No column is added for an average, so with Kulhawy & Mayne off the grid has only depth
        ' and qc. With it on, for example gs_numris = 2, it is 4 rows by 3 columns.
        If gs_cpt_k0_kulmay Then nCol += 1

        ReDim vetStringa(nRig - 1, nCol - 1)

        vetStringa(0, 0) = "Risultati Coeff. Spinta a Riposo per la prova C.P.T. [-]"

        For i = 1 To nCol - 1
            vetStringa(0, i) = ""
        Next i

        vetStringa(1, 0) = "Quota [m]"
        For i = 2 To nRig - 1
            vetStringa(i, 0) = CStr(gs_risz(i - 2))
        Next i


        k = 1   ' colonna di accesso ai dati
        ReDim qcqu(nRig - 1), qz(nRig - 1)
        vetStringa(1, k) = "qc" & umis_tens_scritta

        For i = 2 To nRig - 1
            ModuleCPT.CalcQcQuota(gs_risz(i - 2), qcqu(i - 2), qz(i - 2))
            vetStringa(i, k) = String.Format("{0:N2}", qcqu(i - 2) * umis_tens_moltMPa)
        Next i

        k = 2  ' colonna di accesso ai dati

        If gs_cpt_k0_kulmay Then
            vetStringa(1, k) = "Kulhawy & Mayne"
            For i = 2 To nRig - 1
                ' The values are converted implicitly with default formatting. The k0 coefficient
                ' is dimensionless, matching the [-] in the title.
                vetStringa(i, k) = gs_riscpt_k0_kulmay(i - 2)
            Next i
            k = k + 1
        End If

        ' The grid holds exactly the columns filled above, so every cell has a value when it
        ' reaches the clipboard.
        Call AppAppunti.CSVCopia2(vetStringa)

    End Sub

    ''' <summary>
    ''' Same JPEG export, drawing with Disegnak0 at the k0 sheet's scroll size. A zero scroll size
    ''' makes the Bitmap constructor throw.
    ''' </summary>
    Private Sub SalvaDisegnok0(ByVal nf As String)
        Dim dimensione As Size = fogliok0.AutoScrollMinSize
        Dim ImageDisegno As New Bitmap(dimensione.Width, fogliok0.AutoScrollMinSize.Height)
        Dim gDisegno As Graphics
        gDisegno = Graphics.FromImage(ImageDisegno)
        Try
            gDisegno.Clear(Color.White)
            Me.Disegnak0(gDisegno, New Rectangle(0, 0, ImageDisegno.Width, ImageDisegno.Height))

            ImageDisegno.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            gDisegno.Dispose()
            ImageDisegno.Dispose()
        End Try
    End Sub
#End Region

End Class
