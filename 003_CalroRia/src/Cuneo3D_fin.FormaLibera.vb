Partial Public Class Cuneo3D_fin
    Inherits System.Windows.Forms.Form

#Region "Forma libera"

    ''' <summary>
    ''' Forme libere dell'editor di vertici: ogni forma (cmb_ind_flib) è un insieme di contorni
    ''' (cmb_indicePolig), ogni contorno un elenco di vertici (CtrGriStringhe2), mostrati
    ''' nell'anteprima cad_flib.
    ''' </summary>
    Private m_forme As New List(Of List(Of List(Of G2dPunto)))

    ''' <summary>
    ''' Returns the contour that the two combo boxes point at, as the list stored in m_forme, so
    ''' callers that insert, remove or replace points change the form itself. A selection of -1 is
    ''' read as 0, and the contour index is clamped to the form's last contour: if cmb_indicePolig
    ''' shows index 2 while the form has two contours, contour 1 is returned.
    ''' </summary>
    Private Function ContornoAttivo() As List(Of G2dPunto)
        ' NuovaForma adds the form before it refreshes the lists. The nested ContornoAttivo call
        ' made by that refresh therefore finds one form and does not start another.
        If m_forme.Count = 0 Then NuovaForma()
        ' The form index is only raised from -1 to 0. It relies on cmb_ind_flib holding one item
        ' per entry of m_forme, as AggiornaElenchiFormaLibera builds it.
        Dim f As List(Of List(Of G2dPunto)) = m_forme(Math.Max(cmb_ind_flib.SelectedIndex, 0))
        Return f(Math.Min(Math.Max(cmb_indicePolig.SelectedIndex, 0), f.Count - 1))
    End Function

    ''' <summary>Aggiunge una forma con un contorno vuoto e la rende attiva.</summary>
    Private Sub NuovaForma()
        Dim f As New List(Of List(Of G2dPunto))
        ' A form always starts with one contour. ContornoAttivo and the list refresh index into
        ' the form's contours, and with zero contours Math.Min(..., Count - 1) would give -1.
        f.Add(New List(Of G2dPunto))
        m_forme.Add(f)
        AggiornaElenchiFormaLibera(m_forme.Count - 1, 0)
    End Sub

    ''' <summary>Riempie gli elenchi di forme e contorni selezionando ifo e ico.</summary>
    Private Sub AggiornaElenchiFormaLibera(ByVal ifo As Integer, ByVal ico As Integer)
        ' The current flag is saved and m_eventoff is set, so the SelectedIndexChanged handlers
        ' return early while the items are cleared and refilled. Restoring the saved value, not
        ' False, keeps an outer suppression in force.
        Dim ev As Boolean = m_eventoff
        m_eventoff = True
        cmb_ind_flib.Items.Clear()
        For i As Integer = 0 To m_forme.Count - 1
            cmb_ind_flib.Items.Add(String.Format("forma {0}", i + 1))
        Next i
        cmb_ind_flib.SelectedIndex = ifo
        cmb_indicePolig.Items.Clear()
        For i As Integer = 0 To m_forme(ifo).Count - 1
            cmb_indicePolig.Items.Add(String.Format("contorno {0}", i + 1))
        Next i
        ' Clamping keeps the selection inside the form. If a form with one contour is chosen while
        ' ico is 3, contour 0 is selected.
        cmb_indicePolig.SelectedIndex = Math.Min(ico, m_forme(ifo).Count - 1)
        m_eventoff = ev
        ' The grid and preview are refreshed once, after the flag is restored, whichever selection
        ' was made.
        AggiornaVerticiFormaLibera()
    End Sub

    ''' <summary>Riporta nella tabella i vertici del contorno attivo e ridisegna l'anteprima.</summary>
    Private Sub AggiornaVerticiFormaLibera()
        Dim c As List(Of G2dPunto) = ContornoAttivo()
        ' An empty contour gives a grid with zero rows, and its column headers are left unset.
        CtrGriStringhe2.GriImposta(c.Count, 2, False)
        If c.Count > 0 Then
            CtrGriStringhe2.GriTitoloColonne(0).Titolo = "X"
            CtrGriStringhe2.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.Numero
            CtrGriStringhe2.GriTitoloColonne(1).Titolo = "Y"
            CtrGriStringhe2.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.Numero
        End If
        For i As Integer = 0 To c.Count - 1
            ' Row titles are 1-based: vertex 0 appears as row "1".
            CtrGriStringhe2.GriTitoloRighe(i).Titolo = (i + 1).ToString
            CtrGriStringhe2.GriValoreNumero(i, 0) = c(i).x
            CtrGriStringhe2.GriValoreNumero(i, 1) = c(i).y
        Next i
        DisegnaFormaLibera()
    End Sub

    ''' <summary>Anteprima: tutti i contorni della forma, quello attivo in rosso.</summary>
    Private Sub DisegnaFormaLibera()
        ' With no forms the method returns before the preview is cleared, so the old drawing
        ' stays.
        If m_forme.Count = 0 Then Exit Sub
        cad_flib.CadSvuotaTutto(False)
        ' Drawing is suspended while the polygons are added and resumed afterwards; the view is
        ' then fitted once.
        cad_flib.CadSospendiDisegno = True
        Dim f As List(Of List(Of G2dPunto)) = m_forme(Math.Max(cmb_ind_flib.SelectedIndex, 0))
        For i As Integer = 0 To f.Count - 1
            ' Contours with fewer than two vertices are skipped, so a new contour appears only
            ' after its second vertex.
            If f(i).Count < 2 Then Continue For
            Dim pol As New G2dPoligono(f(i).Count)
            For k As Integer = 0 To f(i).Count - 1
                pol.Vertice(k) = f(i)(k)
            Next k
            ' The active contour is found by the raw cmb_indicePolig index; every other contour of
            ' the form is drawn black.
            cad_flib.CadAggiungiPoligono(pol, "", If(i = cmb_indicePolig.SelectedIndex, Color.Red, Color.Black))
        Next i
        cad_flib.CadSospendiDisegno = False
        cad_flib.CadVistaOttimizza()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        NuovaForma()
    End Sub

    Private Sub cmb_ind_flib_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_ind_flib.SelectedIndexChanged
        If m_eventoff OrElse cmb_ind_flib.SelectedIndex < 0 Then Exit Sub
        ' Choosing another form always selects its first contour.
        AggiornaElenchiFormaLibera(cmb_ind_flib.SelectedIndex, 0)
    End Sub

    Private Sub cmb_indicePolig_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_indicePolig.SelectedIndexChanged
        If m_eventoff OrElse cmb_indicePolig.SelectedIndex < 0 Then Exit Sub
        ' Selecting a contour changes only the grid and the preview; the combo lists stay as they
        ' are.
        AggiornaVerticiFormaLibera()
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' At least one form must exist before a contour can be appended to the selected one.
        If m_forme.Count = 0 Then NuovaForma()
        Dim ifo As Integer = Math.Max(cmb_ind_flib.SelectedIndex, 0)
        m_forme(ifo).Add(New List(Of G2dPunto))
        ' The new empty contour becomes the selected one, as the last index of the form.
        AggiornaElenchiFormaLibera(ifo, m_forme(ifo).Count - 1)
    End Sub

    ''' <summary>Elimina il contorno attivo; la forma ne tiene almeno uno.</summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If m_forme.Count = 0 Then Exit Sub
        Dim ifo As Integer = Math.Max(cmb_ind_flib.SelectedIndex, 0)
        Dim ico As Integer = Math.Max(cmb_indicePolig.SelectedIndex, 0)
        ' A form keeps at least one contour. When only one is left, its vertices are cleared
        ' instead of removing it.
        If m_forme(ifo).Count <= 1 Then
            m_forme(ifo)(0).Clear()
        Else
            m_forme(ifo).RemoveAt(ico)
        End If
        ' The previous contour is selected next. Deleting index 2 of 4 selects 1; deleting index 0
        ' selects the new contour 0.
        AggiornaElenchiFormaLibera(ifo, Math.Max(ico - 1, 0))
    End Sub

    ''' <summary>
    ''' Aggiunge un vertice dopo quello selezionato (o in fondo), spostato di un passo di griglia
    ''' in X dal vertice da cui parte.
    ''' </summary>
    Private Sub bt_pianta_riga_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_pianta_riga_agg.Click
        Dim c As List(Of G2dPunto) = ContornoAttivo()
        Dim i As Integer = CtrGriStringhe2.GriSelRig
        ' With no valid grid row selected, the new vertex goes after the last one. For example,
        ' with 3 vertices and GriSelRig = -1, i becomes 2 and the point is inserted at 3.
        If i < 0 OrElse i >= c.Count Then i = c.Count - 1
        Dim p As New G2dPunto(0, 0)
        ' On an empty contour i stays -1, so (0,0) is inserted at index 0. Otherwise the new point
        ' is the base vertex moved by the c_passoGri step in X.
        If i >= 0 Then p = c(i).Traslato(c_passoGri.NumValore, 0)
        c.Insert(i + 1, p)
        AggiornaVerticiFormaLibera()
        ' The row is activated after the refresh because the refresh rebuilds the grid.
        CtrGriStringhe2.GriAttivaRiga(i + 1)
    End Sub

    Private Sub bt_pianta_riga_elim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_pianta_riga_elim.Click
        Dim c As List(Of G2dPunto) = ContornoAttivo()
        If c.Count = 0 Then Exit Sub
        Dim i As Integer = CtrGriStringhe2.GriSelRig
        ' With no valid selection the last vertex is removed.
        If i < 0 OrElse i >= c.Count Then i = c.Count - 1
        c.RemoveAt(i)
        AggiornaVerticiFormaLibera()
    End Sub

    Private Sub CtrGriStringhe2_ISGriTextChanging(ByVal sender As Object, ByVal e As CtrGriStringhe.ISGriTextChangingEventArgs) Handles CtrGriStringhe2.ISGriTextChanging
        Dim c As List(Of G2dPunto) = ContornoAttivo()
        ' Edits on rows outside the active contour are refused.
        If e.IRig < 0 OrElse e.IRig >= c.Count Then
            e.ConsentiModifica = False
            Exit Sub
        End If
        e.ConsentiModifica = True
        ' Column 0 writes X and any other column writes Y. The point is replaced by a new G2dPunto
        ' that keeps its other coordinate.
        If e.ICol = 0 Then
            c(e.IRig) = New G2dPunto(e.ValoreNumeroNuovo, c(e.IRig).y)
        Else
            c(e.IRig) = New G2dPunto(c(e.IRig).x, e.ValoreNumeroNuovo)
        End If
        ' Only the preview is redrawn; the grid rows are not rebuilt.
        DisegnaFormaLibera()
    End Sub

    ''' <summary>Con la griglia attiva i punti presi nell'anteprima si agganciano al suo passo.</summary>
    Private Sub cb_attivagriglia_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_attivagriglia.CheckedChanged
        ' The current step is copied into both snap axes before grid snapping is switched on or
        ' off.
        cad_flib.CadTrappolaGrigliaPassoX = c_passoGri.NumValore
        cad_flib.CadTrappolaGrigliaPassoY = c_passoGri.NumValore
        cad_flib.CadTrappolaAttivaTipo(CadTipoTrappola.Griglia, cb_attivagriglia.Checked)
        ' Snapping as a whole is turned on when the box is checked. Unchecking only disables the
        ' grid snap type.
        If cb_attivagriglia.Checked Then cad_flib.CadTrappolaAttiva = True
    End Sub

    Private Sub c_passoGri_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_passoGri.ISNumTextChanging
        ' A step of zero or less is refused, and the snap steps keep their old value. The same
        ' c_passoGri value is the X offset used when a vertex is added.
        e.ConsentiModifica = (e.ValoreNuovo > 0)
        If Not e.ConsentiModifica Then Exit Sub
        ' Valid steps are applied even while grid snapping is unchecked.
        cad_flib.CadTrappolaGrigliaPassoX = e.ValoreNuovo
        cad_flib.CadTrappolaGrigliaPassoY = e.ValoreNuovo
    End Sub

#End Region

End Class
