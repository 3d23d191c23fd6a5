' Produces the pictures and the quantity and cost section of a footing report. Three routines
' build a CAD drawing at a fixed scale, let drawing helpers fill it, rasterise it at a size taken
' from global parameter ParInteger(3) and save it as JPEG. DisegnaIntestazione lays out the header
' box (logo, project fields, credit strip) in millimetres, either on a caller's Graphics or on a
' bitmap made by SalvaDisegnoIntestazione. CalcolaComputo accumulates volumes, weights and costs
' into the module-level cmp_ fields, with PesoFerri supplying bar weights. Cap_Computo only reads
' those fields, so CalcolaComputo must run before it.
Imports CalreNo.Module1_plt

Partial Module ModuloRelazione

    ''' <summary>
    ''' Draws the SPT chart for index ind at scale 0.7, passing PL3_spt_numSpt(ind) and ind to
    ''' DisegnaSPT, then saves the rasterised drawing to nf as JPEG.
    ''' </summary>
    Public Sub SalvaImmagineSPT(ByVal nf As String, ByVal ind As Integer)

        Dim d As New MideVan.CadDisegno
        d.ImpostaScala(0.7, 0, 0)
        DisegnaGrafici.DisegnaSPT(d, PL3_spt_numSpt(ind), ind)
        Dim img As Image = MideVan.Cad.ImmagineBitmap(d, g_dp.ParGlo(1).ParInteger(3))
        ' Image.Save writes the JPEG to nf, replacing any file already there; Dispose then frees
        ' the GDI+ bitmap right away instead of waiting for finalisation.
        img.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        img.Dispose()
    End Sub
    ''' <summary>
    ''' Same flow as SalvaImmagineSPT, except that all layers are prepared on the drawing before
    ''' DisegnaCPT is called.
    ''' </summary>
    Public Sub SalvaImmagineCPT(ByVal nf As String, ByVal ind As Integer)

        Dim d As New MideVan.CadDisegno
        d.ImpostaScala(0.7, 0, 0)
        PreparaTuttiILayerDelMinicad(d)
        DisegnaGrafici.DisegnaCPT(d, PL3_cpt_numCpt(ind), ind)
        Dim img As Image = MideVan.Cad.ImmagineBitmap(d, g_dp.ParGlo(1).ParInteger(3))
        img.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        img.Dispose()
    End Sub

    ''' <summary>
    ''' Builds one reinforcement sheet for footing m_ip of type m_tp: plan of the bottom bars at the
    ''' origin, an optional plan of the top bars, X and Y sections, and the bar table. Offsets grow
    ''' with the footing's own dimensions, so views never share a fixed grid. m_tpil and m_ipil are
    ''' only passed through to each helper.
    ''' </summary>
    Public Sub SalvaImmagineArmaturaPLinto(ByVal nf As String,
                                           ByVal m_tp As tipo_plinto, ByVal m_ip As Integer,
                                           ByVal m_tpil As tipo_bicch, ByVal m_ipil As Integer)

        Dim scala As Double = 0.9

        Dim d As New MideVan.CadDisegno
        d.ImpostaScala(scala, 0, 0)
        ' Clears the module-level Distinta flag before any drawing helper runs for this sheet.
        Distinta = False

        Select Case m_tp
            ' With no footing type nothing is drawn, but a blank image is still written to nf
            ' below.
            Case tipo_plinto.nessuno
            Case tipo_plinto.quadrato
                Dim lato As Double = PL1_pl_quad_A(m_ip)
                ' ferri FONDAZIONE
                DisegniFerri.DisegnaArmaturaInfQuad(d, m_ip, 0, 0, m_tpil, m_ipil, scala, True)

                ' The top-bar plan is drawn only for the dritto and un_piego bar shapes; it goes
                ' to the right at x = 2.5·A + H, so A = 100 and H = 50 put it at x = 300.
                If PL6_quad_tipoSup(m_ip) = tipo_ferro_sup.dritto Or PL6_quad_tipoSup(m_ip) = tipo_ferro_sup.un_piego Then
                    DisegniFerri.DisegnaArmaturaSupQuad(d, m_ip, 2.5 * PL1_pl_quad_A(m_ip) + PL1_pl_quad_H(m_ip), 0, m_tpil, m_ipil, scala, True)
                End If
                ' The X section sits at x = A + H and the Y section below the origin at y = −(A +
                ' H); with A = 100 and H = 50 these are 150 and −150.
                DisegniFerri.DisegnaArmaturaSezXQuad(d, m_ip, PL1_pl_quad_A(m_ip) + PL1_pl_quad_H(m_ip), 0, m_tpil, m_ipil, scala)
                DisegniFerri.DisegnaArmaturaSezYQuad(d, m_ip, 0, -PL1_pl_quad_A(m_ip) - PL1_pl_quad_H(m_ip), m_tpil, m_ipil, scala)

                ' ferri in TABELLA
                If PL6_quad_tipoSup(m_ip) = tipo_ferro_sup.nessuno Then
                    ' The table moves according to the top bars: with none it goes right of the
                    ' bottom plan at (1.75·lato, 0.5·lato), otherwise below at (lato, −lato). For
                    ' lato = 100 that is (175, 50) or (100, −100).
                    DisegniFerri.DisegnaArmaturaTabQuadRett(d, m_ip, m_tp, 1.75 * lato, 0.5 * lato, m_tpil, m_ipil, scala)
                ElseIf PL6_quad_tipoSup(m_ip) = tipo_ferro_sup.dritto Or PL6_quad_tipoSup(m_ip) = tipo_ferro_sup.un_piego Then
                    DisegniFerri.DisegnaArmaturaTabQuadRett(d, m_ip, m_tp, 1 * lato, -lato, m_tpil, m_ipil, scala)
                End If
            Case tipo_plinto.rettangolare
                ' lato1 = A + B, so 0.5·lato1 below is the mean side that stands in for the
                ' quadrato side A; lato4 is side A alone.
                Dim lato1 As Double = PL1_pl_rett_A(m_ip) + PL1_pl_rett_B(m_ip)
                Dim lato2 As Double = PL1_pl_rett_B(m_ip)
                Dim lato4 As Double = PL1_pl_rett_A(m_ip)
                ' ferri FONDAZIONE
                DisegniFerri.DisegnaArmaturaInfRett(d, m_ip, 0, 0, m_tpil, m_ipil, scala, True)

                If PL6_rett_tipoSup(m_ip) = tipo_ferro_sup.dritto Or PL6_rett_tipoSup(m_ip) = tipo_ferro_sup.un_piego Then
                    ' Same placement rule as the square footing, using the mean side: A = 120, B =
                    ' 80, H = 50 gives 2.5·100 + 50 = 300.
                    DisegniFerri.DisegnaArmaturaSupRett(d, m_ip, 2.5 * (0.5 * (PL1_pl_rett_A(m_ip) + PL1_pl_rett_B(m_ip))) + PL1_pl_rett_H(m_ip), 0, m_tpil, m_ipil, scala, True)
                End If
                DisegniFerri.DisegnaArmaturaSezXRett(d, m_ip, 0.5 * (PL1_pl_rett_A(m_ip) + PL1_pl_rett_B(m_ip)) + PL1_pl_rett_H(m_ip), 0, m_tpil, m_ipil, scala)
                ' The Y section uses 0.4·(A + B) where the square case uses A, so with A = 120, B
                ' = 80 and H = 50 it sits at y = −130.
                DisegniFerri.DisegnaArmaturaSezYRett(d, m_ip, 0, -0.4 * (PL1_pl_rett_A(m_ip) + PL1_pl_rett_B(m_ip)) - PL1_pl_rett_H(m_ip), m_tpil, m_ipil, scala)

                ' ferri in TABELLA
                If PL6_rett_tipoSup(m_ip) = tipo_ferro_sup.nessuno Then
                    ' With no top bars the table goes at (0.875·(A + B), 0.5·A); otherwise, below,
                    ' it goes at (0.5·(A + B), −1.5·A).
                    DisegniFerri.DisegnaArmaturaTabQuadRett(d, m_ip, m_tp, 1.75 * (0.5 * lato1), 0.5 * lato4, m_tpil, m_ipil, scala)
                ElseIf PL6_rett_tipoSup(m_ip) = tipo_ferro_sup.dritto Or PL6_rett_tipoSup(m_ip) = tipo_ferro_sup.un_piego Then
                    DisegniFerri.DisegnaArmaturaTabQuadRett(d, m_ip, m_tp, 1 * (0.5 * lato1), -0.75 * (2 * lato4), m_tpil, m_ipil, scala)
                End If
        End Select

        ' Rasterises whatever the chosen branch drew, at the size given by global parameter
        ' ParInteger(3).
        Dim img As Image = MideVan.Cad.ImmagineBitmap(d, g_dp.ParGlo(1).ParInteger(3))
        img.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        img.Dispose()

    End Sub

    ''' <summary>
    ''' Renders the report header to a JPEG lar pixels wide and a quarter as tall. Assigning lar / 4
    ''' to an Integer rounds the Double result, so lar = 800 gives a height of 200.
    ''' </summary>
    Public Sub SalvaDisegnoIntestazione(ByVal nf As String, ByVal lar As Integer)

        Dim alt As Integer = lar / 4
        Dim bmp As New Bitmap(lar, alt)
        Dim g As Graphics = Graphics.FromImage(bmp)
        g.Clear(Color.White)
        ' Converts the bitmap width from pixels to millimetres at its own DPI, so the header fills
        ' the image: 800 px at 96 dpi gives about 211.7 mm.
        DisegnaIntestazione(g, 25.4 * lar / g.DpiX)
        g.Dispose()
        bmp.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        bmp.Dispose()

    End Sub
    ''' <summary>
    ''' Lays out the header in millimetres: a 30 × 30 logo square at the origin, a field box 2 mm to
    ''' its right ending 2 mm before pag_lar, and a 10 mm strip under each. With the default 171 the
    ''' field box spans x = 32 to 169, 137 mm wide.
    ''' </summary>
    Public Sub DisegnaIntestazione(ByVal g As Graphics, Optional ByVal pag_lar As Single = 171)

        ' Changes the caller's Graphics page unit and scale for good; every rectangle and font
        ' size below relies on millimetre units.
        g.PageUnit = GraphicsUnit.Millimeter
        g.PageScale = 1

        Dim img As Image
        Dim p As Pen
        Dim fd1 As Font

        Dim logo As New RectangleF(0, 0, 30, 30)
        Dim bx As New RectangleF(logo.Right + 2, logo.Top, pag_lar - logo.Width - 4, logo.Height)
        Dim logo_calrara As New RectangleF(logo.Left, logo.Bottom + 2, logo.Width, logo.Height / 3)
        Dim logo_nox As New RectangleF(bx.Left, bx.Bottom + 2, bx.Width, bx.Height / 3)

        g.FillRectangle(Brushes.White, logo)

        ' Uses the logo file pl_filogo when it exists and falls back to the embedded logo if
        ' loading or drawing it throws, so a bad image file never stops the header.
        If IO.File.Exists(pl_filogo) Then
            Try
                img = Image.FromFile(pl_filogo)
                Disegni.DisegnaImmagineCentrata(g, img, logo)
                img.Dispose()
            Catch ex As Exception
                img = Disegni.LogoCalrara
                Disegni.DisegnaImmagineCentrata(g, img, logo)
                img.Dispose()
            End Try
        Else
            img = Disegni.LogoCalrara
            Disegni.DisegnaImmagineCentrata(g, img, logo)
            img.Dispose()
        End If

        p = New Pen(Color.Black, 0.2)
        g.DrawRectangle(p, logo.Left, logo.Top, logo.Width, logo.Height)
        p.Dispose()

        p = New Pen(Color.Black, 0.2)
        g.DrawRectangle(p, bx.Left, bx.Top, bx.Width, bx.Height)
        p.Dispose()

        ' Font height is one eighth of the 30 mm box (3.75 mm), which fits inside each of the six
        ' 5 mm field rows.
        fd1 = New Font("Arial", bx.Height / 8, FontStyle.Regular, GraphicsUnit.Millimeter)
        p = New Pen(Color.Black, 0.1)
        p.DashPattern = New Single() {0.1, 0.2}

        p.DashStyle = Drawing2D.DashStyle.Custom
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Near
        sf.LineAlignment = StringAlignment.Near
        ' LineLimit hides partial lines and EllipsisCharacter trims long values, so a long field
        ' cannot spill into the next row.
        sf.FormatFlags = StringFormatFlags.LineLimit
        sf.Trimming = StringTrimming.EllipsisCharacter

        ' Row k (0 to 5) starts at bx.Top + k·bx.Height/6, one per project field in a fixed order.
        Dim bx1 As New RectangleF(bx.Left, bx.Top, bx.Width, bx.Height / 6)
        g.DrawString("Descrizione :    " & pl_descprg, fd1, Brushes.Black, bx1, sf)
        bx1 = New RectangleF(bx.Left, bx.Top + bx.Height / 6, bx.Width, bx.Height / 6)
        g.DrawString(" Committente :  " & pl_commit, fd1, Brushes.Black, bx1, sf)
        bx1 = New RectangleF(bx.Left, bx.Top + bx.Height * 2 / 6, bx.Width, bx.Height / 6)
        g.DrawString(" Località :          " & pl_locsito, fd1, Brushes.Black, bx1, sf)
        bx1 = New RectangleF(bx.Left, bx.Top + bx.Height * 3 / 6, bx.Width, bx.Height / 6)
        g.DrawString(" Progettista :     " & pl_proget, fd1, Brushes.Black, bx1, sf)
        bx1 = New RectangleF(bx.Left, bx.Top + bx.Height * 4 / 6, bx.Width, bx.Height / 6)
        g.DrawString(" Direttl Lavori :  " & pl_dirlav, fd1, Brushes.Black, bx1, sf)
        bx1 = New RectangleF(bx.Left, bx.Top + bx.Height * 5 / 6, bx.Width, bx.Height / 6)
        g.DrawString(" Impresa :          " & pl_impresa, fd1, Brushes.Black, bx1, sf)

        fd1.Dispose()
        p.Dispose()

        p = New Pen(Color.Black, 0.2)
        ' Draws the small embedded logo into the 10 mm strip under the main logo, then frames it.
        img = LogoCalraraPiccolo()
        Disegni.DisegnaImmagineCentrata(g, img, logo_calrara)
        img.Dispose()
        p.Dispose()

        p = New Pen(Color.Black, 0.2)
        g.DrawRectangle(p, logo_calrara.Left, logo_calrara.Top, logo_calrara.Width, logo_calrara.Height)
        p.Dispose()

        p = New Pen(Color.Black, 0.2)
        g.DrawRectangle(p, logo_nox.Left, logo_nox.Top, logo_nox.Width, logo_nox.Height)
        p.Dispose()

        ' The two-line credit text uses a font one third of the 10 mm strip height so both lines
        ' fit, reusing the same trimming StringFormat.
        fd1 = New Font("Times new roman", logo_nox.Height / 3, FontStyle.Regular, GraphicsUnit.Millimeter)
        g.DrawString(" Software: IS Plinti" & vbCrLf & " di Studio Alfa e Beta Software srl, Via Esempio 1, 00000 Città - 000 0000000 - www.esempio.example", fd1, Brushes.DarkGreen, logo_nox, sf)
        fd1.Dispose()

    End Sub

    ''' <summary>
    ''' Loads an embedded JPEG by its manifest name, which is the root namespace followed by the
    ''' file name. The stream is left open because an Image made by FromStream needs its stream for
    ''' its whole lifetime; the caller disposes the image.
    ''' </summary>
    Public Function LogoCalraraPiccolo() As Image
        Dim appunto As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim risorsa As String = "CalreNo.LogoMideVan3.jpg"
        Dim stream As IO.Stream = appunto.GetManifestResourceStream(risorsa)
        Return Image.FromStream(stream, True)
    End Function

    ''' <summary>
    ''' Fills the cmp_ fields. When tutti is True it sums every footing except those of type
    ''' nessuno; when False it handles only footing ipm and leaves after one pass. Locals start at
    ''' zero and each pass stores the running totals, so the fields end up holding totals. With
    ''' PL1_n_plinti = 0 the loop never runs and the fields keep their old values.
    ''' </summary>
    Public Sub CalcolaComputo(ByVal ipm As Integer, ByVal tutti As Boolean)

        Dim ipl As Integer
        Dim ip As Integer
        Dim tpl As tipo_plinto

        Dim spe, lpla, lplb, vlu, vlu_mgr As Double

        Dim v_pl, v_mgr, v_tot As Double                        ' mc
        Dim pes_pl, pes_mgr, pes_tot As Double                  ' daN
        Dim pes_pl_acc, pes_mgr_acc, pes_tot_acc As Double      ' daN
        Dim peso_progr As Double                                ' daN

        Dim cls_pl, cls_mgr, acc_tot As Double
        Dim cls_pl_v, cls_mgr_v, cls_tot_v As Double
        Dim acc_pl_v As Double


        ' Unit costs: concrete per mc for the footing and for the lean layer, steel per daN,
        ' matching the footnote that Cap_Computo writes.
        cls_pl = pl1_cmp_cuCls
        cls_mgr = pl1_cmp_cuClsMgr
        acc_tot = pl1_cmp_cuAcc


        For ipl = 0 To PL1_n_plinti - 1
            ' In single mode the loop variable is overwritten on the first pass, so the loop
            ' bounds only serve to enter the body once.
            If Not tutti Then
                ipl = ipm
            End If

            ip = PL1_puntat_plinto(ipl)
            tpl = PL1_tipo_plinto(ipl)

            ' A single footing of type nessuno zeroes every output so the report shows zeros, not
            ' the previous result.
            If tpl = tipo_plinto.nessuno Then
                If tutti Then
                    Continue For
                Else
                    cmp_v_pl = 0
                    cmp_p_pl = 0
                    cmp_v_mgr = 0
                    cmp_p_mgr = 0
                    cmp_v_tot = 0
                    cmp_p_tot = 0
                    cmp_p_acc_pl = 0
                    cmp_p_acc_mgr = 0
                    cmp_p_acc_tot = 0
                    cmp_c_cls_tot = 0
                    cmp_c_clsmgr_tot = 0
                    cmp_c_acc_tot = 0
                    cmp_c_tot = 0

                    Exit For
                End If
            End If

            ' Calcolo dei VOLUMI

            VerificheStrGeo.CalcoloVolumeQuadRett(ip, tpl, spe, lpla, lplb, vlu)

            ' Footing weight comes from PesoPlinto, separately from the volume computed above.
            pes_pl = pes_pl + PesoPlinto(ipl, True, -1, tipo_plinto.nessuno, 0)

            ' Dividing by 1,000,000 turns cm³ into mc: spe = 2,000,000 adds 2 mc.
            v_pl = v_pl + spe / 1000000

            '-------
            peso_progr = 0
            ' peso_progr was reset just above, so a footing with a real lean layer adds no bar
            ' weight to the lean totals.
            Select Case tpl
                Case tipo_plinto.quadrato
                    ' Lean layer widened by larm on every side: 200 × 200 footing, larm = 10,
                    ' spessM = 10 gives 220 × 220 × 10 = 484,000 cm³, which is 0.484 mc.
                    If PL1_pl_quad_magr(ip) Then
                        Dim spessM, larm As Double

                        larm = PL1_pl_quad_magr_largh(ip)
                        spessM = PL1_pl_quad_magr_spess(ip)

                        vlu_mgr = (lpla + (2 * larm)) * (lplb + (2 * larm)) * spessM

                    Else    ' in esecuzione simulata

                        ' volume magrone
                        Dim volBordo As Double
                        Dim voltond, areatond As Double

                        ' nX bars of length lplb − 10 + 2·larg plus nY of length lpla − 10 +
                        ' 2·larg. With 200 × 200, larg = 10 and nX = nY = 5, that is 10 × 210 =
                        ' 2100.
                        volBordo = (lplb - 10 + (2 * PL1_pl_quad_magrS_largh(ip))) * PL1_pl_quad_magrS_nX(ip) +
                                   (lpla - 10 + (2 * PL1_pl_quad_magrS_largh(ip))) * PL1_pl_quad_magrS_nY(ip)
                        ' Bar cross-section πφ²/4; φ = 1.2 gives 1.131, so the example above
                        ' reaches 2375 cm³ and 2375 × 0.00785 ≈ 18.6 daN.
                        areatond = (PL1_pl_quad_magrS_phi(ip) * PL1_pl_quad_magrS_phi(ip)) * Math.PI / 4
                        voltond = volBordo * areatond
                        peso_progr = voltond * 0.00785    ' daN (1 cmc --> 7,8 kg)

                        ' Volume formula as in the branch above, but with the magrS width and
                        ' thickness.
                        vlu_mgr = (lpla + (2 * PL1_pl_quad_magrS_largh(ip))) * (lplb + (2 * PL1_pl_quad_magrS_largh(ip))) * PL1_pl_quad_magrS_spess(ip)
                    End If

                Case tipo_plinto.rettangolare

                    ' Mirrors the quadrato branch, reading the rett arrays.
                    If PL1_pl_rett_magr(ip) Then
                        Dim spessM, larm As Double

                        larm = PL1_pl_rett_magr_largh(ip)
                        spessM = PL1_pl_rett_magr_spess(ip)

                        vlu_mgr = (lpla + (2 * larm)) * (lplb + (2 * larm)) * spessM
                    Else    ' in esecuzione simulata

                        ' volume magrone
                        Dim volBordo As Double
                        Dim voltond, areatond As Double

                        volBordo = (lplb - 10 + (2 * PL1_pl_rett_magrS_largh(ip))) * PL1_pl_rett_magrS_nX(ip) +
                                   (lpla - 10 + (2 * PL1_pl_rett_magrS_largh(ip))) * PL1_pl_rett_magrS_nY(ip)
                        areatond = (PL1_pl_rett_magrS_phi(ip) * PL1_pl_rett_magrS_phi(ip)) * Math.PI / 4
                        voltond = volBordo * areatond
                        peso_progr = voltond * 0.00785    ' daN (1 cmc --> 7,8 kg)

                        vlu_mgr = (lpla + (2 * PL1_pl_rett_magrS_largh(ip))) * (lplb + (2 * PL1_pl_rett_magrS_largh(ip))) * PL1_pl_rett_magrS_spess(ip)
                    End If
            End Select

            ' Lean weight comes from PesoMagrone, whichever branch computed the volume.
            pes_mgr = pes_mgr + PesoMagrone(ipl, True, 0)

            ' v_tot and pes_tot are rebuilt from the running sums each pass, not added to, so they
            ' stay equal to footing plus lean.
            v_mgr = v_mgr + vlu_mgr / 1000000
            v_tot = v_pl + v_mgr

            pes_tot = pes_pl + pes_mgr


            '-------
            pes_pl_acc = pes_pl_acc + PesoFerri(tpl, ip)
            ' Lean bar weight adds peso_progr, which stays zero unless the simulated-lean branch
            ' ran.
            pes_mgr_acc = pes_mgr_acc + peso_progr
            pes_tot_acc = pes_pl_acc + pes_mgr_acc


            ' Costo

            cls_pl_v = v_pl * cls_pl
            ' Steel cost prices every bar, footing and lean, by weight: 100 daN at a unit cost of
            ' 2 gives 200.
            cls_mgr_v = v_mgr * cls_mgr
            acc_pl_v = pes_tot_acc * acc_tot

            cls_tot_v = cls_pl_v + cls_mgr_v + acc_pl_v


            ' Rounding to two decimals applies only to the stored results; the running sums stay
            ' unrounded, so rounding errors do not build up across footings.
            cmp_v_pl = Math.Round(v_pl, 2)
            cmp_p_pl = Math.Round(pes_pl, 2)
            cmp_v_mgr = Math.Round(v_mgr, 2)
            cmp_p_mgr = Math.Round(pes_mgr, 2)
            cmp_v_tot = Math.Round(v_tot, 2)
            cmp_p_tot = Math.Round(pes_tot, 2)

            cmp_p_acc_pl = Math.Round(pes_pl_acc, 2)
            cmp_p_acc_mgr = Math.Round(pes_mgr_acc, 2)
            cmp_p_acc_tot = Math.Round(pes_tot_acc, 2)

            cmp_c_cls_tot = Math.Round(cls_pl_v, 2)
            cmp_c_clsmgr_tot = Math.Round(cls_mgr_v, 2)
            cmp_c_acc_tot = Math.Round(acc_pl_v, 2)
            cmp_c_tot = Math.Round(cls_tot_v, 2)


            '//////////////////////////////////////////////////

            If Not tutti Then
                ' Single mode stops after the one footing it set at the top.
                Exit For
            End If

        Next

    End Sub

    ''' <summary>
    ''' Returns the unrounded weight of the footing's bars, which CalcolaComputo adds up before
    ''' rounding the totals.
    ''' </summary>
    Public Function PesoFerri(ByVal tpl As tipo_plinto, ByVal indPl As Integer) As Double

        Dim ind_ferro As Integer

        Dim ris As String = ""

        Dim pes As Double = 0
        ' Scans every bar index and adds the weight of those that FerroInTipoPlinto assigns to
        ' this footing type and index; with no matching bar it returns 0.
        For ind_ferro = 0 To PL8_fer_num - 1
            If Ferri.FerroInTipoPlinto(ind_ferro, tpl, indPl) Then
                Dim dati_ferro As New DispoFerri(ind_ferro, tpl, indPl)
                pes = pes + dati_ferro.PesoFerri
            End If
        Next

        Return pes

    End Function

    ''' <summary>
    ''' Writes the quantity and cost chapter: a bold title, then a four-row table of six columns.
    ''' Three captions each span two cells by hiding the border between them, over a cls and acciaio
    ''' pair. It only reads the cmp_ fields, so CalcolaComputo must have run first.
    ''' </summary>
    Public Sub Cap_Computo(ByVal rl As MideVan.RelRelazione)
        Dim a As New MideVan.RelStileTes
        a.CarAltezza = 8
        Dim ad As New MideVan.RelStileTes
        ad.CarAltezza = 8
        ad.Grassetto = True
        ad.Corsivo = True
        Dim um As MideVan.UMisConvenzioni
        um = MideVan.UMisConvenzioni.Predefinito
        Dim f As New MideVan.RelStileTes
        Dim fg As New MideVan.RelStileTes
        fg.Grassetto = True
        Dim fc As New MideVan.RelStileTes
        fc.Corsivo = True
        Dim ft As New MideVan.RelStileTes
        ft.Corsivo = True
        Dim ot As MideVan.UMis.OpzTesto
        ot = MideVan.UMis.OpzTesto.Predefinito
        ''''''
        '''''''''
        '''       COMPUTO METRICO
        '''''''''
        ''''''
        Dim par As New MideVan.RelEParagrafo(rl)
        ' A paragraph holding a single space acts as vertical spacing before the title and again
        ' before the table.
        par.Inserisci(" ")
        par = New MideVan.RelEParagrafo(rl)
        Dim t As New MideVan.RelTesto(" Computo metrico Calcestruzzo e Acciaio : ")
        t.StileCrea()
        t.Stile.Grassetto = True
        par.Inserisci(t)

        par = New MideVan.RelEParagrafo(rl)
        par.Inserisci(" ")

        Dim tb As New MideVan.RelETabella(rl)
        Dim tbr As New MideVan.RelTabRiga(tb)
        Dim tc As New MideVan.RelTabCella(tbr)
        ' Captions switch between singular and plural only when there is exactly one footing.
        If PL1_n_plinti = 1 Then
            tc.Inserisci("Plinto", fg)
        Else
            tc.Inserisci("Plinti", fg)

        End If
        tc.StileCrea()
        ' Clearing the left cell's right border and the next cell's left border makes each caption
        ' pair read as one merged heading.
        tc.Stile.RigaDes = False
        tc.Stile.SfoColore = Color.LightGray
        tc = New MideVan.RelTabCella(tbr)
        tc.Inserisci(" ", fg)
        tc.StileCrea()
        tc.Stile.RigaSin = False
        tc.Stile.SfoColore = Color.LightGray


        tc = New MideVan.RelTabCella(tbr)
        If PL1_n_plinti = 1 Then
            tc.Inserisci("Magrone", fg)
        Else
            tc.Inserisci("Magroni", fg)
        End If

        tc.StileCrea()
        tc.Stile.RigaDes = False
        tc.Stile.SfoColore = Color.LightGray
        tc = New MideVan.RelTabCella(tbr)
        tc.Inserisci(" ", fg)
        tc.StileCrea()
        tc.Stile.RigaSin = False
        tc.Stile.SfoColore = Color.LightGray

        tc = New MideVan.RelTabCella(tbr)
        tc.Inserisci("Totale", fg)
        tc.StileCrea()
        tc.Stile.RigaDes = False
        tc.Stile.SfoColore = Color.LightGray
        tc = New MideVan.RelTabCella(tbr)
        tc.Inserisci(" ", fg)
        tc.StileCrea()
        tc.Stile.RigaSin = False
        tc.Stile.SfoColore = Color.LightGray


        tbr = New MideVan.RelTabRiga(tb)
        tc = New MideVan.RelTabCella(tbr)

        tc.Inserisci("cls", fg)
        tc.StileCrea()
        tc.Stile.SfoColore = Color.LightGray
        tc = New MideVan.RelTabCella(tbr)


        tc.Inserisci("acciaio", fg)
        tc.StileCrea()
        tc.Stile.SfoColore = Color.LightGray

        tc = New MideVan.RelTabCella(tbr)
        tc.Inserisci("cls", fg)

        tc.StileCrea()
        tc.Stile.SfoColore = Color.LightGray
        tc = New MideVan.RelTabCella(tbr)
        tc.Inserisci("acciaio", fg)

        tc.StileCrea()
        tc.Stile.SfoColore = Color.LightGray

        tc = New MideVan.RelTabCella(tbr)
        tc.Inserisci("cls", fg)

        tc.StileCrea()
        tc.Stile.SfoColore = Color.LightGray
        tc = New MideVan.RelTabCella(tbr)
        tc.Inserisci("acciaio", fg)


        tc.StileCrea()
        tc.Stile.SfoColore = Color.LightGray

        ' Value row: footing, lean and total columns. The total concrete cell also carries the
        ' footing and lean concrete costs, and the last cell holds total steel weight and cost.
        tbr = New MideVan.RelTabRiga(tb)
        tc = New MideVan.RelTabCella(tbr)
        tc.Inserisci("- vol. = " & cmp_v_pl.ToString() & " mc", a)
        tc.ACapo()
        tc.Inserisci("- peso = " & cmp_p_pl.ToString() & " daN", a)
        tc = New MideVan.RelTabCella(tbr)
        tc.Inserisci("- peso = " & cmp_p_acc_pl.ToString() & " daN", a)
        tc = New MideVan.RelTabCella(tbr)
        tc.Inserisci("- vol. = " & cmp_v_mgr.ToString() & " mc", a)
        tc.ACapo()
        tc.Inserisci("- peso = " & cmp_p_mgr.ToString() & " daN", a)
        tc = New MideVan.RelTabCella(tbr)
        tc.Inserisci("- peso = " & cmp_p_acc_mgr.ToString() & " daN", a)
        tc = New MideVan.RelTabCella(tbr)
        tc.Inserisci("- vol. cls. = " & cmp_v_tot.ToString() & " mc", a)
        tc.ACapo()
        tc.Inserisci("- peso cls. = " & cmp_p_tot.ToString() & " daN", a)
        tc.ACapo()
        tc.ACapo()
        If PL1_n_plinti = 1 Then
            tc.Inserisci("- costo plinto = " & cmp_c_cls_tot.ToString() & " €", a)
        Else
            tc.Inserisci("- costo plinti = " & cmp_c_cls_tot.ToString() & " €", a)
        End If

        tc.ACapo()
        tc.Inserisci("- costo magr. = " & cmp_c_clsmgr_tot.ToString() & " €", a)
        tc = New MideVan.RelTabCella(tbr)
        tc.Inserisci("- peso acc. = " & cmp_p_acc_tot.ToString() & " daN", a)
        tc.ACapo()
        tc.ACapo()
        tc.Inserisci("- costo acc. = " & cmp_c_acc_tot.ToString() & " €", a)


        ' Four borderless blank cells push the total cost label and value under the Totale pair,
        ' right- and left-aligned so they meet at the shared edge.
        tbr = New MideVan.RelTabRiga(tb)


        tc = New MideVan.RelTabCella(tbr)
        tc.Inserisci( _
                     " ", _
                     a _
                     )
        tc.StileCrea()
        tc.Stile.RigaSin = False
        tc.Stile.RigaDes = False
        tc.Stile.RigaInf = False
        tc = New MideVan.RelTabCella(tbr)
        tc.Inserisci( _
                     " ", _
                    a _
                     )

        tc.StileCrea()
        tc.Stile.RigaSin = False
        tc.Stile.RigaDes = False
        tc.Stile.RigaInf = False

        tc = New MideVan.RelTabCella(tbr)
        tc.Inserisci( _
                     " ", _
                     a _
                     )

        tc.StileCrea()
        tc.Stile.RigaSin = False
        tc.Stile.RigaDes = False
        tc.Stile.RigaInf = False
        tc = New MideVan.RelTabCella(tbr)
        tc.Inserisci( _
                     " ", _
                     a _
                     )
        tc.StileCrea()
        tc.Stile.RigaSin = False
        tc.Stile.RigaDes = False
        tc.Stile.RigaInf = False

        tc = New MideVan.RelTabCella(tbr)

        tc.Inserisci("costo Totale =", fg)

        tc.StileCrea()
        tc.Stile.RigaDes = False
        tc.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHDestra
        tc.Stile.SfoColore = Color.LightGray

        tc = New MideVan.RelTabCella(tbr)
        tc.Inserisci(cmp_c_tot.ToString() & " €", fg)

        tc.StileCrea()
        tc.Stile.RigaSin = False
        tc.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
        tc.Stile.SfoColore = Color.LightGray


        par = New MideVan.RelEParagrafo(rl)

        ' Footnote listing the unit costs read from the same pl1_cmp_ fields that CalcolaComputo
        ' uses.
        t = New MideVan.RelTesto("(costi unitari: cls plinto= " & pl1_cmp_cuCls.ToString() & " € a mc; cls magrone= " & pl1_cmp_cuClsMgr.ToString() & " € a mc; acciaio = " & pl1_cmp_cuAcc.ToString() & " € a daN)", f)

        par.Inserisci(t)


    End Sub

End Module

''' <summary>
''' Holds private Single sizes and Color values with their initial settings; being Private, they can
''' be read only inside this module.
''' </summary>
Module Personalizzazioni

    Private spetr0 As Single = 1.2
    Private spetr1 As Single = 0.6
    Private spetr2 As Single = 1.1
    Private txt0 As Single = 10
    Private txt1 As Single = 8
    Private txt2 As Single = 10
    Private txt3 As Single = 4
    Private txt4 As Single = 15
    Private spetr3 As Single = 1
    Private spetr4 As Single = 0.6
    Private spetr5 As Single = 0.6
    Private spetr6 As Single = 0.6
    Private spetr7 As Single = 0.6
    Private spetr8 As Single = 1
    Private spetr9 As Single = 1.1
    Private spetr10 As Single = 0.5
    Private col0 As Color = Color.Blue
    Private col1 As Color = Color.Black
    Private col2 As Color = Color.DarkViolet
    Private col3 As Color = Color.Blue
    Private col4 As Color = Color.WhiteSmoke
    Private col5 As Color = Color.Fuchsia
    Private col6 As Color = Color.Black
    Private col7 As Color = Color.Blue
    Private col8 As Color = Color.Cyan
    Private col9 As Color = Color.Orange
    Private col10 As Color = Color.Red
    Private txt5 As Single = 8
    Private txt6 As Single = 10
    Private txt7 As Single = 12
    Private dist1 As Single = 15
    Private dist2 As Single = 5
    Private dimens1 As Single = 8
    Private col11 As Color = Color.Fuchsia
    Private col12 As Color = Color.Blue
    Private col13 As Color = Color.WhiteSmoke

End Module
