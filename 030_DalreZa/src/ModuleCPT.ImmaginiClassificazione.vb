' Builds the soil classification charts for the penetrometer results. Each Crea function copies a
' base chart from CPT1immagine to CPT5immagine onto a new bitmap and plots numbered red markers on
' it, and each Salva function writes that bitmap to disk as a JPEG. For the Begemann, Schmertmann,
' Douglas and Rob86 charts, a module-level gs_pun_ flag chooses what is plotted. At zero the
' routine draws one marker per layer from the averages of QcMedioStrato; otherwise it draws only
' the reading indexed by the matching gs_ind_ variable. Each plotting routine maps values to
' pixels through fixed anchors tied to the base image, with one linear axis and one base-10
' logarithmic axis built from per-decade branches. The Robertson routines also take mid-layer
' stresses from CalcTensTot, CalcTensEff and CalcPressNeutra, and they throw when those are out of
' range.
Imports System.Drawing.Imaging

Partial Module ModuleCPT
    ' Metodo di Begemann
    Public Function CreaImmagineBegermann() As Bitmap
        Dim immg As Image
        Dim immo As Bitmap
        Dim gr As Graphics

        ' Aggiungo le prove penetrometriche alla figura di Begemann
        immg = CPT1immagine()
        ' The output bitmap takes the base image's size, so the fixed pixel anchors used by the
        ' plotting routines line up with the chart copied at 0,0. The caller owns the returned
        ' bitmap and must dispose it.
        immo = New Bitmap(immg.Width, immg.Height)
        gr = Graphics.FromImage(immo)
        ' Effettuo la copia dell'immagine di base sulla bitmap che poi andrà con gli altri disegni
        gr.DrawImage(immg, 0, 0)

        ' A zero flag plots every layer; any other value plots only the reading whose index is
        ' held in gs_ind_begemann.
        If gs_pun_begemann = 0 Then
            DisegnaPuntiBegermann(gr)
        Else
            DisegnaPuntiBegermannNuovo(gr, gs_ind_begemann)
        End If

        ' The Graphics is released before returning, leaving the bitmap free for the caller to
        ' draw on, show or save.
        gr.Dispose()
        Return immo
    End Function

    ' Disegna i punti sull'immagine Begemann dei valori attuali
    Public Sub DisegnaPuntiBegermann(ByVal g As Graphics)
        ' Plots one marker per layer, from 0 to gs_nrostr - 1, each labelled with its 1-based
        ' layer number; when gs_nrostr is 0 the loop does not run and the chart stays bare.
        Dim i As Integer
        Dim qc, q5 As Double
        Dim x, y As Integer
        Dim startpu As PointF
        Dim font As Font
        Dim sf As StringFormat

        ' Centered horizontal alignment with Near line alignment puts the label's top edge at the
        ' point, so the number sits centered just under the dot. The font is 4 mm whatever the
        ' image resolution.
        sf = New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Near
        font = New Font("Times new roman", 4, FontStyle.Regular, GraphicsUnit.Millimeter)

        For i = 0 To gs_nrostr - 1
            Call QcMedioStrato(i, q5, qc)
            ' Both values are scaled by the same 10.197 factor before the range test, so the
            ' limits 300 and 6 below apply to the scaled values.
            q5 = q5 * 10.197
            qc = qc * 10.197

            ' Layers whose scaled q5 exceeds 300 or whose scaled qc exceeds 6 fall outside the
            ' chart window and are skipped without any message.
            If q5 <= 300 And qc <= 6 Then
                ' Both axes are linear: x grows 86 px per unit of qc starting at 86, and y falls
                ' 0.69 px per unit of q5 starting at 231. Example: q5 = 150 and qc = 2 give x =
                ' 258 and y = 231 - 103.5 = 127.5, which CInt rounds to the even value 128.
                x = CInt(86.0 + 86.0 * qc)
                y = CInt(231 - 0.69 * q5)

                ' The 4 by 4 ellipse is offset by 2 px so that the dot is centred on the computed
                ' point.
                g.FillEllipse(Brushes.Red, x - 2, y - 2, 4, 4)
                startpu = New PointF(x, y)
                g.DrawString((i + 1).ToString(), font, Brushes.Red, startpu, sf)
            End If
        Next
        ' The font and StringFormat are created on each call and released here; Brushes.Red is a
        ' shared system brush and is not disposed.
        font.Dispose()
        sf.Dispose()
    End Sub

    ' Disegna il punto selezionato sull'immagine Begemann nuova
    Public Sub DisegnaPuntiBegermannNuovo(ByVal g As Graphics, ByVal i1 As Integer)
        ' Plots only reading i1, with gs_qc on the vertical axis and gs_fs on the horizontal one,
        ' using the same scaling, limits and pixel mapping as the per-layer routine. i1 must be a
        ' valid index into both arrays.
        Dim qc, fs As Double
        Dim x, y As Integer
        Dim startpu As PointF
        Dim font As Font
        Dim sf As StringFormat

        sf = New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Near
        font = New Font("Times new roman", 4, FontStyle.Regular, GraphicsUnit.Millimeter)

        qc = gs_qc(i1) * 10.197
        fs = gs_fs(i1) * 10.197

        If qc <= 300 And fs <= 6 Then
            x = CInt(86.0 + 86.0 * fs)
            y = CInt(231 - 0.69 * qc)

            g.FillEllipse(Brushes.Red, x - 2, y - 2, 4, 4)
            startpu = New PointF(x, y)
            g.DrawString((i1 + 1).ToString(), font, Brushes.Red, startpu, sf)

        End If
        font.Dispose()
        sf.Dispose()
    End Sub

    ' Salva l'immagine Begemann
    Public Sub SalvaImmagineBegermann(ByVal nf As String)
        ' Builds the Begemann chart, writes it as a JPEG to path nf and disposes it, so no bitmap
        ' outlives the call.
        Dim immo As Bitmap

        immo = CreaImmagineBegermann()
        immo.Save(nf, ImageFormat.Jpeg)
        immo.Dispose()
    End Sub

    ' Metodo di Schmertmann
    Public Function CreaImmagineSchmertmann() As Bitmap
        Dim immg As Image
        Dim immo As Bitmap
        Dim gr As Graphics

        ' Aggiungo le prove penetrometriche alla figura di Schmertmann
        immg = CPT2immagine()
        immo = New Bitmap(immg.Width, immg.Height)
        gr = Graphics.FromImage(immo)
        ' Effettuo la copia dell'immagine di base sulla bitmap che poi andrà con gli altri disegni
        gr.DrawImage(immg, 0, 0)

        ' A zero flag plots every layer; otherwise only reading gs_ind_schmertm is plotted.
        If gs_pun_schmertm = 0 Then
            DisegnaPuntiSchmertmann(gr)
        Else
            DisegnaPuntiSchmertmannNuovo(gr, gs_ind_schmertm)
        End If

        gr.Dispose()

        Return immo
    End Function

    ' Disegna i punti sull'immagine Schmertmann
    Public Sub DisegnaPuntiSchmertmann(ByVal g As Graphics)
        ' Per-layer Schmertmann plot: x is linear in the ratio fr and y is logarithmic in scaled
        ' q5. Layers outside the log range are skipped.
        Dim i As Integer
        Dim qc, q5, fr As Double
        Dim x, y As Integer
        Dim startpu As PointF
        Dim font As Font
        Dim sf As StringFormat

        sf = New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Near
        font = New Font("Times new roman", 4, FontStyle.Regular, GraphicsUnit.Millimeter)

        For i = 0 To gs_nrostr - 1
            Call QcMedioStrato(i, q5, qc)
            ' fr is 100 times qc over q5; the 10.197 factor cancels in this ratio. When either
            ' value is zero the ratio cannot be formed, so q5 is set to 0 and fr to a placeholder
            ' of 2. With q5 = 0 the layer reaches the final Else and is skipped.
            If q5 <> 0 And qc <> 0 Then
                q5 = q5 * 10.197
                qc = qc * 10.197
                fr = 100.0 * qc / q5
            Else
                q5 = 0
                fr = 2.0
            End If


            ' x is linear in fr, 64 px per unit starting at 64, so fr = 2 gives x = 192.
            x = CInt(64.0 + 64.0 * fr)

            ' The log axis uses 160 px per decade in three branches that meet without a jump. q5 =
            ' 2 gives y = 446, q5 = 10 gives 334 in either of the first two branches, q5 = 100
            ' gives 174 and q5 = 1000 gives 14. Values below 2 or above 1000 skip the layer
            ' through Continue For.
            If q5 >= 2 And q5 <= 10 Then
                y = CInt(446.0 - 160.0 * Math.Log10(q5) + 160.0 * Math.Log10(2.0))
            ElseIf q5 > 10 And q5 <= 100 Then
                y = CInt(286.0 + 160.0 * Math.Log10(2.0) - 160.0 * Math.Log10(q5 / 10.0))
            ElseIf q5 > 100 And q5 <= 1000 Then
                y = CInt(126.0 + 160.0 * Math.Log10(2.0) - 160.0 * Math.Log10(q5 / 100.0))
            Else
                Continue For
            End If

            g.FillEllipse(Brushes.Red, x - 2, y - 2, 4, 4)
            startpu = New PointF(x, y)
            g.DrawString((i + 1).ToString(), font, Brushes.Red, startpu, sf)
        Next
        font.Dispose()
        sf.Dispose()
    End Sub

    ' Disegna il punto selezionato sull'immagine Schmertmann nuova
    Public Sub DisegnaPuntiSchmertmannNuovo(ByVal g As Graphics, ByVal i1 As Integer)
        ' Single-reading version: gs_qc(i1), scaled by 10.197, drives the vertical log axis. The
        ' ratio 100 * gs_fs(i1) / gs_qc(i1), taken on unscaled values, drives x. A zero in either
        ' reading sets qc to 0, so nothing is drawn.
        Dim qc, fs, fr As Double
        Dim x, y As Integer
        Dim startpu As PointF
        Dim font As Font
        Dim sf As StringFormat

        sf = New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Near
        font = New Font("Times new roman", 4, FontStyle.Regular, GraphicsUnit.Millimeter)

        If gs_qc(i1) <> 0 And gs_fs(i1) <> 0 Then
            qc = gs_qc(i1) * 10.197
            fs = gs_fs(i1) * 10.197
            fr = 100.0 * gs_fs(i1) / gs_qc(i1)
        Else
            qc = 0
            fr = 2.0
        End If

        x = CInt(64.0 + 64.0 * fr)

        ' y is assigned only inside these branches. The draw test below repeats their combined
        ' range of 2 to 1000, so a marker is drawn only after one of the branches has run.
        If qc >= 2 And qc <= 10 Then
            y = CInt(446.0 - 160.0 * Math.Log10(qc) + 160.0 * Math.Log10(2.0))
        ElseIf qc > 10 And qc <= 100 Then
            y = CInt(286.0 + 160.0 * Math.Log10(2.0) - 160.0 * Math.Log10(qc / 10.0))
        ElseIf qc > 100 And qc <= 1000 Then
            y = CInt(126.0 + 160.0 * Math.Log10(2.0) - 160.0 * Math.Log10(qc / 100.0))
        End If

        If qc >= 2 And qc <= 1000 Then
            g.FillEllipse(Brushes.Red, x - 2, y - 2, 4, 4)
            startpu = New PointF(x, y)
            g.DrawString((i1 + 1).ToString(), font, Brushes.Red, startpu, sf)
        End If
        font.Dispose()
        sf.Dispose()
    End Sub

    ' Salva l'immagine Schmertmann
    Public Sub SalvaImmagineSchmertmann(ByVal nf As String)
        Dim immo As Bitmap

        ' Builds the Schmertmann chart, saves it as a JPEG to nf and disposes it.
        immo = CreaImmagineSchmertmann()
        immo.Save(nf, ImageFormat.Jpeg)
        immo.Dispose()
    End Sub

    ' Metodo di Douglas
    Public Function CreaImmagineDouglas() As Bitmap
        Dim immg As Image
        Dim immo As Bitmap
        Dim gr As Graphics

        ' Aggiungo le prove penetrometriche alla figura di Douglas
        immg = CPT3immagine()
        immo = New Bitmap(immg.Width, immg.Height)
        gr = Graphics.FromImage(immo)
        ' Effettuo la copia dell'immagine di base sulla bitmap che poi andrà con gli altri disegni
        gr.DrawImage(immg, 0, 0)

        ' A zero flag plots every layer; otherwise only reading gs_ind_douglas is plotted.
        If gs_pun_douglas = 0 Then
            DisegnaPuntiDouglas(gr)
        Else
            DisegnaPuntiDouglasNuovo(gr, gs_ind_douglas)
        End If

        gr.Dispose()

        Return immo
    End Function

    ' Disegna i punti sull'immagine Douglas
    Public Sub DisegnaPuntiDouglas(ByVal g As Graphics)
        ' Per-layer Douglas plot. Unlike the Begemann and Schmertmann charts, values are scaled by
        ' 10, and the ratio placeholder for zero input is 1.
        Dim i As Integer
        Dim qc, q5, fr As Double
        Dim x, y As Integer
        Dim startpu As PointF
        Dim font As Font
        Dim sf As StringFormat

        sf = New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Near
        font = New Font("Times new roman", 4, FontStyle.Regular, GraphicsUnit.Millimeter)

        For i = 0 To gs_nrostr - 1
            Call QcMedioStrato(i, q5, qc)
            ' If either value is zero, q5 becomes 0 and fails the range test below, so the layer
            ' is not drawn.
            If q5 <> 0 And qc <> 0 Then
                q5 = q5 * 10
                qc = qc * 10
                fr = 100.0 * qc / q5
            Else
                q5 = 0
                fr = 1.0
            End If

            ' AndAlso skips the ratio test once q5 is out of range. Only points with q5 from 1 to
            ' 1000 and fr from 0 to 6 are plotted.
            If (q5 >= 1 And q5 <= 1000) AndAlso (fr >= 0 And fr <= 6) Then
                ' x = 74 + 72 * fr, so fr from 0 to 6 spans pixels 74 to 506.
                x = CInt(74.0 + 72.0 * fr)

                ' The log axis uses 140 px per decade with q5 = 1 at y = 436; 10, 100 and 1000 map
                ' to 296, 156 and 16. The range test above guarantees that one branch sets y.
                ' Example: q5 = 50 takes the second branch, 296 - 140 * log10(5) ≈ 198.1, so y =
                ' 198.
                If q5 >= 1 And q5 <= 10 Then
                    y = CInt(436.0 - 140.0 * Math.Log10(q5))
                ElseIf q5 > 10 And q5 <= 100 Then
                    y = CInt(296.0 - 140.0 * Math.Log10(q5 / 10.0))
                ElseIf q5 > 100 And q5 <= 1000 Then
                    y = CInt(156.0 - 140.0 * Math.Log10(q5 / 100.0))
                End If

                g.FillEllipse(Brushes.Red, x - 2, y - 2, 4, 4)
                startpu = New PointF(x, y)
                g.DrawString((i + 1).ToString(), font, Brushes.Red, startpu, sf)

            End If
        Next
        font.Dispose()
        sf.Dispose()
    End Sub

    ' Disegna il punto selezionato sull'immagine Douglas nuova
    Public Sub DisegnaPuntiDouglasNuovo(ByVal g As Graphics, ByVal i1 As Integer)
        ' Single-reading Douglas plot, with the same scaling by 10, zero placeholder, ranges and
        ' mapping as the per-layer version. fr comes from 100 * gs_fs(i1) / gs_qc(i1) on unscaled
        ' values.
        Dim qc, fs, fr As Double
        Dim x, y As Integer
        Dim startpu As PointF
        Dim font As Font
        Dim sf As StringFormat

        sf = New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Near
        font = New Font("Times new roman", 4, FontStyle.Regular, GraphicsUnit.Millimeter)

        If gs_qc(i1) <> 0 And gs_fs(i1) <> 0 Then
            qc = gs_qc(i1) * 10
            fs = gs_fs(i1) * 10
            fr = 100.0 * gs_fs(i1) / gs_qc(i1)
        Else
            qc = 0
            fr = 1.0
        End If

        If (qc >= 1 And qc <= 1000) AndAlso (fr >= 0 And fr <= 6) Then
            x = CInt(74.0 + 72.0 * fr)

            If qc >= 1 And qc <= 10 Then
                y = CInt(436.0 - 140.0 * Math.Log10(qc))
            ElseIf qc > 10 And qc <= 100 Then
                y = CInt(296.0 - 140.0 * Math.Log10(qc / 10.0))
            ElseIf qc > 100 And qc <= 1000 Then
                y = CInt(156.0 - 140.0 * Math.Log10(qc / 100.0))
            End If

            g.FillEllipse(Brushes.Red, x - 2, y - 2, 4, 4)
            startpu = New PointF(x, y)
            g.DrawString((i1 + 1).ToString(), font, Brushes.Red, startpu, sf)
        End If
        font.Dispose()
        sf.Dispose()
    End Sub

    ' Salva l'immagine Douglas
    Public Sub SalvaImmagineDouglas(ByVal nf As String)
        Dim immo As Bitmap

        immo = CreaImmagineDouglas()
        immo.Save(nf, ImageFormat.Jpeg)
        immo.Dispose()
    End Sub

    ' Metodo di Robertson
    Public Function CreaImmagineRob86(Optional ByVal sca As Single = 1) As Bitmap
        ' sca sizes the output bitmap, and the base image is stretched to fill it. The plotting
        ' routines multiply their pixel anchors by the same sca, so markers stay aligned; the 4 mm
        ' font and 4 px dot do not scale.
        Dim immg As Image
        Dim immo As Bitmap
        Dim gr As Graphics


        ' Aggiungo le prove penetrometriche alla figura di Robertson
        immg = CPT4immagine()
        immo = New Bitmap(CInt(sca * immg.Width), CInt(sca * immg.Height))
        gr = Graphics.FromImage(immo)
        ' Finally always releases the Graphics. If plotting throws, for example on an invalid
        ' stress in a Robertson routine, the half-drawn bitmap is disposed before the exception is
        ' rethrown, so the caller never receives it.
        Try
            gr.DrawImage(immg, 0, 0, immo.Width, immo.Height)

            ' A zero flag plots every layer; otherwise only reading gs_ind_rober86 is plotted,
            ' with sca passed on so its anchors match the scaled bitmap.
            If gs_pun_rober86 = 0 Then
                DisegnaPuntiRob86(gr, sca)
            Else
                DisegnaPuntiRob86Nuovo(gr, gs_ind_rober86, sca)
            End If
        Catch
            immo.Dispose()
            Throw
        Finally
            gr.Dispose()
        End Try

        Return immo
    End Function

    ' Disegna i punti sull'immagine Robertson
    Public Sub DisegnaPuntiRob86(ByVal g As Graphics, Optional ByVal sca As Single = 1)
        ' Per-layer Robertson chart with two panels on the same image: the left plots Qt against
        ' Ie and the right plots Qt against fr. Both markers of a layer carry the same 1-based
        ' label.
        Dim i As Integer
        Dim qc, q5, fr, u2, Ie, Qt, aux, x0, Ie5, aux5 As Double
        Dim x, y, x5, y5, uo, u5, y0, yo5 As Integer

        Dim startpu As PointF
        Dim font As Font
        Dim sf As StringFormat


        sf = New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Near
        font = New Font("Times new roman", 4, FontStyle.Regular, GraphicsUnit.Millimeter)

        'DISEGNO PROFILI SOVRAPPOSTI di Ie e Qt

        ' Calcolo le coordinate in pixel dei punti 0,1 e 2 dell'origine dell'asse cartesiano Qt-Ie
        uo = CInt(78 * sca) ' il punto uo è sull'asse delle ascisse alla stessa quota del punto 0
        ' Left panel anchors at sca = 1: Ie = 0 sits at x = 78 and each unit of Ie adds 215 px. Qt
        ' = 0.1 sits at y = 295, and each decade of Qt rises 94 px.
        y0 = CInt(295 * sca) 'valore dell'ordinata del punto 0 e del punto 2
        x0 = 215.0 * sca
        aux = 94.0 * sca

        ' Calcolo le coordinate in pixel del punto 3, 4 e 5 dell'origine dell'asse cartesiano Qt-Fr
        u5 = CInt(495 * sca) ' il punto u5 è sull'asse delle ascisse alla stessa quota del punto 5
        ' Right panel anchors at sca = 1: fr = 0 sits at x = 495, with 43 px per unit of fr. Qt =
        ' 1 sits at y = 298 - 95 = 203, and each decade rises 95 px.
        yo5 = CInt(298 * sca)
        Ie5 = 43.0 * sca
        aux5 = 95.0 * sca

        For i = 0 To gs_nrostr - 1
            Call QcMedioStrato(i, q5, qc)
            ' u2MedioStrato supplies the layer's u2, which enters both Qt and Ie.
            Call u2MedioStrato(i, u2)

            Dim s, u, t As Double

            ' All three stresses are evaluated at mid-layer, gs_quosup(i) minus half of
            ' StratoAltezza(i, 3), and divided by 1000 before use. Example: a top at -2 with
            ' height 4 evaluates at -4.
            s = CalcTensTot(gs_quosup(i) - StratoAltezza(i, 3) / 2) / 1000.0
            ' A CalcTensTot or CalcTensEff result that is zero or below, or a negative
            ' CalcPressNeutra result, aborts the whole drawing. CreaImmagineRob86 then disposes
            ' its bitmap and rethrows.
            If s <= 0 Then
                Throw New Exception("Tensione verticale totale negativa o uguale a zero!")
            End If
            u = CalcTensEff(gs_quosup(i) - StratoAltezza(i, 3) / 2) / 1000.0
            If u <= 0 Then
                Throw New Exception("Tensione verticale efficace negativa o uguale a zero!")
            End If

            t = CalcPressNeutra(gs_quosup(i) - StratoAltezza(i, 3) / 2) / 1000.0
            If t < 0 Then
                Throw New Exception("Pressione neutra negativa!")
            End If

            ' fr is 100 * qc / q5. It falls back to 0 when either value is zero, which puts the
            ' right-panel marker on the x = 495 * sca axis.
            If qc <> 0 And q5 <> 0 Then
                fr = 100.0 * qc / q5
            Else
                fr = 0.0
            End If
            ' Example: q5 = 5, u2 = 0.2, t = 0.05 and s = 0.1 give Qt = 5.06 and Ie = 0.15 / 4.96
            ' ≈ 0.030, so x = 78 + 6.5 ≈ 85 at sca = 1.
            Qt = q5 + (0.3 * u2)
            Ie = (u2 - t) / (Qt - s)

            'CALCOLO Qt e Ie
            x = CInt(uo + x0 * Ie)
            ' The three decade branches meet without a jump: Qt = 0.1, 1, 10 and 100 map to y =
            ' 295, 201, 107 and 13 at sca = 1. The draw test repeats the 0.1 to 100 range, so y is
            ' set whenever a marker is drawn.
            If Qt >= 0.1 And Qt <= 1 Then
                y = CInt(y0 - aux * Math.Log10(Qt * 10.0))
            ElseIf Qt > 1 And Qt <= 10 Then
                y = CInt(y0 - aux - aux * Math.Log10(Qt))
            ElseIf Qt > 10 And Qt <= 100 Then
                y = CInt(y0 - 2 * aux - aux * Math.Log10(Qt / 10.0))
            End If

            If Qt >= 0.1 And Qt <= 100 Then
                g.FillEllipse(Brushes.Red, x - 2, y - 2, 4, 4)
                startpu = New PointF(x, y)
                g.DrawString((i + 1).ToString(), font, Brushes.Red, startpu, sf)
            End If

            'CALCOLO Qt e Fr
            x5 = CInt(u5 + Ie5 * fr)

            ' The right panel has its own decade ladder: Qt = 1, 10 and 100 map to y5 = 203, 108
            ' and 13 at sca = 1. The draw test repeats the 1 to 1000 range covered by the
            ' branches.
            If Qt >= 1 And Qt <= 10 Then
                y5 = CInt(yo5 - aux5 * Math.Log10(Qt * 10.0))
            ElseIf Qt > 10 And Qt <= 100 Then
                y5 = CInt(yo5 - aux5 - aux5 * Math.Log10(Qt))
            ElseIf Qt > 100 And Qt <= 1000 Then
                y5 = CInt(yo5 - 2 * aux5 - aux5 * Math.Log10(Qt / 10.0))
            End If

            If Qt >= 1 And Qt <= 1000 Then
                g.FillEllipse(Brushes.Red, x5 - 2, y5 - 2, 4, 4)
                startpu = New PointF(x5, y5)
                g.DrawString((i + 1).ToString(), font, Brushes.Red, startpu, sf)
            End If


        Next
        font.Dispose()
        sf.Dispose()
    End Sub

    ' Disegna il punto selezionato sull'immagine Robertson
    Public Sub DisegnaPuntiRob86Nuovo(ByVal g As Graphics, ByVal ind As Integer, Optional ByVal sca As Single = 1)
        ' Single-reading Robertson chart for reading ind, built from gs_qc, gs_fs and gs_u2. The
        ' stresses come from the layer that holds that reading's depth, which the loop below
        ' finds.
        Dim i1, i As Integer
        Dim qc, fr, u2, Ie, Qt, aux, x0, Qt5, Ie5, aux5 As Double
        Dim x, y, x5, y5, uo, u5, y0, yo5 As Integer

        Dim startpu As PointF
        Dim font As Font
        Dim sf As StringFormat


        sf = New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Near
        font = New Font("Times new roman", 4, FontStyle.Regular, GraphicsUnit.Millimeter)

        'DISEGNO PROFILI SOVRAPPOSTI di Ie e Qt

        ' Calcolo le coordinate in pixel dei punti 0,1 e 2 dell'origine dell'asse cartesiano Qt-Ie
        uo = CInt(78 * sca) ' il punto uo è sull'asse delle ascisse alla stessa quota del punto 0
        y0 = CInt(295 * sca) 'valore dell'ordinata del punto 0 e del punto 2
        x0 = 215.0 * sca
        aux = 94.0 * sca

        ' Calcolo le coordinate in pixel del punto 3, 4 e 5 dell'origine dell'asse cartesiano Qt-Fr
        u5 = CInt(495 * sca) ' il punto u5 è sull'asse delle ascisse alla stessa quota del punto 5
        yo5 = CInt(298 * sca)
        Ie5 = 43.0 * sca
        aux5 = 95.0 * sca

        ' The search reads gs_quosup as layer tops decreasing with depth. A depth strictly below
        ' top i1 and at or above top i1 + 1 picks layer i1; a depth below the last top picks the
        ' last layer; reading 0 lying exactly at the first top picks layer 0. If nothing matches,
        ' or gs_nrostr is below 2, i keeps its default 0. Example: tops 0, -2, -5 with depth -3
        ' give i = 1, and depth -6 gives i = 2.
        For i1 = 0 To gs_nrostr - 2
            If ind = 0 And gs_zcpt(0) = gs_quosup(0) Then
                i = 0
            ElseIf gs_zcpt(ind) < gs_quosup(i1) And gs_zcpt(ind) >= gs_quosup(i1 + 1) Then
                i = i1
                Exit For
            ElseIf i1 = gs_nrostr - 2 And gs_zcpt(ind) < gs_quosup(i1 + 1) Then
                i = i1 + 1
                Exit For
            End If
        Next

        ' The raw reading values are used without any scaling factor.
        qc = gs_qc(ind)
        fr = gs_fs(ind)
        u2 = gs_u2(ind)

        Dim s, u, t As Double

        s = CalcTensTot(gs_quosup(i) - StratoAltezza(i, 3) / 2) / 1000.0
        If s <= 0 Then
            Throw New Exception("Tensione verticale totale negativa o uguale a zero!")
        End If
        u = CalcTensEff(gs_quosup(i) - StratoAltezza(i, 3) / 2) / 1000.0
        If u <= 0 Then
            Throw New Exception("Tensione verticale efficace negativa o uguale a zero!")
        End If

        t = CalcPressNeutra(gs_quosup(i) - StratoAltezza(i, 3) / 2) / 1000.0
        If t < 0 Then
            Throw New Exception("Pressione neutra negativa!")
        End If

        ' Qt5 here is 100 * fr / qc, the right-panel horizontal value, and is 0 when either
        ' reading is zero. x5 below places it 43 * sca px per unit from u5.
        If fr <> 0 And qc <> 0 Then
            Qt5 = 100.0 * fr / qc
        Else
            Qt5 = 0.0
        End If
        ' Qt, Ie and both vertical mappings match DisegnaPuntiRob86, with ind + 1 as the label.
        Qt = qc + (0.3 * u2)
        Ie = (u2 - t) / (Qt - s)

        'CALCOLO Qt e Ie
        x = CInt(uo + x0 * Ie)
        If Qt >= 0.1 And Qt <= 1 Then
            y = CInt(y0 - aux * Math.Log10(Qt * 10.0))
        ElseIf Qt > 1 And Qt <= 10 Then
            y = CInt(y0 - aux - aux * Math.Log10(Qt))
        ElseIf Qt > 10 And Qt <= 100 Then
            y = CInt(y0 - 2 * aux - aux * Math.Log10(Qt / 10.0))
        End If

        If Qt >= 0.1 And Qt <= 100 Then
            g.FillEllipse(Brushes.Red, x - 2, y - 2, 4, 4)
            startpu = New PointF(x, y)
            g.DrawString((ind + 1).ToString(), font, Brushes.Red, startpu, sf)
        End If

        'CALCOLO Qt e Fr
        x5 = CInt(u5 + Ie5 * Qt5)
        If Qt >= 1 And Qt <= 10 Then
            y5 = CInt(yo5 - aux5 * Math.Log10(Qt * 10.0))
        ElseIf Qt > 10 And Qt <= 100 Then
            y5 = CInt(yo5 - aux5 - aux5 * Math.Log10(Qt))
        ElseIf Qt > 100 And Qt <= 1000 Then
            y5 = CInt(yo5 - 2 * aux5 - aux5 * Math.Log10(Qt / 10.0))
        End If

        If Qt >= 1 And Qt <= 1000 Then
            g.FillEllipse(Brushes.Red, x5 - 2, y5 - 2, 4, 4)
            startpu = New PointF(x5, y5)
            g.DrawString((ind + 1).ToString(), font, Brushes.Red, startpu, sf)
        End If
        font.Dispose()
        sf.Dispose()
    End Sub

    ' Salva L'immagine di Robertson
    Public Sub SalvaImmagineRob86(ByVal nf As String)
        Dim immo As Bitmap

        ' Saved Rob86 images are always produced at scale 1.
        immo = CreaImmagineRob86(1)
        immo.Save(nf, ImageFormat.Jpeg)
        immo.Dispose()
    End Sub

    ' Metodo di Robertson
    Public Function CreaImmagineRob90(Optional ByVal sca As Single = 1) As Bitmap
        Dim immg As Image
        Dim immo As Bitmap
        Dim gr As Graphics

        ' Aggiungo le prove penetrometriche alla figura di Robertson
        immg = CPT5immagine()
        immo = New Bitmap(CInt(sca * immg.Width), CInt(sca * immg.Height))
        gr = Graphics.FromImage(immo)
        Try
            gr.DrawImage(immg, 0, 0, immo.Width, immo.Height)
            ' No selection flag is checked here: the per-layer plot is always drawn.
            DisegnaPuntiRob90(gr, sca)
        Catch
            immo.Dispose()
            Throw
        Finally
            gr.Dispose()
        End Try
        Return immo
    End Function

    ' Disegna i punti sull'immagine Robertson
    Public Sub DisegnaPuntiRob90(ByVal g As Graphics, Optional ByVal sca As Single = 1)
        ' Per-layer Robertson chart with two panels: the left plots Ic against Qt5 on log-log
        ' axes, and the right plots Ic against Bq, with Bq on a linear axis.
        Dim i As Integer
        Dim qc, q5, u2, Ic, Qt, aux, x0, Qt5, Ic5, aux5 As Double
        Dim x, y, x5, y5, uo, u5, y0, yo5 As Integer
        Dim Bq As Double

        Dim startpu As PointF
        Dim font As Font
        Dim sf As StringFormat


        sf = New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Near
        font = New Font("Times new roman", 4, FontStyle.Regular, GraphicsUnit.Millimeter)

        'DISEGNO PROFILI SOVRAPPOSTI di Ic e Qt

        ' Calcolo le coordinate in pixel dei punti 0,1 e 2 dell'origine dell'asse cartesiano
        uo = CInt(89 * sca) ' il punto uo è sull'asse delle ascisse alla stessa quota del punto 0
        ' Left panel at sca = 1: Qt5 = 0.1 sits at x = 89, with 171 px per decade. Ic = 1 sits at
        ' y = 441, with 142 px per decade.
        y0 = CInt(441 * sca) 'valore dell'ordinata del punto 0 e del punto 2
        x0 = 171.0 * sca
        aux = 142.0 * sca

        ' Calcolo le coordinate in pixel del punto 3, 4 e 5 dell'origine dell'asse cartesiano
        u5 = CInt(538 * sca) ' il punto u5 è sull'asse delle ascisse alla stessa quota del punto 5
        ' Right panel at sca = 1: Bq = 0 sits at x = 538, with 216 px per unit of Bq. Ic = 1 sits
        ' at y = 438, again with 142 px per decade.
        yo5 = CInt(438 * sca)
        Ic5 = 216.0 * sca
        aux5 = 142.0 * sca

        For i = 0 To gs_nrostr - 1
            Call QcMedioStrato(i, q5, qc)
            Call u2MedioStrato(i, u2)

            Dim s, u, t As Double

            s = CalcTensTot(gs_quosup(i) - StratoAltezza(i, 3) / 2) / 1000.0
            If s <= 0 Then
                Throw New Exception("Tensione verticale totale negativa o uguale a zero!")
            End If
            u = CalcTensEff(gs_quosup(i) - StratoAltezza(i, 3) / 2) / 1000.0
            If u <= 0 Then
                Throw New Exception("Tensione verticale efficace negativa o uguale a zero!")
            End If

            t = CalcPressNeutra(gs_quosup(i) - StratoAltezza(i, 3) / 2) / 1000.0
            If t < 0 Then
                Throw New Exception("Pressione neutra negativa!")
            End If

            ' Example: q5 = 5, qc = 0.05, u2 = 0.2, t = 0.05, s = 0.1 and u = 0.05 give Qt = 5.06
            ' and Qt - s = 4.96. That yields Qt5 ≈ 1.008, Bq ≈ 0.030 and Ic = 99.2.
            Qt = q5 + (0.3 * u2)
            If qc <> 0 And q5 <> 0 Then
                Qt5 = 100.0 * qc / (Qt - s)
            Else
                Qt5 = 0.0
            End If

            Bq = (u2 - t) / (Qt - s)
            Ic = (Qt - s) / u


            'CALCOLO Qt e Ic
            If Qt5 >= 0.1 And Qt5 <= 1 Then
                x = CInt(uo + x0 * Math.Log10(Qt5 * 10.0))
            ElseIf Qt5 > 1 And Qt5 <= 10 Then
                x = CInt(uo + x0 + x0 * Math.Log10(Qt5))
            End If

            ' Continuing the example, Qt5 ≈ 1.008 took the second x branch, giving 89 + 171 + 171
            ' * log10(1.008) ≈ 261. Ic = 99.2 takes the 10 to 100 branch: y = 299 - 142 *
            ' log10(9.92) ≈ 157 at sca = 1.
            If Ic >= 1 And Ic <= 10 Then
                y = CInt(y0 - aux * Math.Log10(Ic))
            ElseIf Ic > 10 And Ic <= 100 Then
                y = CInt(y0 - aux - aux * Math.Log10(Ic / 10.0))
            ElseIf Ic > 100 And Ic <= 1000 Then
                y = CInt(y0 - 2 * aux - aux * Math.Log10(Ic / 100.0))
            End If

            ' The left marker needs both axes in range. The right marker below checks only Ic,
            ' since x5 is linear in Bq and is not range-tested; in the example x5 ≈ 545.
            If Qt5 >= 0.1 And Qt5 <= 10 And Ic >= 1 And Ic <= 1000 Then
                g.FillEllipse(Brushes.Red, x - 2, y - 2, 4, 4)
                startpu = New PointF(x, y)
                g.DrawString((i + 1).ToString(), font, Brushes.Red, startpu, sf)
            End If

            'CALCOLO Bq e Ic
            x5 = CInt(u5 + Ic5 * Bq)

            If Ic >= 1 And Ic <= 10 Then
                y5 = CInt(yo5 - aux5 * Math.Log10(Ic))
            ElseIf Ic > 10 And Ic <= 100 Then
                y5 = CInt(yo5 - aux5 - aux5 * Math.Log10(Ic / 10.0))
            ElseIf Ic > 100 And Ic <= 1000 Then
                y5 = CInt(yo5 - 2 * aux5 - aux5 * Math.Log10(Ic / 100.0))
            End If

            If Ic >= 1 And Ic <= 1000 Then
                g.FillEllipse(Brushes.Red, x5 - 2, y5 - 2, 4, 4)
                startpu = New PointF(x5, y5)
                g.DrawString((i + 1).ToString(), font, Brushes.Red, startpu, sf)
            End If
        Next
        font.Dispose()
        sf.Dispose()
    End Sub

    ' Disegna il punto selezionato sull'immagine Robertson
    Public Sub DisegnaPuntiRob90Nuovo(ByVal g As Graphics, ByVal ind As Integer, Optional ByVal sca As Single = 1)
        ' Single-reading version for reading ind. It uses the same layer search as
        ' DisegnaPuntiRob86Nuovo to pick where the stresses are evaluated.
        Dim i1, i As Integer
        Dim qc, fr, u2, Ic, Qt, aux, x0, Qt5, Ic5, aux5 As Double
        Dim x, y, x5, y5, uo, u5, y0, yo5 As Integer
        Dim Bq As Double

        Dim startpu As PointF
        Dim font As Font
        Dim sf As StringFormat


        sf = New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Near
        font = New Font("Times new roman", 4, FontStyle.Regular, GraphicsUnit.Millimeter)

        'DISEGNO PROFILI SOVRAPPOSTI di Ic e Qt

        ' Calcolo le coordinate in pixel dei punti 0,1 e 2 dell'origine dell'asse cartesiano
        uo = CInt(89 * sca) ' il punto uo è sull'asse delle ascisse alla stessa quota del punto 0
        y0 = CInt(441 * sca) 'valore dell'ordinata del punto 0 e del punto 2
        x0 = 171.0 * sca
        aux = 142.0 * sca

        ' Calcolo le coordinate in pixel del punto 3, 4 e 5 dell'origine dell'asse cartesiano
        u5 = CInt(538 * sca) ' il punto u5 è sull'asse delle ascisse alla stessa quota del punto 5
        yo5 = CInt(438 * sca)
        Ic5 = 216.0 * sca
        aux5 = 142.0 * sca

        For i1 = 0 To gs_nrostr - 2
            If ind = 0 And gs_zcpt(0) = gs_quosup(0) Then
                i = 0
            ElseIf gs_zcpt(ind) < gs_quosup(i1) And gs_zcpt(ind) >= gs_quosup(i1 + 1) Then
                i = i1
                Exit For
            ElseIf i1 = gs_nrostr - 2 And gs_zcpt(ind) < gs_quosup(i1 + 1) Then
                i = i1 + 1
                Exit For
            End If
        Next

        qc = gs_qc(ind)
        fr = gs_fs(ind)
        u2 = gs_u2(ind)

        Dim s, u, t As Double

        s = CalcTensTot(gs_quosup(i) - StratoAltezza(i, 3) / 2) / 1000.0
        If s <= 0 Then
            Throw New Exception("Tensione verticale totale negativa o uguale a zero!")
        End If
        u = CalcTensEff(gs_quosup(i) - StratoAltezza(i, 3) / 2) / 1000.0
        If u <= 0 Then
            Throw New Exception("Tensione verticale efficace negativa o uguale a zero!")
        End If

        t = CalcPressNeutra(gs_quosup(i) - StratoAltezza(i, 3) / 2) / 1000.0
        If t < 0 Then
            Throw New Exception("Pressione neutra negativa!")
        End If

        ' Here Qt5 = 100 * gs_fs(ind) / (Qt - s), and is 0 when either reading is zero. Bq, Ic and
        ' both panels' mappings follow DisegnaPuntiRob90.
        Qt = qc + (0.3 * u2)
        If fr <> 0 And qc <> 0 Then
            Qt5 = 100.0 * fr / (Qt - s)
        Else
            Qt5 = 0.0
        End If

        Bq = (u2 - t) / (Qt - s)
        Ic = (Qt - s) / u


        'CALCOLO Qt e Ic
        If Qt5 >= 0.1 And Qt5 <= 1 Then
            x = CInt(uo + x0 * Math.Log10(Qt5 * 10.0))
        ElseIf Qt5 > 1 And Qt5 <= 10 Then
            x = CInt(uo + x0 + x0 * Math.Log10(Qt5))
        End If

        If Ic >= 1 And Ic <= 10 Then
            y = CInt(y0 - aux * Math.Log10(Ic))
        ElseIf Ic > 10 And Ic <= 100 Then
            y = CInt(y0 - aux - aux * Math.Log10(Ic / 10.0))
        ElseIf Ic > 100 And Ic <= 1000 Then
            y = CInt(y0 - 2 * aux - aux * Math.Log10(Ic / 100.0))
        End If

        If Qt5 >= 0.1 And Qt5 <= 10 And Ic >= 1 And Ic <= 1000 Then
            g.FillEllipse(Brushes.Red, x - 2, y - 2, 4, 4)
            startpu = New PointF(x, y)
            g.DrawString((ind + 1).ToString(), font, Brushes.Red, startpu, sf)
        End If

        'CALCOLO Bq e Ic
        x5 = CInt(u5 + Ic5 * Bq)

        If Ic >= 1 And Ic <= 10 Then
            y5 = CInt(yo5 - aux5 * Math.Log10(Ic))
        ElseIf Ic > 10 And Ic <= 100 Then
            y5 = CInt(yo5 - aux5 - aux5 * Math.Log10(Ic / 10.0))
        ElseIf Ic > 100 And Ic <= 1000 Then
            y5 = CInt(yo5 - 2 * aux5 - aux5 * Math.Log10(Ic / 100.0))
        End If

        If Ic >= 1 And Ic <= 1000 Then
            g.FillEllipse(Brushes.Red, x5 - 2, y5 - 2, 4, 4)
            startpu = New PointF(x5, y5)
            g.DrawString((ind + 1).ToString(), font, Brushes.Red, startpu, sf)
        End If
        font.Dispose()
        sf.Dispose()
    End Sub

    ' Salva l'immagine di Robertson
    Public Sub SalvaImmagineRob90(ByVal nf As String)
        Dim immo As Bitmap

        ' Builds the Rob90 chart at scale 1, saves it as a JPEG to nf and disposes it.
        immo = CreaImmagineRob90(1)
        immo.Save(nf, ImageFormat.Jpeg)
        immo.Dispose()
    End Sub

End Module
