Imports MideVan

'-----------------------------------------------------------
' Dialoghi degli interventi, degli scavi e dei rinterri
'-----------------------------------------------------------

''' <summary>Campi dei tipi di intervento e di rinterro, e la loro finestra di modifica.</summary>
Public Module CampiInterventi

    ''' <summary>
    ''' The order must match the numbering of InsIntervento. Interventi casts the combo index
    ''' straight to that enum, and it indexes this array with the enum to title the edit form, so
    ''' entry 2, "Tiranti", stands for the InsIntervento member whose value is 2.
    ''' </summary>
    Public ReadOnly NomiGeneri() As String = {"Muri", "Gradonature", "Tiranti", "Terre rinforzate", "Palificate"}

    ''' <summary>
    ''' Adds to f the rows for type t of the given genre. The setters write into the type arrays at
    ''' index t only when f is confirmed. A genre that matches no Case adds no rows.
    ''' </summary>
    Public Sub CampiTipo(ByVal f As FrmDati, ByVal genere As InsIntervento, ByVal t As Integer)
        Select Case genere
            Case InsIntervento.muro
                f.Testo("Nome", gp_murnom(t), Sub(v) gp_murnom(t) = v)
                f.Numero("Base [m]", gp_murbas(t), Sub(v) gp_murbas(t) = v)
                f.Numero("Altezza [m]", gp_muralt(t), Sub(v) gp_muralt(t) = v)
                f.Numero("Testa [m]", gp_murtes(t), Sub(v) gp_murtes(t) = v)
                f.Numero("Peso di volume [kN/m3]", gp_murgam(t), Sub(v) gp_murgam(t) = v)
            Case InsIntervento.gradonatura
                f.Testo("Nome", gp_granom(t), Sub(v) gp_granom(t) = v)
                ' Intero already rounds the entry and clamps it at zero. This extra Math.Max keeps
                ' at least one step, so an entry of 0 or -3 is stored as 1.
                f.Intero("Numero di gradoni", gp_granum(t), Sub(v) gp_granum(t) = Math.Max(1, v))
                f.Numero("Pedata [m]", gp_grapda(t), Sub(v) gp_grapda(t) = v)
                f.Numero("Alzata [m]", gp_graalz(t), Sub(v) gp_graalz(t) = v)
            Case InsIntervento.tirante
                f.Testo("Nome", gp_tirnom(t), Sub(v) gp_tirnom(t) = v)
                f.Numero("Inclinazione sull'orizzontale [°]", gp_tirinc(t), Sub(v) gp_tirinc(t) = v)
                f.Numero("Lunghezza libera [m]", gp_tirlib(t), Sub(v) gp_tirlib(t) = v)
                f.Numero("Lunghezza del bulbo [m]", gp_tirbul(t), Sub(v) gp_tirbul(t) = v)
                f.Numero("Diametro del bulbo [m]", gp_tirdia(t), Sub(v) gp_tirdia(t) = v)
                f.Numero("Tiro [kN]", gp_tirtir(t), Sub(v) gp_tirtir(t) = v)
                f.Numero("Interasse [m]", gp_tirint(t), Sub(v) gp_tirint(t) = v)
                f.Numero("Area dell'acciaio [cm2]", gp_tirare(t), Sub(v) gp_tirare(t) = v)
                f.Numero("Tensione d'esercizio [MPa]", gp_tirsig(t), Sub(v) gp_tirsig(t) = v)
                f.Numero("Aderenza del bulbo [kPa]", gp_tiradr(t), Sub(v) gp_tiradr(t) = v)
            Case InsIntervento.terrarinf
                f.Testo("Nome", gp_ternom(t), Sub(v) gp_ternom(t) = v)
                f.Numero("Larghezza [m]", gp_terlar(t), Sub(v) gp_terlar(t) = v)
                f.Numero("Altezza [m]", gp_teralt(t), Sub(v) gp_teralt(t) = v)
                ' The same floor of one applies here: entering 0 stores 1 reinforcement level.
                f.Intero("Livelli di rinforzo", gp_ternli(t), Sub(v) gp_ternli(t) = Math.Max(1, v))
                f.Numero("Resistenza del rinforzo [kN/m]", gp_terres(t), Sub(v) gp_terres(t) = v)
                f.Numero("Peso di volume del riempimento [kN/m3]", gp_tergam(t), Sub(v) gp_tergam(t) = v)
                f.Numero("Attrito del riempimento [°]", gp_terfia(t), Sub(v) gp_terfia(t) = v)
            Case InsIntervento.palificata
                f.Testo("Nome", gp_palnom(t), Sub(v) gp_palnom(t) = v)
                f.Numero("Lunghezza [m]", gp_pallun(t), Sub(v) gp_pallun(t) = v)
                f.Numero("Diametro [m]", gp_paldia(t), Sub(v) gp_paldia(t) = v)
                ' Setters run in the order their rows were added, so the diameter just confirmed
                ' is already stored when this line reads gp_paldia(t). With diameter 0.8 and
                ' spacing 0.5, the stored spacing is 0.808.
                f.Numero("Interasse [m]", gp_palint(t), Sub(v) gp_palint(t) = Math.Max(v, gp_paldia(t) * 1.01))
                ' The flag is kept as an integer. The box is ticked only when the stored value is
                ' exactly 1, and confirming writes back 1 or 0.
                f.Spunta("Limita al taglio resistente", gp_rstagu(t) = 1, Sub(v) gp_rstagu(t) = If(v, 1, 0))
                f.Numero("Taglio resistente [kN]", gp_rstagv(t), Sub(v) gp_rstagv(t) = v)
                f.Spunta("Limita al momento resistente", gp_rsmomu(t) = 1, Sub(v) gp_rsmomu(t) = If(v, 1, 0))
                f.Numero("Momento resistente [kNm]", gp_rsmomv(t), Sub(v) gp_rsmomv(t) = v)
        End Select
    End Sub

    Public Sub CampiRinterro(ByVal f As FrmDati, ByVal t As Integer)
        f.Testo("Nome", gp_rinnom(t), Sub(v) gp_rinnom(t) = v)
        f.Numero("Larghezza in sommità [m]", gp_rinlar(t), Sub(v) gp_rinlar(t) = v)
        f.Numero("Altezza [m]", gp_rinalt(t), Sub(v) gp_rinalt(t) = v)
        f.Numero("Pendenza delle scarpate [°]", gp_rinsca(t), Sub(v) gp_rinsca(t) = v)
        ' The list shows the first gp_numter names, so gp_rinter(t) is a position in it. An
        ' out-of-range value leaves the box empty, and Scelta then skips the setter, so the stored
        ' value stays unchanged.
        f.Scelta("Terreno", Enumerable.Range(0, gp_numter).Select(Function(k) gp_nomter(k)).ToArray(), gp_rinter(t), Sub(v) gp_rinter(t) = v)
    End Sub

End Module

''' <summary>
''' Interventi: i tipi di ogni genere, da trascinare sul disegno per porli; nuovi tipi e
''' modifica dei loro dati.
''' </summary>
Public Class Interventi
    Inherits FrmDati
    Private WithEvents m_gen As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 260}
    ''' <summary>
    ''' Row i is type i of the current genre, so a list index is used directly as a type index.
    ''' </summary>
    Private WithEvents m_lst As New ListBox With {.Width = 260, .Height = 180}

    ''' <summary>
    ''' The genre selection is set last. Its SelectedIndexChanged handler (Elenca) therefore runs
    ''' with m_lst already placed and fills the list with the first genre's types.
    ''' </summary>
    Public Sub New()
        Text = "Interventi"
        m_gen.Items.AddRange(NomiGeneri)
        Nota("Trascinare un tipo sul disegno per porre l'intervento.")
        ' Each control spans both columns on a new row. FrmDati.OnLoad later widens the table to
        ' fit such rows.
        For Each c As Control In New Control() {m_gen, m_lst}
            m_tab.Controls.Add(c, 0, m_tab.RowCount)
            m_tab.SetColumnSpan(c, 2)
            m_tab.RowCount += 1
        Next
        Pulsante("Chiudi", DialogResult.None, False, AddressOf Close)
        Pulsante("Proprietà...", DialogResult.None, False, AddressOf Proprieta)
        Pulsante("Nuovo tipo", DialogResult.None, False, AddressOf NuovoTipo)
        m_gen.SelectedIndex = 0
    End Sub

    Private Function Genere() As InsIntervento
        Return CType(m_gen.SelectedIndex, InsIntervento)
    End Function

    ''' <summary>
    ''' Any genre outside the four named ones falls to the pile-wall count, the same fallback
    ''' NomeTipo uses, so the count and the names stay consistent.
    ''' </summary>
    Private Function NumeroTipi() As Integer
        Select Case Genere()
            Case InsIntervento.muro : Return gp_numtmu
            Case InsIntervento.gradonatura : Return gp_numtgr
            Case InsIntervento.tirante : Return gp_numtti
            Case InsIntervento.terrarinf : Return gp_numtte
            Case Else : Return gp_numtpa
        End Select
    End Function

    Private Function NomeTipo(ByVal t As Integer) As String
        Select Case Genere()
            Case InsIntervento.muro : Return gp_murnom(t)
            Case InsIntervento.gradonatura : Return gp_granom(t)
            Case InsIntervento.tirante : Return gp_tirnom(t)
            Case InsIntervento.terrarinf : Return gp_ternom(t)
            Case Else : Return gp_palnom(t)
        End Select
    End Function

    ''' <summary>
    ''' Selects the first entry, which callers override when they want another row. An empty genre
    ''' leaves nothing selected, and Proprieta then does nothing.
    ''' </summary>
    Private Sub Elenca() Handles m_gen.SelectedIndexChanged
        m_lst.Items.Clear()
        For t As Integer = 0 To NumeroTipi() - 1
            m_lst.Items.Add(NomeTipo(t))
        Next
        If m_lst.Items.Count > 0 Then m_lst.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The new type goes at index t, the count before adding. When that count is already above
    ''' MAXINT, nothing is added.
    ''' </summary>
    Private Sub NuovoTipo()
        Dim t As Integer = NumeroTipi()
        If t > MAXINT Then Exit Sub
        ' il nuovo tipo parte dai dati del primo
        Select Case Genere()
            Case InsIntervento.muro
                ' The count is raised before the name is built, so with three walls the new one
                ' sits at index 3 and is named "Muro 4". With no walls yet, t is 0 and each field
                ' is copied onto itself.
                gp_numtmu += 1 : gp_murnom(t) = "Muro " & gp_numtmu : gp_murbas(t) = gp_murbas(0) : gp_muralt(t) = gp_muralt(0) : gp_murtes(t) = gp_murtes(0) : gp_murgam(t) = gp_murgam(0)
            Case InsIntervento.gradonatura
                gp_numtgr += 1 : gp_granom(t) = "Gradonatura " & gp_numtgr : gp_granum(t) = gp_granum(0) : gp_grapda(t) = gp_grapda(0) : gp_graalz(t) = gp_graalz(0)
            Case InsIntervento.tirante
                gp_numtti += 1 : gp_tirnom(t) = "Tirante " & gp_numtti : gp_tirinc(t) = gp_tirinc(0) : gp_tirlib(t) = gp_tirlib(0) : gp_tirbul(t) = gp_tirbul(0)
                gp_tirdia(t) = gp_tirdia(0) : gp_tirtir(t) = gp_tirtir(0) : gp_tirint(t) = gp_tirint(0) : gp_tirare(t) = gp_tirare(0) : gp_tirsig(t) = gp_tirsig(0) : gp_tiradr(t) = gp_tiradr(0)
            Case InsIntervento.terrarinf
                gp_numtte += 1 : gp_ternom(t) = "Terra rinforzata " & gp_numtte : gp_terlar(t) = gp_terlar(0) : gp_teralt(t) = gp_teralt(0) : gp_ternli(t) = gp_ternli(0)
                gp_terres(t) = gp_terres(0) : gp_tergam(t) = gp_tergam(0) : gp_terfia(t) = gp_terfia(0)
            Case InsIntervento.palificata
                gp_numtpa += 1 : gp_palnom(t) = "Palificata " & gp_numtpa : gp_pallun(t) = gp_pallun(0) : gp_paldia(t) = gp_paldia(0) : gp_palint(t) = gp_palint(0)
                gp_rstagu(t) = gp_rstagu(0) : gp_rstagv(t) = gp_rstagv(0) : gp_rsmomu(t) = gp_rsmomu(0) : gp_rsmomv(t) = gp_rsmomv(0)
        End Select
        ' The type already exists at this point, so cancelling the form opened by Proprieta keeps
        ' it with the copied values. Selecting t first makes Proprieta edit the new entry.
        Elenca()
        m_lst.SelectedIndex = t
        Proprieta()
    End Sub

    ''' <summary>
    ''' After OK the list is rebuilt, since the name may have changed, and row t is reselected
    ''' because Elenca moves the selection back to 0. Cancel writes nothing.
    ''' </summary>
    Private Sub Proprieta()
        If m_lst.SelectedIndex < 0 Then Exit Sub
        Dim t As Integer = m_lst.SelectedIndex
        Dim f As New FrmDati With {.Text = NomiGeneri(Genere())}
        CampiTipo(f, Genere(), t)
        f.PulsantiConferma()
        If f.ShowDialog(Me) = DialogResult.OK Then
            Elenca()
            m_lst.SelectedIndex = t
        End If
    End Sub

    ''' <summary>
    ''' Only a single left click on an actual item starts a drag. Double clicks and clicks below the
    ''' last item do nothing. The payload carries the genre and the type index.
    ''' </summary>
    Private Sub m_lst_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles m_lst.MouseDown
        Dim i As Integer = m_lst.IndexFromPoint(e.Location)
        If e.Button = MouseButtons.Left AndAlso e.Clicks = 1 AndAlso i >= 0 Then m_lst.DoDragDrop(New InterventoLista(Genere(), i), DragDropEffects.Copy)
    End Sub
End Class

''' <summary>Rinterri: i tipi da trascinare sul disegno; nuovi tipi e modifica dei loro dati.</summary>
Public Class ScaviRinterri
    Inherits FrmDati
    Private WithEvents m_lst As New ListBox With {.Width = 260, .Height = 180}

    ''' <summary>
    ''' There is no genre combo here, so Elenca is called directly to fill the list.
    ''' </summary>
    Public Sub New()
        Text = "Scavi e rinterri"
        Nota("Trascinare un rinterro sul piano campagna per porlo.")
        m_tab.Controls.Add(m_lst, 0, m_tab.RowCount)
        m_tab.SetColumnSpan(m_lst, 2)
        m_tab.RowCount += 1
        Pulsante("Chiudi", DialogResult.None, False, AddressOf Close)
        Pulsante("Proprietà...", DialogResult.None, False, AddressOf Proprieta)
        Pulsante("Nuovo rinterro", DialogResult.None, False, AddressOf NuovoTipo)
        Elenca()
    End Sub

    Private Sub Elenca()
        m_lst.Items.Clear()
        For t As Integer = 0 To gp_numtri - 1
            m_lst.Items.Add(gp_rinnom(t))
        Next
        If m_lst.Items.Count > 0 Then m_lst.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' This follows Interventi.NuovoTipo: the index is the count before adding, fields are copied
    ''' from type 0, the name uses the raised count ("Rinterro 3" when two existed), and the type
    ''' remains even if its form is cancelled.
    ''' </summary>
    Private Sub NuovoTipo()
        Dim t As Integer = gp_numtri
        If t > MAXINT Then Exit Sub
        gp_numtri += 1
        gp_rinnom(t) = "Rinterro " & gp_numtri : gp_rinlar(t) = gp_rinlar(0) : gp_rinalt(t) = gp_rinalt(0) : gp_rinsca(t) = gp_rinsca(0) : gp_rinter(t) = gp_rinter(0)
        Elenca()
        m_lst.SelectedIndex = t
        Proprieta()
    End Sub

    Private Sub Proprieta()
        If m_lst.SelectedIndex < 0 Then Exit Sub
        Dim t As Integer = m_lst.SelectedIndex
        Dim f As New FrmDati With {.Text = "Rinterro"}
        CampiRinterro(f, t)
        f.PulsantiConferma()
        If f.ShowDialog(Me) = DialogResult.OK Then
            Elenca()
            m_lst.SelectedIndex = t
        End If
    End Sub

    Private Sub m_lst_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles m_lst.MouseDown
        Dim i As Integer = m_lst.IndexFromPoint(e.Location)
        If e.Button = MouseButtons.Left AndAlso e.Clicks = 1 AndAlso i >= 0 Then m_lst.DoDragDrop(New ScaRinLista(0, i), DragDropEffects.Copy)
    End Sub
End Class

''' <summary>Posizione e dati del tirante gp_tirind (Yes alla conferma).</summary>
Public Class ProprTirante
    Inherits FrmDati
    ''' <summary>
    ''' The position setters read gp_tirind again at confirmation, so it must still point at the
    ''' same anchor then. The type index, by contrast, is fixed here. The type rows change the
    ''' shared type arrays, not data of this anchor alone. Confirming returns Yes, not OK.
    ''' </summary>
    Public Sub New()
        Text = "Proprietà tirante"
        Numero("Ascissa della testa [m]", gp_xtir(gp_tirind), Sub(v) gp_xtir(gp_tirind) = v)
        Numero("Quota della testa [m]", gp_ytir(gp_tirind), Sub(v) gp_ytir(gp_tirind) = v)
        CampiTipo(Me, InsIntervento.tirante, gp_puntir(gp_tirind))
        PulsantiConferma(DialogResult.Yes)
    End Sub
End Class

''' <summary>Posizione e dati della terra rinforzata gp_terind.</summary>
Public Class ProprTerreRin
    Inherits FrmDati
    ''' <summary>
    ''' As in ProprTirante, gp_terind is read again at confirmation, and the type rows edit type
    ''' gp_punter(gp_terind).
    ''' </summary>
    Public Sub New()
        Text = "Proprietà terra rinforzata"
        Numero("Ascissa dello spigolo di valle [m]", gp_xter(gp_terind), Sub(v) gp_xter(gp_terind) = v)
        Numero("Quota della sommità [m]", gp_yter(gp_terind), Sub(v) gp_yter(gp_terind) = v)
        CampiTipo(Me, InsIntervento.terrarinf, gp_punter(gp_terind))
        PulsantiConferma(DialogResult.Yes)
    End Sub
End Class

''' <summary>Posizione e dati del muro gp_murind.</summary>
Public Class ProprMuro
    Inherits FrmDati
    ''' <summary>
    ''' gp_murind is read again at confirmation; the type rows edit type gp_punmur(gp_murind).
    ''' </summary>
    Public Sub New()
        Text = "Proprietà muro"
        Numero("Ascissa del paramento a monte [m]", gp_xmur(gp_murind), Sub(v) gp_xmur(gp_murind) = v)
        Numero("Quota della testa [m]", gp_ymur(gp_murind), Sub(v) gp_ymur(gp_murind) = v)
        CampiTipo(Me, InsIntervento.muro, gp_punmur(gp_murind))
        PulsantiConferma(DialogResult.Yes)
    End Sub
End Class

''' <summary>Posizione e dati della gradonatura gp_graind.</summary>
Public Class ProprGradon
    Inherits FrmDati
    ''' <summary>
    ''' gp_graind is read again at confirmation; the type rows edit type gp_pungra(gp_graind).
    ''' </summary>
    Public Sub New()
        Text = "Proprietà gradonatura"
        Numero("Ascissa del piede [m]", gp_xgra(gp_graind), Sub(v) gp_xgra(gp_graind) = v)
        Numero("Quota del piede [m]", gp_ygra(gp_graind), Sub(v) gp_ygra(gp_graind) = v)
        CampiTipo(Me, InsIntervento.gradonatura, gp_pungra(gp_graind))
        PulsantiConferma(DialogResult.Yes)
    End Sub
End Class

''' <summary>Posizione e dati della palificata gp_palind.</summary>
Public Class ProprPalificata
    Inherits FrmDati
    ''' <summary>
    ''' gp_palind is read again at confirmation; the type rows edit type gp_punpal(gp_palind).
    ''' </summary>
    Public Sub New()
        Text = "Proprietà palificata"
        Numero("Ascissa [m]", gp_xpal(gp_palind), Sub(v) gp_xpal(gp_palind) = v)
        Numero("Quota della testa [m]", gp_ypal(gp_palind), Sub(v) gp_ypal(gp_palind) = v)
        CampiTipo(Me, InsIntervento.palificata, gp_punpal(gp_palind))
        PulsantiConferma(DialogResult.Yes)
    End Sub
End Class

''' <summary>Posizione e dati del rinterro gp_rinind.</summary>
Public Class ProprRinterro
    Inherits FrmDati
    ''' <summary>
    ''' gp_rinind is read again at confirmation; the fill rows edit type gp_punrin(gp_rinind).
    ''' </summary>
    Public Sub New()
        Text = "Proprietà rinterro"
        Numero("Ascissa del centro [m]", gp_xrin(gp_rinind), Sub(v) gp_xrin(gp_rinind) = v)
        Numero("Quota della base [m]", gp_yrin(gp_rinind), Sub(v) gp_yrin(gp_rinind) = v)
        CampiRinterro(Me, gp_punrin(gp_rinind))
        PulsantiConferma(DialogResult.Yes)
    End Sub
End Class
