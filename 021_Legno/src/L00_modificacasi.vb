''' <summary>
''' Lets the user link each 3D case to one of the classes offered in a combo box, storing the choice
''' in l31_cas3D_puncladur. genera_lista rebuilds the case list from the case arrays. Picking a case
''' moves the combo to that case's class, and changing the combo writes the class back and rebuilds
''' the list. The shared flag l31_disattivaclick is set to 1 around each programmatic change so the
''' two SelectedIndexChanged handlers ignore it.
''' </summary>
Public Class L00_modificacasi

    Private Sub L00_modificacasi_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        ' The next Load reads this position back and places the form where the user left it,
        ' instead of beside the main window.
        l31_form_modifica_casi_left = Me.Left
        l31_form_modifica_casi_top = Me.Top
    End Sub

    Private Sub L00_modificacasi_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        '
        If l31_form_modifica_casi_left = -1 Then
            ' l'unica volta iniziale
            Me.Left = L00_principale.Left + L00_principale.modifica_casi_c.Left + 70
            Me.Top = L00_principale.Top + L00_principale.modifica_casi_c.Top + 100
        Else
            Me.Left = l31_form_modifica_casi_left
            Me.Top = l31_form_modifica_casi_top
        End If

        Call genera_lista(0)
        ' genera_lista clears the flag on exit, so it is raised again before the combo is filled
        ' and selected.
        l31_disattivaclick = 1

        associa_cladur_c.Items.Clear()
        For i = 0 To 5
            associa_cladur_c.Items.Add(l11_cladur_descrizione_(i))
        Next

        ' Case 0 is shown first, so the combo starts on that case's class.
        associa_cladur_c.SelectedIndex = cb_cladur_indice_(l31_cas3D_puncladur(0))

        l31_disattivaclick = 0

    End Sub


    Private Sub lista_casi_c_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lista_casi_c.SelectedIndexChanged
        Dim p As Integer
        If l31_disattivaclick = 1 Then Exit Sub
        p = lista_casi_c.SelectedIndex
        l31_disattivaclick = 1
        associa_cladur_c.SelectedIndex = cb_cladur_indice_(l31_cas3D_puncladur(p))
        l31_disattivaclick = 0
    End Sub

    Private Sub reset_casi_c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles reset_casi_c.Click
        l11_cas_generaPuntatoria3D()
        ' Passing -1 rebuilds the list after the reset while keeping the current row.
        genera_lista(-1)
        l31_disattivaclick = 1
        associa_cladur_c.SelectedIndex = cb_cladur_indice_(l31_cas3D_puncladur(lista_casi_c.SelectedIndex))
        l31_disattivaclick = 0
    End Sub

    Sub genera_lista(Optional ByVal puncas As Integer = -1)
        Dim i As Integer
        Dim y As String
        '
        If puncas = -1 Then
            puncas = lista_casi_c.SelectedIndex
        End If
        ' Still -1 means the list had no selection, so the first case is selected.
        If puncas = -1 Then
            puncas = 0
        End If
        l31_disattivaclick = 1

        lista_casi_c.Items.Clear()
        For i = 0 To l31_cas3D_numero - 1
            y = frm.formatta.formatta2_(l31_cas3D_nome(i), "(FD_03)(NP_1)", 1) & "|"
            y = y & frm.formatta.testoformattato_(l32_casi3d.descas_cas(i), 30, 0, 1, "") & "|"
            y = y & frm.formatta.testoformattato_(l11_cladur_descrizione_(l31_cas3D_puncladur(i)), 30, 0, 1, "") & "|"
            lista_casi_c.Items.Add(y)
        Next i

        lista_casi_c.SelectedIndex = puncas
        l31_disattivaclick = 0
    End Sub

    ''' <summary>
    ''' Maps a stored class to a combo position. -1 goes to the last item, so with the six items
    ''' loaded in Load it becomes 5. Other values pass unchanged.
    ''' </summary>
    Function cb_cladur_indice_(ByVal puncladur As Integer) As Integer
        If puncladur = -1 Then
            cb_cladur_indice_ = associa_cladur_c.Items.Count - 1
        Else
            cb_cladur_indice_ = puncladur
        End If
    End Function
    ''' <summary>
    ''' This is the inverse of cb_cladur_indice_: the last item (index 5 with six items) gives -1.
    ''' </summary>
    Function cb_cladur_variabile_() As Integer
        If associa_cladur_c.SelectedIndex = associa_cladur_c.Items.Count - 1 Then
            cb_cladur_variabile_ = -1
        Else
            cb_cladur_variabile_ = associa_cladur_c.SelectedIndex
        End If
    End Function


    Private Sub associa_cladur_c_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles associa_cladur_c.SelectedIndexChanged
        Dim p As Integer
        If l31_disattivaclick = 1 Then Exit Sub
        p = lista_casi_c.SelectedIndex
        ' With no case selected there is no entry to update.
        If p = -1 Then Exit Sub
        l31_disattivaclick = 1
        l31_cas3D_puncladur(p) = cb_cladur_variabile_()
        l31_disattivaclick = 0
        ' The list is rebuilt after the flag is cleared so the row shows the new class, and the
        ' default argument keeps the same row selected.
        genera_lista()
    End Sub
End Class
