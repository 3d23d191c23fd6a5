Imports MideVan

'-----------------------------------------------------------
' Dialoghi delle superfici, del calcolo e dei risultati
'-----------------------------------------------------------

''' <summary>
''' Superfici di scivolamento da generare, strisce, metodi e azioni attive. Conferma (OK) genera
''' le superfici; Disegna (Yes) avvia il disegno del segmento tangente o della superficie generica.
''' </summary>
Public Class AnalisiGenerali
    Inherits FrmDati
    ''' <summary>
    ''' Each field is filled from its gp_ global and writes the edited value back through its
    ''' lambda. Conferma (OK) and Disegna (Yes) also set gp_insnpu, which tells the caller which of
    ''' the two paths was chosen.
    ''' </summary>
    Public Sub New()
        Text = "Superfici di scivolamento e metodi"
        ' The chosen value is cast straight to SuperficiRottura, so the order of the labels must
        ' follow the enum's values. The same holds for SuperficiCircolari on the next line and
        ' RaggioRotondo further down.
        Scelta("Forma delle superfici", New String() {"Circolari", "Generiche"}, gp_suprot, Sub(v) gp_suprot = CType(v, SuperficiRottura))
        Scelta("Superfici circolari", New String() {"Maglia di centri", "Maglia di centri entro i limiti x1, x2", "Tangenti al segmento", _
               "Sopra il segmento", "Passanti per il punto 1", "Passanti per i punti 1 e 2"}, gp_supcir, Sub(v) gp_supcir = CType(v, SuperficiCircolari))
        ' Clamps the strip count to the range 2 to MAXSTI. For example, 1 becomes 2, and any value
        ' above MAXSTI becomes MAXSTI.
        Intero("Numero di strisce", gp_nstrisce, Sub(v) gp_nstrisce = Math.Max(2, Math.Min(MAXSTI, v)))
        Numero("Maglia: origine x [m]", gp_xorigi, Sub(v) gp_xorigi = v)
        Numero("Maglia: origine y [m]", gp_yorigi, Sub(v) gp_yorigi = v)
        Numero("Maglia: passo x [m]", gp_xpasso, Sub(v) gp_xpasso = v)
        Numero("Maglia: passo y [m]", gp_ypasso, Sub(v) gp_ypasso = v)
        Intero("Maglia: passi in x", gp_xnum, Sub(v) gp_xnum = v)
        Intero("Maglia: passi in y", gp_ynum, Sub(v) gp_ynum = v)
        Numero("Maglia: rotazione [°]", gp_rotcent, Sub(v) gp_rotcent = v)
        Scelta("Raggi per centro", New String() {"Uno", "Con incrementi"}, gp_tiprag, Sub(v) gp_tiprag = CType(v, RaggioRotondo))
        Numero("Raggio iniziale [m]", gp_raggio, Sub(v) gp_raggio = v)
        Numero("Incremento del raggio [m]", gp_raginc, Sub(v) gp_raginc = v)
        ' Only an upper limit is applied here. Values above MAXSUP become MAXSUP, and smaller
        ' values are stored as entered.
        Intero("Numero di incrementi", gp_ragninc, Sub(v) gp_ragninc = Math.Min(v, MAXSUP))
        Numero("Punto 1 / limite x1: x [m]", gp_x1punt, Sub(v) gp_x1punt = v)
        Numero("Punto 1: y [m]", gp_y1punt, Sub(v) gp_y1punt = v)
        Numero("Punto 2 / limite x2: x [m]", gp_x2punt, Sub(v) gp_x2punt = v)
        Numero("Punto 2: y [m]", gp_y2punt, Sub(v) gp_y2punt = v)
        Nota("Superficie generica (per punti, da sinistra a destra):")
        Dim righe As New List(Of Double())
        ' The table is pre-filled from column 0 of gp_xspunto and gp_yspunto, with one row per
        ' point counted in gp_numpunt(0).
        For i As Integer = 0 To gp_numpunt(0) - 1
            righe.Add(New Double() {gp_xspunto(i, 0), gp_yspunto(i, 0)})
        Next
        Tabella(New String() {"x [m]", "y [m]"}, righe, Sub(r)
                                                            ' At most MAXPSG + 1 rows are kept, filling indices
                                                            ' 0 to MAXPSG; extra rows are dropped. An empty
                                                            ' table sets gp_numpunt(0) to 0.
                                                            gp_numpunt(0) = Math.Min(r.Count, MAXPSG + 1)
                                                            For i As Integer = 0 To gp_numpunt(0) - 1
                                                                gp_xspunto(i, 0) = r(i)(0) : gp_yspunto(i, 0) = r(i)(1)
                                                            Next
                                                        End Sub)
        Nota("Metodi:")
        Spunta("Fellenius", gp_fellen, Sub(v) gp_fellen = v)
        Spunta("Bishop", gp_bishop, Sub(v) gp_bishop = v)
        Spunta("Janbu semplificato", gp_janbus, Sub(v) gp_janbus = v)
        Spunta("Janbu completo", gp_janbuc, Sub(v) gp_janbuc = v)
        Spunta("Morgenstern-Price", gp_morpri, Sub(v) gp_morpri = v)
        Spunta("Spencer", gp_spence, Sub(v) gp_spence = v)
        Spunta("Sarma", gp_sarma, Sub(v) gp_sarma = v)
        Nota("Azioni attive nei calcoli:")
        Spunta("Carichi", gp_attcar, Sub(v) gp_attcar = v)
        Spunta("Falda", gp_attfal, Sub(v) gp_attfal = v)
        Spunta("Interventi", gp_attint, Sub(v) gp_attint = v)
        Spunta("Gradonature", gp_attgra, Sub(v) gp_attgra = v)
        Spunta("Rinterri", gp_attrin, Sub(v) gp_attrin = v)
        Pulsante("Annulla", DialogResult.Cancel, False)
        ' Yes leaves the dialog in drawing mode (disegno) so the caller can start drawing the
        ' tangent segment or generic surface. OK sets inscoord, meaning the values entered here
        ' are used as they stand.
        Pulsante("Disegna segmento o superficie", DialogResult.Yes, True, Sub() gp_insnpu = InserimStrati.disegno)
        AcceptButton = Pulsante("Conferma", DialogResult.OK, True, Sub() gp_insnpu = InserimStrati.inscoord)
        ' più alta dello schermo: i campi scorrono, i pulsanti restano in basso
        m_tab.MaximumSize = New Size(0, Screen.PrimaryScreen.WorkingArea.Height * 3 \ 4)
        m_tab.AutoScroll = True
    End Sub
End Class

''' <summary>Traslazioni della superficie generica disegnata, che danno le altre superfici.</summary>
Public Class SuperficieGen
    Inherits FrmDati
    Public Sub New()
        Text = "Superfici generiche"
        ' Caps the number of translations at MAXSUP - 1. Only an upper limit is applied.
        Intero("Numero di traslazioni", gp_ntrasl, Sub(v) gp_ntrasl = Math.Min(v, MAXSUP - 1))
        Numero("Traslazione x [m]", gp_dxtras, Sub(v) gp_dxtras = v)
        Numero("Traslazione y [m]", gp_dytras, Sub(v) gp_dytras = v)
        PulsantiConferma()
    End Sub
End Class

''' <summary>
''' Esegue il calcolo di tutte le superfici appena si apre: OK quando almeno un fattore è
''' calcolato, No altrimenti.
''' </summary>
Public Class Elabora
    Inherits FrmDati
    ''' <summary>
    ''' The bar's range is 0 to 100, matching the percentage clamped in OnShown.
    ''' </summary>
    Private m_bar As New ProgressBar With {.Width = 320, .Minimum = 0, .Maximum = 100}

    Public Sub New()
        Text = "Elaborazione"
        Nota("Calcolo dei fattori di sicurezza in corso...")
        ' m_tab is used as a table layout. The bar goes into a new row at index RowCount and spans
        ' both columns, then RowCount is raised so later controls land below it. Other dialogs in
        ' this document repeat the same pattern.
        m_tab.Controls.Add(m_bar, 0, m_tab.RowCount)
        m_tab.SetColumnSpan(m_bar, 2)
        m_tab.RowCount += 1
    End Sub

    ''' <summary>
    ''' The calculation runs here, on the UI thread, once the form is visible. The first DoEvents
    ''' lets the window paint before the long call. In the progress callback, p is clamped because
    ''' ProgressBar.Value throws outside Minimum..Maximum, and DoEvents keeps the bar repainting.
    ''' Setting DialogResult at the end closes the modal form: OK when EseguiCalcolo returns True,
    ''' No otherwise.
    ''' </summary>
    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        Application.DoEvents()
        Dim ok As Boolean = EseguiCalcolo(Sub(p)
                                              m_bar.Value = Math.Max(0, Math.Min(100, p))
                                              Application.DoEvents()
                                          End Sub)
        DialogResult = If(ok, DialogResult.OK, DialogResult.No)
    End Sub
End Class

''' <summary>Testo del riassunto del calcolo.</summary>
Public Module ModuloRiassunto
    ''' <summary>
    ''' Builds the summary line by line: the code, the minimum Fs and the surface count, then the
    ''' two lines of active actions and a blank line. After that comes one line per chosen method
    ''' with its minimum Fs and where that minimum lies.
    ''' </summary>
    Public Function TestoRiassunto() As String
        Dim sb As New System.Text.StringBuilder
        ' gp_norma is used directly as an index, so this list must keep the same order as the
        ' choice in the Normativa dialog.
        Dim nor() As String = {"Nessuna", "D.M. 1988 + D.M. 1996", "Eurocodice 7 + Ordinanza 3274", "Nuove Norme Tecniche 2008"}
        sb.AppendLine("Normativa: " & nor(gp_norma) & String.Format(" (Fs minimo {0:N2})", FsMinimoNorma()))
        If gp_suprot = SuperficiRottura.circolare Then
            sb.AppendLine(String.Format("Superfici circolari: {0} da {1} centri", gp_nsuptot, gp_ncentri))
        Else
            sb.AppendLine(String.Format("Superfici generiche: {0}", gp_nsuper))
        End If
        Dim t1, t2 As String
        ' Both strings start empty so AppendLine receives text even if TestoAttiviNeiCalcoli
        ' leaves one of them unassigned.
        t1 = "" : t2 = ""
        TestoAttiviNeiCalcoli(t1, t2)
        sb.AppendLine(t1)
        sb.AppendLine(t2)
        sb.AppendLine()
        For Each m As MetodiStrisce In MetodiScelti()
            Dim isup, icen As Integer
            ' MinimoMetodo returns the method's minimum Fs and fills isup and icen, which locate
            ' that surface. A result at or above FS_NONCALCOLATO is treated as "not calculated".
            Dim fs As Double = MinimoMetodo(m, isup, icen)
            If fs >= FS_NONCALCOLATO Then
                sb.AppendLine(NomeMetodo(m) & ": non calcolato")
            ElseIf gp_suprot = SuperficiRottura.circolare Then
                ' For circular surfaces, the critical surface is described by its centre
                ' coordinates and by the radius stored at gp_ragsup(isup, icen).
                sb.AppendLine(String.Format("{0}: Fs = {1:N3}, centro ({2:N2}; {3:N2}), raggio {4:N2} m", NomeMetodo(m), fs, gp_xcentro(icen), gp_ycentro(icen), gp_ragsup(isup, icen)))
            Else
                ' Generic surfaces are numbered from 1 for the reader, so index 0 prints as
                ' surface 1.
                sb.AppendLine(String.Format("{0}: Fs = {1:N3}, superficie {2}", NomeMetodo(m), fs, isup + 1))
            End If
        Next
        Return sb.ToString()
    End Function
End Module

''' <summary>Riassunto del calcolo.</summary>
Public Class Riassunto
    Inherits FrmDati
    Public Sub New()
        Text = "Riassunto del calcolo"
        ' The multiline TextBox needs CR LF pairs. First every LF becomes CR LF, then doubled CRs
        ' collapse. For example, AppendLine's "A\r\n" becomes "A\r\r\n" after the first Replace
        ' and "A\r\n" again after the second, while a bare "\n" ends up as "\r\n".
        Dim tb As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Width = 560, .Height = 260, .Text = TestoRiassunto().Replace(vbLf, vbCrLf).Replace(vbCr & vbCr, vbCr)}
        m_tab.Controls.Add(tb, 0, 0)
        m_tab.SetColumnSpan(tb, 2)
        ' The text box is the only content, in row 0, so the layout is reduced to that single row.
        m_tab.RowCount = 1
        AcceptButton = Pulsante("Chiudi", DialogResult.OK, False)
    End Sub
End Class

''' <summary>Parti della relazione di calcolo.</summary>
Public Class Relazione
    Inherits FrmDati
    Public Sub New()
        Text = "Relazione di calcolo"
        Spunta("Immagini", rel_immagini, Sub(v) rel_immagini = v)
        Spunta("Interventi", rel_interventi, Sub(v) rel_interventi = v)
        Spunta("Strisce della superficie critica", rel_strisce, Sub(v) rel_strisce = v)
        PulsantiConferma()
    End Sub
End Class

''' <summary>Filtro delle superfici mostrate secondo il fattore di sicurezza.</summary>
Public Class FiltroSup
    Inherits FrmDati
    Public Sub New()
        Text = "Filtro superfici"
        ' Both bounds are stored as entered, with no clamping.
        Numero("Fs minimo mostrato", gp_filmin, Sub(v) gp_filmin = v)
        Numero("Fs massimo mostrato", gp_filmax, Sub(v) gp_filmax = v)
        PulsantiConferma()
    End Sub
End Class

''' <summary>Opzioni del disegno: testi, colori e spessori dei risultati.</summary>
Public Class OpzioniVisualizzazione
    Inherits FrmDati
    Public Minicad As CtrMiniCad
    Public Sub New()
        Text = "Opzioni di disegno"
        Spunta("Altezza dei testi automatica", gp_hcoor_aut, Sub(v) gp_hcoor_aut = v)
        Numero("Altezza dei testi [cm]", gp_hcoord, Sub(v) gp_hcoord = v)
        Spunta("Strisce come poligoni", gp_polig, Sub(v) gp_polig = v)
        Colore("Superficie critica, Fs insufficiente", gp_col_scritic, Sub(v) gp_col_scritic = v)
        Colore("Superficie critica, Fs sufficiente", gp_col_scritik, Sub(v) gp_col_scritik = v)
        Colore("Strisce", gp_col_strisce, Sub(v) gp_col_strisce = v)
        Colore("Superfici", gp_col_superfi, Sub(v) gp_col_superfi = v)
        ' The three thickness values are stored as Single, so the Double from the field is
        ' converted with CSng.
        Numero("Spessore della superficie critica [mm]", gp_spe_scritic, Sub(v) gp_spe_scritic = CSng(v))
        Numero("Spessore delle strisce [mm]", gp_spe_strisce, Sub(v) gp_spe_strisce = CSng(v))
        Numero("Spessore delle superfici [mm]", gp_spe_superfi, Sub(v) gp_spe_superfi = CSng(v))
        PulsantiConferma()
    End Sub
End Class

''' <summary>
''' Strisce di una superficie: centro e superficie (preimpostati sulla critica del metodo
''' mostrato), disegnati sul disegno principale con il loro fattore.
''' </summary>
Public Class VisualizzaStrisce
    Inherits FrmDati
    ''' <summary>
    ''' Set by the caller. When it is Nothing, Visualizza still computes and shows Fs but draws
    ''' nothing.
    ''' </summary>
    Public Minicad As CtrMiniCad
    Private m_cen, m_sup As TextBox
    Private m_fs As Label

    ''' <summary>
    ''' Fields show one-based numbers and their setters convert back to zero-based indices. By
    ''' default the centre and surface are the critical ones for gp_metodo, but an earlier selection
    ''' (gp_selez) takes precedence. The centre is clamped to the range 0 to gp_ncentri - 1; for
    ''' example, typing 3 with two centres stores 1. The surface is only kept at or above 0; its
    ''' upper bound is checked in Visualizza.
    ''' </summary>
    Public Sub New()
        Text = "Visualizza strisce"
        Dim isup, icen As Integer
        MinimoMetodo(gp_metodo, isup, icen)
        If gp_selez Then isup = gp_supsel : icen = gp_censel
        ' The centre field exists only for circular surfaces; otherwise m_cen stays Nothing.
        If gp_suprot = SuperficiRottura.circolare Then m_cen = Intero("Centro", icen + 1, Sub(v) gp_censel = Math.Max(0, Math.Min(gp_ncentri - 1, v - 1)))
        m_sup = Intero("Superficie", isup + 1, Sub(v) gp_supsel = Math.Max(0, v - 1))
        m_fs = Nota("")
        Pulsante("Chiudi", DialogResult.OK, False)
        ' DialogResult.None keeps the form open, so Visualizza can be run repeatedly with
        ' different indices.
        AcceptButton = Pulsante("Visualizza", DialogResult.None, True, AddressOf Visualizza)
    End Sub

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        ' When Conferma() returns True, the preselected surface is drawn as soon as the form
        ' appears, without the user pressing Visualizza.
        If Conferma() Then Visualizza()
    End Sub

    ''' <summary>
    ''' First checks that the surface index exists; if not, the label gives the count and nothing is
    ''' computed or drawn. Otherwise it recomputes the strips of the chosen surface, records that a
    ''' selection exists, and shows its Fs. If a drawing control is present, it then redraws the
    ''' surface and strips.
    ''' </summary>
    Private Sub Visualizza()
        If gp_suprot = SuperficiRottura.circolare Then
            ' The centre is clamped again because gp_censel may come from an earlier state, not
            ' only from this form's setter.
            gp_censel = Math.Max(0, Math.Min(gp_ncentri - 1, gp_censel))
            If gp_supsel >= gp_numsup(gp_censel) Then
                m_fs.Text = "Il centro ha " & gp_numsup(gp_censel) & " superfici."
                Exit Sub
            End If
            CalcolaTutti(gp_censel, gp_supsel)
        Else
            If gp_supsel >= gp_nsuper Then
                m_fs.Text = "Le superfici sono " & gp_nsuper & "."
                Exit Sub
            End If
            CalcolaTuttiSupGen(gp_supsel)
        End If
        gp_selez = True
        ' The method's factors are indexed by (surface, centre). Generic surfaces have no centre
        ' and use column 0.
        Dim fs As Double = FattoriMetodo(gp_metodo)(gp_supsel, If(gp_suprot = SuperficiRottura.circolare, gp_censel, 0))
        ' Only values above 0 and below FS_NONCALCOLATO are shown as numbers. Zero, negative
        ' values and the sentinel all print "non calcolato".
        m_fs.Text = NomeMetodo(gp_metodo) & ": Fs = " & If(fs > 0 AndAlso fs < FS_NONCALCOLATO, fs.ToString("N3"), "non calcolato")
        If Minicad Is Nothing Then Exit Sub
        ' The flag is set before the group of drawing calls below and cleared after them.
        Minicad.CadSospendiDisegno = True
        If gp_suprot = SuperficiRottura.circolare Then
            DisegnaArco(Minicad, gp_censel, gp_supsel, gp_col_strisce)
            DisegnaCentro(Minicad, gp_censel, gp_col_strisce)
        Else
            ' For a generic surface the "Arco" layer is emptied first, so the previously shown
            ' surface is removed before the new one is drawn.
            Minicad.CadLivelli.Attiva("Arco")
            Minicad.CadSvuotaLivelloAttivo()
            DisegnaSupGen(Minicad, gp_supsel, gp_col_strisce, True)
        End If
        ' gp_polig chooses between drawing the strips' vertices as polygons and drawing the
        ' stakes; the stakes are drawn using gp_censel in both surface modes.
        If gp_polig Then DisegnaVerticiStriscia(Minicad, gp_col_strisce) Else DisegnaPaletti(Minicad, gp_censel, gp_col_strisce)
        Minicad.CadSospendiDisegno = False
    End Sub
End Class

''' <summary>Caratteristiche delle strisce della superficie scelta; la striscia scelta è evidenziata.</summary>
Public Class CarattStrisce
    Inherits FrmDati
    Public Minicad As CtrMiniCad
    ''' <summary>
    ''' The grid is read-only and selects whole rows. It is declared WithEvents so that selecting a
    ''' row can highlight that strip on the drawing.
    ''' </summary>
    Private WithEvents m_dgv As New DataGridView With {.Width = 760, .Height = 320, .ReadOnly = True, .AllowUserToAddRows = False, _
                                                       .RowHeadersVisible = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, _
                                                       .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}

    Public Sub New()
        Text = "Caratteristiche delle strisce"
        ' When gp_datast is set, the selected surface is recomputed before the strip arrays are
        ' read. The flag is then cleared, so later openings reuse the values already computed.
        If gp_datast Then
            If gp_suprot = SuperficiRottura.circolare Then CalcolaTutti(gp_censel, gp_supsel) Else CalcolaTuttiSupGen(gp_supsel)
            gp_datast = False
        End If
        For Each c As String In New String() {"Striscia", "x [m]", "b [m]", "α [°]", "W [kN/m]", "u [kPa]", "c [kPa]", "φ [°]", "N [kN/m]", "T [kN/m]"}
            m_dgv.Columns.Add(c, c)
        Next
        ' gp_numpal stakes bound gp_numpal - 1 strips, so k runs to gp_numpal - 2. The x column is
        ' the midpoint between stakes k and k + 1; for example, stakes at 2.0 and 3.0 give 2.50.
        For k As Integer = 0 To gp_numpal - 2
            m_dgv.Rows.Add(k + 1, (0.5 * (gp_xpalet(k) + gp_xpalet(k + 1))).ToString("N2"), gp_stb(k).ToString("N2"), gp_stalfa(k).ToString("N1"), _
                           gp_stpeso(k).ToString("N1"), gp_stu(k).ToString("N1"), gp_stc(k).ToString("N1"), gp_stfi(k).ToString("N1"), _
                           gp_stn(k).ToString("N1"), gp_stt(k).ToString("N1"))
        Next
        m_tab.Controls.Add(m_dgv, 0, 0)
        m_tab.SetColumnSpan(m_dgv, 2)
        m_tab.RowCount = 1
        AcceptButton = Pulsante("Chiudi", DialogResult.OK, False)
    End Sub

    ''' <summary>
    ''' Row k corresponds to strip k. gp_palsce is updated even when there is no drawing control,
    ''' and the index check keeps k + 1 within the stakes.
    ''' </summary>
    Private Sub m_dgv_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles m_dgv.SelectionChanged
        If m_dgv.CurrentRow Is Nothing Then Exit Sub
        gp_palsce = m_dgv.CurrentRow.Index
        If Minicad Is Nothing OrElse gp_palsce > gp_numpal - 2 Then Exit Sub
        Dim k As Integer = gp_palsce
        Minicad.CadSospendiDisegno = True
        ' A dedicated layer is emptied each time, so only one strip is highlighted at once.
        Minicad.CadLivelli.Attiva("StrisciaEvidenziata")
        Minicad.CadSvuotaLivelloAttivo()
        ' The outline joins the two stakes at their gp_ypalet heights and then comes back at their
        ' gp_ysupal heights in reverse order, giving a closed four-sided shape.
        Dim pol As New G2dPoligono
        pol.Aggiungi(gp_xpalet(k), gp_ypalet(k)) : pol.Aggiungi(gp_xpalet(k + 1), gp_ypalet(k + 1))
        pol.Aggiungi(gp_xpalet(k + 1), gp_ysupal(k + 1)) : pol.Aggiungi(gp_xpalet(k), gp_ysupal(k))
        Minicad.CadAggiungiPoligono(pol, "", Color.Red)
        Minicad.CadSospendiDisegno = False
    End Sub
End Class

''' <summary>Confronto dei fattori minimi dei metodi calcolati.</summary>
Public Class ConfrontaFs
    Inherits FrmDati
    Public Sub New()
        Text = "Confronto dei fattori di sicurezza"
        ' Writes one line per chosen method, showing the method's minimum Fs or "non calcolato"
        ' when it is at or above the sentinel.
        For Each m As MetodiStrisce In MetodiScelti()
            Dim f As Double = FsMinimoMetodo(m)
            Nota(NomeMetodo(m) & ": " & If(f < FS_NONCALCOLATO, f.ToString("N3"), "non calcolato"))
        Next
        ' The chart is drawn into a separate drawing at scale 1, converted to a bitmap, and shown
        ' in a PictureBox that sizes itself to the image.
        Dim cd As New CadDisegno
        cd.ImpostaScala(1, 0, 0)
        DisegnaGrafico(cd, New G2dVettore(0, 0), 50, 30)
        Dim pb As New PictureBox With {.Image = Cad.ImmagineBitmap(cd, 500), .SizeMode = PictureBoxSizeMode.AutoSize}
        m_tab.Controls.Add(pb, 0, m_tab.RowCount)
        m_tab.SetColumnSpan(pb, 2)
        m_tab.RowCount += 1
        AcceptButton = Pulsante("Chiudi", DialogResult.OK, False)
    End Sub
End Class

''' <summary>Tensioni normali efficaci e tangenziali alla base delle strisce della superficie scelta.</summary>
Public Class DiagrTensioni
    Inherits FrmDati
    ''' <summary>
    ''' The box has a fixed size; its content is painted in m_pb_Paint from the strip arrays.
    ''' </summary>
    Private WithEvents m_pb As New PictureBox With {.Width = 640, .Height = 360, .BackColor = Color.White}

    Public Sub New()
        Text = "Diagramma delle tensioni"
        ' The strips of the selected surface are computed before the first paint, so the arrays
        ' match that surface.
        If gp_suprot = SuperficiRottura.circolare Then CalcolaTutti(gp_censel, gp_supsel) Else CalcolaTuttiSupGen(gp_supsel)
        Nota("Blu: tensione normale efficace σ'; rosso: tensione tangenziale mobilitata τ [kPa], lungo x [m].")
        m_tab.Controls.Add(m_pb, 0, m_tab.RowCount)
        m_tab.SetColumnSpan(m_pb, 2)
        m_tab.RowCount += 1
        AcceptButton = Pulsante("Chiudi", DialogResult.OK, False)
    End Sub

    ''' <summary>
    ''' Plots effective normal stress (gp_stsig - gp_stu) and shear stress at each strip's midpoint.
    ''' Both share one vertical scale from -vmax to +vmax. With fewer than one strip, nothing is
    ''' drawn.
    ''' </summary>
    Private Sub m_pb_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles m_pb.Paint
        Dim n As Integer = gp_numpal - 1
        If n < 1 Then Exit Sub
        Dim x0 As Double = gp_xpalet(0), x1 As Double = gp_xpalet(n)
        ' vmax starts at 1, so the scale never divides by zero and all-zero stresses still plot on
        ' the axis.
        Dim vmax As Double = 1
        For k As Integer = 0 To n - 1
            vmax = Math.Max(vmax, Math.Max(Math.Abs(gp_stsig(k) - gp_stu(k)), Math.Abs(gp_sttau(k))))
        Next
        ' Margins are 40 px on the left and 20 px at the top. At the default 640 x 360 size, this
        ' gives a plot 580 px wide and 320 px high.
        Dim w As Single = m_pb.Width - 60, h As Single = m_pb.Height - 40
        ' Maps x0..x1 onto 40..40 + w. The divisor is held at 1e-6 or more so equal end stakes do
        ' not divide by zero.
        Dim px = Function(x As Double) CSng(40 + w * (x - x0) / Math.Max(x1 - x0, 0.000001))
        ' +vmax maps to the top (20), 0 to the middle, and -vmax to the bottom. For example, with
        ' h = 320, v = vmax gives 20, v = 0 gives 180, and v = -vmax gives 340.
        Dim py = Function(v As Double) CSng(20 + h * (1 - v / vmax) / 2)
        Dim g As Graphics = e.Graphics
        g.DrawLine(Pens.Black, 40, py(0), 40 + w, py(0))
        g.DrawString(vmax.ToString("N0"), Font, Brushes.Black, 2, py(vmax) - 6)
        g.DrawString((-vmax).ToString("N0"), Font, Brushes.Black, 2, py(-vmax) - 6)
        ' Each segment joins the midpoints of strips k and k + 1, so n strips give n - 1 segments.
        ' A single strip shows only the axis and labels.
        For k As Integer = 0 To n - 2
            Dim xa As Double = 0.5 * (gp_xpalet(k) + gp_xpalet(k + 1)), xb As Double = 0.5 * (gp_xpalet(k + 1) + gp_xpalet(k + 2))
            g.DrawLine(Pens.Blue, px(xa), py(gp_stsig(k) - gp_stu(k)), px(xb), py(gp_stsig(k + 1) - gp_stu(k + 1)))
            g.DrawLine(Pens.Red, px(xa), py(gp_sttau(k)), px(xb), py(gp_sttau(k + 1)))
        Next
    End Sub
End Class

''' <summary>Limiti della versione dimostrativa.</summary>
Public Class Demo
    Inherits FrmDati
    Public Sub New()
        Text = "Modalità DEMO"
        Nota("Il programma è in versione dimostrativa: si possono inserire al più due strati, non si possono inserire " & _
             "carichi, né salvare o aprire progetti o esportare disegni. La relazione di calcolo è disponibile.")
        AcceptButton = Pulsante("Chiudi", DialogResult.OK, False)
    End Sub
End Class
