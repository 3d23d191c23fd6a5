' Toolbar handlers for a results form that branch on the test type in gs_punpro (spt, cpt or dp)
' to copy, save, print or open page setup for the matching drawing. Saving draws the whole drawing
' into an off-screen bitmap the size of foglio's scrollable area, using the same drawing routine
' for that test type, and writes it as a JPEG. Printing names the print job after the test type
' before showing the print dialog.
Imports IS_Geotecnica

Partial Public Class Risultati_utente_media
    Inherits System.Windows.Forms.Form

#Region " Tool strip "

    Private Sub tsb_copia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_copia.Click

        ' If gs_punpro matches none of the three test types, the click does nothing.
        If gs_punpro = TipoProva.spt Then

            CopiaInAppuntiSPTMedia()

        ElseIf gs_punpro = TipoProva.cpt Then

            CopiaInAppuntiCPTMedia()

        ElseIf gs_punpro = TipoProva.dp Then

            CopiaInAppuntiDPMedia()

        End If

    End Sub
    Private Sub tsb_salva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_salva.Click

        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.DefaultExt = "jpg"
        ' The dialog starts with "*.jpg" as the file name, and DefaultExt adds ".jpg" when the
        ' user types a name with no extension.
        SaveFileDialog1.FileName = "*.jpg"

        ' On cancel nothing is drawn or written.
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then

            If gs_punpro = TipoProva.spt Then

                SalvaDisegnoSpt(SaveFileDialog1.FileName)

            ElseIf gs_punpro = TipoProva.cpt Then

                SalvaDisegnoCpt(SaveFileDialog1.FileName)

            ElseIf gs_punpro = TipoProva.dp Then

                SalvaDisegnoDp(SaveFileDialog1.FileName)

            End If
        End If

    End Sub
    Private Sub tsb_proppag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_proppag.Click

        PageSetupDialog1.ShowDialog()

    End Sub
    Private Sub tsb_stampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampa.Click

        ' The job name is set before the dialog, so it is in place when Print runs; any other test
        ' type keeps whatever name the document already had.
        If gs_punpro = TipoProva.spt Then

            PrintDocument1.DocumentName = "IS GeoStrati - SPT"

        ElseIf gs_punpro = TipoProva.cpt Then

            PrintDocument1.DocumentName = "IS GeoStrati - CPT"

        ElseIf gs_punpro = TipoProva.dp Then

            PrintDocument1.DocumentName = "IS GeoStrati - DP"

        End If

        If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then

            PrintDocument1.Print()

        End If

    End Sub

#End Region

#Region " Salva disegno "

    Private Sub SalvaDisegnoSpt(ByVal nf As String)

        Dim bm As Bitmap

        Dim gr As Graphics

        ' The bitmap takes foglio's AutoScrollMinSize, so it holds the full scrollable drawing
        ' rather than only the visible part: a minimum size of 800x2000 gives an 800x2000 JPEG. A
        ' zero width or height makes the Bitmap constructor throw.
        bm = New Bitmap(foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        Try
            gr = Graphics.FromImage(bm)
            Try

                ' A new bitmap starts transparent, and JPEG has no alpha channel, so the white
                ' fill keeps the background from coming out black.
                gr.Clear(Color.White)

                DisegnaSptUtenteMediaStrato(gr, New Rectangle(0, 0, bm.Width, bm.Height))

                ' The nested Try/Finally blocks dispose the Graphics, then the bitmap, even if
                ' drawing or saving throws.
                bm.Save(nf, Imaging.ImageFormat.Jpeg)
            Finally
                gr.Dispose()
            End Try
        Finally
            bm.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Same steps as the SPT version, but drawn with the DP routine.
    ''' </summary>
    Private Sub SalvaDisegnoDp(ByVal nf As String)

        Dim bm As Bitmap

        Dim gr As Graphics

        bm = New Bitmap(foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        Try
            gr = Graphics.FromImage(bm)
            Try

                gr.Clear(Color.White)

                DisegnaDpUtenteMediaStrato(gr, New Rectangle(0, 0, bm.Width, bm.Height))

                bm.Save(nf, Imaging.ImageFormat.Jpeg)
            Finally
                gr.Dispose()
            End Try
        Finally
            bm.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Same steps as the SPT version, but drawn with the CPT routine.
    ''' </summary>
    Private Sub SalvaDisegnoCpt(ByVal nf As String)

        Dim bm As Bitmap

        Dim gr As Graphics

        bm = New Bitmap(foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        Try
            gr = Graphics.FromImage(bm)
            Try

                gr.Clear(Color.White)

                DisegnaCptUtenteMediaStrato(gr, New Rectangle(0, 0, bm.Width, bm.Height))

                bm.Save(nf, Imaging.ImageFormat.Jpeg)
            Finally
                gr.Dispose()
            End Try
        Finally
            bm.Dispose()
        End Try

    End Sub

#End Region

End Class
