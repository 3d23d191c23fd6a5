' Connects the form's text boxes, combo boxes and check boxes to the shared ni31_ panel variables,
' loads the startup data and builds the results table. Each text box event passes the sender to
' one shared routine. Enter and loss of focus commit the text through TbValuta, Escape restores
' the stored value through TbRipristina, and Ctrl+Q pastes a picked node or member through
' TbIncolla3D. Those routines find the control by comparing references against the indexed
' accessor functions, and they do nothing while ni41_disattivaclick is 1 or the box is read-only.
' At startup the ni10_ routines read the structure, orientation, description and case files from
' the working directory, set defaults and reopen the saved panel file; any failed read closes the
' form. ni10_risultati turns the n33_ solution arrays into table rows and flags, per component,
' the solutions recorded in n33_punmax.
Imports NodiInviluppo.VarBan.VarieBanali
Imports NodiInviluppo.VarBan.VarieBanDrawing
Imports NodiInviluppo.frm.formatta
Imports System.Math
Imports p_gest.gest.Gestionale
Imports System.Drawing.Color

Partial Public Class NI00_principale
    Inherits System.Windows.Forms.Form

#Region "FORMS TEXTBOXES EVENTS"

    ''' <summary>
    ''' Every handler in this region casts the sender back to a TextBox and delegates to a shared
    ''' routine, so the real behaviour lives in TbKeyDown, TbValuta and TbMouseDown rather than in
    ''' each control.
    ''' </summary>
    Private Sub c_stringanomiaste01_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles c_stringanomiaste01.KeyDown
        Dim ThisTextBox As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        TbKeyDown(ThisTextBox, e)
    End Sub
    ''' <summary>
    ''' Losing focus commits the typed text just as Enter does, so tabbing or clicking away still
    ''' updates the stored variable.
    ''' </summary>
    Private Sub c_stringanomiaste01_LostFocus(sender As System.Object, e As System.EventArgs) Handles c_stringanomiaste01.LostFocus
        Dim ThisTextBox As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        TbValuta(ThisTextBox)
    End Sub
    ''' <summary>
    ''' Mouse presses are forwarded unchanged to TbMouseDown together with the event arguments.
    ''' </summary>
    Private Sub c_stringanomiaste01_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles c_stringanomiaste01.MouseDown
        Dim ThisTextBox As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        TbMouseDown(ThisTextBox, e)
    End Sub
    Private Sub c_stringanomiaste02_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles c_stringanomiaste02.KeyDown
        Dim ThisTextBox As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        TbKeyDown(ThisTextBox, e)
    End Sub
    Private Sub c_stringanomiaste02_LostFocus(sender As System.Object, e As System.EventArgs) Handles c_stringanomiaste02.LostFocus
        Dim ThisTextBox As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        TbValuta(ThisTextBox)
    End Sub
    Private Sub c_stringanomiaste02_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles c_stringanomiaste02.MouseDown
        Dim ThisTextBox As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        TbMouseDown(ThisTextBox, e)
    End Sub
    Private Sub c_stringanomiaste03_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles c_stringanomiaste03.KeyDown
        Dim ThisTextBox As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        TbKeyDown(ThisTextBox, e)
    End Sub
    Private Sub c_stringanomiaste03_LostFocus(sender As System.Object, e As System.EventArgs) Handles c_stringanomiaste03.LostFocus
        Dim ThisTextBox As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        TbValuta(ThisTextBox)
    End Sub
    Private Sub c_stringanomiaste03_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles c_stringanomiaste03.MouseDown
        Dim ThisTextBox As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        TbMouseDown(ThisTextBox, e)
    End Sub
    Private Sub c_stringanomiaste04_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles c_stringanomiaste04.KeyDown
        Dim ThisTextBox As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        TbKeyDown(ThisTextBox, e)
    End Sub
    Private Sub c_stringanomiaste04_LostFocus(sender As System.Object, e As System.EventArgs) Handles c_stringanomiaste04.LostFocus
        Dim ThisTextBox As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        TbValuta(ThisTextBox)
    End Sub
    Private Sub c_stringanomiaste04_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles c_stringanomiaste04.MouseDown
        Dim ThisTextBox As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        TbMouseDown(ThisTextBox, e)
    End Sub
    ''' <summary>
    ''' The nine reference-axis boxes (origin, X and Y, three components each) hook only KeyDown and
    ''' LostFocus. TbValuta and TbRipristina map them back to their component through c_assirisOri_,
    ''' c_assirisX_ and c_assirisY_.
    ''' </summary>
    Private Sub c_assiris_ori0_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles c_assiris_ori0.KeyDown
        Dim ThisTextBox As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        TbKeyDown(ThisTextBox, e)
    End Sub
    Private Sub c_assiris_ori1_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles c_assiris_ori1.KeyDown
        Dim ThisTextBox As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        TbKeyDown(ThisTextBox, e)
    End Sub
    Private Sub c_assiris_ori2_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles c_assiris_ori2.KeyDown
        Dim ThisTextBox As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        TbKeyDown(ThisTextBox, e)
    End Sub
    Private Sub c_assiris_ori0_LostFocus(sender As System.Object, e As System.EventArgs) Handles c_assiris_ori0.LostFocus
        Dim ThisTextBox As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        TbValuta(ThisTextBox)
    End Sub
    Private Sub c_assiris_ori1_LostFocus(sender As System.Object, e As System.EventArgs) Handles c_assiris_ori1.LostFocus
        Dim ThisTextBox As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        TbValuta(ThisTextBox)
    End Sub
    Private Sub c_assiris_ori2_LostFocus(sender As System.Object, e As System.EventArgs) Handles c_assiris_ori2.LostFocus
        Dim ThisTextBox As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        TbValuta(ThisTextBox)
    End Sub
    Private Sub c_assiris_X0_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles c_assiris_X0.KeyDown
        Dim ThisTextBox As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        TbKeyDown(ThisTextBox, e)
    End Sub
    Private Sub c_assiris_X1_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles c_assiris_X1.KeyDown
        Dim ThisTextBox As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        TbKeyDown(ThisTextBox, e)
    End Sub
    Private Sub c_assiris_X2_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles c_assiris_X2.KeyDown
        Dim ThisTextBox As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        TbKeyDown(ThisTextBox, e)
    End Sub
    Private Sub c_assiris_X0_LostFocus(sender As System.Object, e As System.EventArgs) Handles c_assiris_X0.LostFocus
        Dim ThisTextBox As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        TbValuta(ThisTextBox)
    End Sub
    Private Sub c_assiris_X1_LostFocus(sender As System.Object, e As System.EventArgs) Handles c_assiris_X1.LostFocus
        Dim ThisTextBox As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        TbValuta(ThisTextBox)
    End Sub
    Private Sub c_assiris_X2_LostFocus(sender As System.Object, e As System.EventArgs) Handles c_assiris_X2.LostFocus
        Dim ThisTextBox As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        TbValuta(ThisTextBox)
    End Sub
    Private Sub c_assiris_Y0_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles c_assiris_Y0.KeyDown
        Dim ThisTextBox As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        TbKeyDown(ThisTextBox, e)
    End Sub
    Private Sub c_assiris_Y1_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles c_assiris_Y1.KeyDown
        Dim ThisTextBox As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        TbKeyDown(ThisTextBox, e)
    End Sub
    Private Sub c_assiris_Y2_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles c_assiris_Y2.KeyDown
        Dim ThisTextBox As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        TbKeyDown(ThisTextBox, e)
    End Sub
    Private Sub c_assiris_Y0_LostFocus(sender As System.Object, e As System.EventArgs) Handles c_assiris_Y0.LostFocus
        Dim ThisTextBox As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        TbValuta(ThisTextBox)
    End Sub
    Private Sub c_assiris_Y1_LostFocus(sender As System.Object, e As System.EventArgs) Handles c_assiris_Y1.LostFocus
        Dim ThisTextBox As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        TbValuta(ThisTextBox)
    End Sub
    Private Sub c_assiris_Y2_LostFocus(sender As System.Object, e As System.EventArgs) Handles c_assiris_Y2.LostFocus
        Dim ThisTextBox As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        TbValuta(ThisTextBox)
    End Sub
    ''' <summary>
    ''' The reference member box follows the same commit and restore path, and Ctrl+Q fills it with
    ''' a picked member number.
    ''' </summary>
    Private Sub c_rifris_nomeasta_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles c_rifris_nomeasta.KeyDown
        Dim ThisTextBox As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        TbKeyDown(ThisTextBox, e)
    End Sub
    Private Sub c_rifris_nomeasta_LostFocus(sender As System.Object, e As System.EventArgs) Handles c_rifris_nomeasta.LostFocus
        Dim ThisTextBox As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        TbValuta(ThisTextBox)
    End Sub

    ' ========================================================================================================


    Public Sub TbKeyDown(Tb As TextBox, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' INVIO
        If e.KeyCode = Keys.Enter Then
            ' Enter commits the current text into the matching variable.
            TbValuta(Tb)
            ' ESCAPE
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape throws away the edited text by writing the stored variable back into the box.
            TbRipristina(Tb)
            ' CTRL-Q
        ElseIf e.Control And e.KeyCode = Keys.Q Then
            ' The comparison is evaluated before And, so this is e.Control And (KeyCode = Q): two
            ' Booleans that are true only when Ctrl is held while Q is pressed.
            TbIncolla3D(Tb)
        End If

    End Sub

    Public Sub TbMouseDown(Tb As TextBox, ByVal eventoMouse As System.Windows.Forms.MouseEventArgs)
    End Sub
    ''' <summary>
    ''' Fills the box from a picking routine chosen by which control it is, then commits at once
    ''' through TbValuta. The separate If blocks are checked in turn, and a box that matches none of
    ''' them is left untouched.
    ''' </summary>
    Public Sub TbIncolla3D(Tb As TextBox)
        'incolla nodo o asta singolo o stringa
        Dim puntr As Integer
        ' stringa starts empty so that a picking routine that returns nothing leaves the box
        ' unchanged.
        Dim stringa As String
        stringa = ""
        ' The base node box takes a single node number. A returned 0 means no node was picked, and
        ' the text is left as it was.
        If Tb Is c_nomenodobase Then
            Call inll1_nodi_primo(puntr)
            If puntr = 0 Then
                'returns
            Else
                ' The text is written and then evaluated straight away, so the variable changes
                ' without the user pressing Enter.
                Tb.Text = CStr(puntr)
                TbValuta(Tb)
            End If
        End If
        If Tb Is c_stringanominodi Then
            ' Passes the structure's node count and node names in, and receives the selection back
            ' in stringa as text.
            Call inll1_nodi_stringa(ni32_str3d.m3d_nronod, ni32_str3d.m3d_nomnod, stringa)
            'returns stringa
            If stringa = "" Then
                'returns
            Else
                Tb.Text = stringa
                TbValuta(Tb)
            End If
        End If
        ' The reference member box takes a single member number from the member picker, with 0
        ' again meaning nothing was picked.
        If Tb Is c_rifris_nomeasta Then
            Call inll1_aste_prima(puntr)
            If puntr = 0 Then
                'returns
            Else
                Tb.Text = CStr(puntr)
                TbValuta(Tb)
            End If
        End If
        ' Only the rows up to ni31_numeroastebase are scanned, so member boxes beyond the current
        ' member count never receive a paste.
        For i = 0 To ni31_numeroastebase - 1
            If Tb Is cnomeastabase_(i) Then
                Call inll1_aste_prima(puntr)
                'returns puntr
                If puntr = 0 Then
                    'returns
                Else
                    Tb.Text = CStr(puntr)
                    TbValuta(Tb)
                End If
            ElseIf Tb Is cstringanomiaste_(i) Then
                ' Uses the structure's member count and member names, just as the node string
                ' picker above uses the node data.
                Call inll1_aste_stringa(ni32_str3d.m3d_nroast, ni32_str3d.m3d_nomast, stringa)
                'returns stringa
                If stringa = "" Then
                    'returns
                Else
                    Tb.Text = stringa
                    TbValuta(Tb)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Copies one text box into its variable. The box is found by reference, first among the three
    ''' single boxes, then among the active member rows, the three axis components and the reference
    ''' member box.
    ''' </summary>
    Public Sub TbValuta(Tb As TextBox)
        'dalla textbox alla variabile
        'variazione dell'indice della textbox
        If ni41_disattivaclick = 1 Or Tb.ReadOnly Then Exit Sub
        'Valutazione prime 3 textbox
        If Tb Is c_descrizione Then
            ni31_descrizione = Tb.Text
        ElseIf Tb Is c_nomenodobase Then
            ' Val reads only the leading numeric part, and CInt then rounds to the nearest even
            ' integer on a tie: "12abc" gives 12, "abc" gives 0 and "2.5" gives 2.
            ni31_nomenodobase = CInt(Val(Tb.Text))
        ElseIf Tb Is c_stringanominodi Then
            ' The node string is trimmed before it is stored, whereas the member strings below are
            ' stored exactly as typed.
            ni31_sel_stringanominodi = Trim(Tb.Text)
        End If
        ' Only the active member rows are considered. Index i in each accessor matches index i in
        ' ni31_nomiastebase and ni31_sel_stringanomiaste.
        For i = 0 To ni31_numeroastebase - 1
            If Tb Is cnomeastabase_(i) Then
                ni31_nomiastebase(i) = CInt(Val(Tb.Text))
            ElseIf Tb Is cstringanomiaste_(i) Then
                ni31_sel_stringanomiaste(i) = Tb.Text
            End If
        Next
        ' Index 0 to 2 is the vector component. Each box writes one element of the origin, X or Y
        ' array.
        For i = 0 To 2
            If Tb Is c_assirisOri_(i) Then
                ' Val always treats "." as the decimal point and stops at a comma, so "1.5" gives
                ' 1.5 but "1,5" gives 1.
                ni31_assiris_origine(i) = Val(c_assirisOri_(i).Text)
            ElseIf Tb Is c_assirisX_(i) Then
                ni31_assiris_X(i) = Val(c_assirisX_(i).Text)
            ElseIf Tb Is c_assirisY_(i) Then
                ni31_assiris_Y(i) = Val(c_assirisY_(i).Text)
            End If
        Next
        ' The reference member number is parsed like the base node above, so non-numeric text
        ' stores 0.
        If Tb Is c_rifris_nomeasta Then ni31_assiris_nomeasta = CInt(Val(c_rifris_nomeasta.Text))
    End Sub
    ''' <summary>
    ''' Does the reverse of TbValuta: it writes the stored variable back into the box it belongs to,
    ''' with the same guard and the same order of matching.
    ''' </summary>
    Public Sub TbRipristina(Tb As TextBox)
        'dalla variabile alla textbox
        If ni41_disattivaclick = 1 Or Tb.ReadOnly Then Exit Sub
        If Tb Is c_descrizione Then
            Tb.Text = ni31_descrizione
        ElseIf Tb Is c_nomenodobase Then
            Tb.Text = CStr(ni31_nomenodobase)
        ElseIf Tb Is c_stringanominodi Then
            Tb.Text = ni31_sel_stringanominodi
        End If
        ' Rows beyond ni31_numeroastebase are not restored, which mirrors how TbValuta ignores
        ' them.
        For i = 0 To ni31_numeroastebase - 1
            If Tb Is cnomeastabase_(i) Then
                Tb.Text = CStr(ni31_nomiastebase(i))
            ElseIf Tb Is cstringanomiaste_(i) Then
                Tb.Text = ni31_sel_stringanomiaste(i)
            End If
        Next
        For i = 0 To 2
            If Tb Is c_assirisOri_(i) Then
                ' Numbers are turned back into text with CStr.
                c_assirisOri_(i).Text = CStr(ni31_assiris_origine(i))
            ElseIf Tb Is c_assirisX_(i) Then
                c_assirisX_(i).Text = CStr(ni31_assiris_X(i))
            ElseIf Tb Is c_assirisY_(i) Then
                c_assirisY_(i).Text = CStr(ni31_assiris_Y(i))
            End If
        Next
        If Tb Is c_rifris_nomeasta Then c_rifris_nomeasta.Text = CStr(ni31_assiris_nomeasta)
    End Sub
    ''' <summary>
    ''' Handles a combo box change. The member count combo also rebuilds the node data panel, and
    ''' the other combos each store their SelectedIndex in a ni31_ variable.
    ''' </summary>
    Public Sub cmbChanged(cmb As ComboBox)
        ' CanSelect is false while the form cannot take focus, which keeps selection changes made
        ' during setup from overwriting the variables.
        If ni41_disattivaclick = 1 Or Not Me.CanSelect Then Exit Sub
        If cmb Is c_nroastebase Then
            ' The selected index is used directly as the count, so item 3 means three member rows.
            ' With nothing selected the index is -1, and the loops below then run zero times.
            ni31_numeroastebase = c_nroastebase.SelectedIndex
            ' The panel is rebuilt so that the visible member rows match the new count.
            Call ni10_pnn2_aggiorna_pannello_datinodi(0)
        ElseIf cmb Is c_nodipundes Then
            ni31_sel_nodiPunDes = cmb.SelectedIndex
        ElseIf cmb Is c_sesOper Then
            ni31_cas_sesattivo = c_sesOper.SelectedIndex
        End If
        ' The loop already uses the count just stored above, so a change on the count combo itself
        ' matches no row here.
        For i = 0 To ni31_numeroastebase - 1
            If cmb Is castepundes_(i) Then
                ni31_sel_astePundes(i) = cmb.SelectedIndex
            End If
        Next
    End Sub
    ''' <summary>
    ''' Turns a case check box into a 0/1 flag in ni31_cas_attivo. The row's label holds the 1-based
    ''' case number, so the target index is that number minus 1: label "7" writes
    ''' ni31_cas_attivo(6).
    ''' </summary>
    Public Sub chbChanged(chb As CheckBox)
        If ni41_disattivaclick = 1 Or Not Me.CanSelect Then Exit Sub
        For i = 0 To 9
            Dim indice As Integer
            ' The label is parsed on every pass before the match test, so the labels of all rows
            ' up to the matching one must hold whole numbers, or CInt will throw.
            indice = CInt(cindice_(i).Text) - 1
            If chb Is cselcas_(i) Then
                ni31_cas_attivo(indice) = InteroDaBooleano_(cselcas_(i).Checked)
                ' A check box belongs to exactly one row, so the search stops at the first match.
                Exit Sub
            End If
        Next
    End Sub
#End Region

#Region "FUNZIONI"

    ''' <summary>
    ''' Maps a row index to its label. Values from 0 to 8 pick the matching control, and any other
    ''' value, including negatives or anything above 9, falls through to c_indice09.
    ''' </summary>
    Public Function cindice_(punInd As Integer) As Label
        If punInd = 0 Then
            cindice_ = c_indice00
        ElseIf punInd = 1 Then
            cindice_ = c_indice01
        ElseIf punInd = 2 Then
            cindice_ = c_indice02
        ElseIf punInd = 3 Then
            cindice_ = c_indice03
        ElseIf punInd = 4 Then
            cindice_ = c_indice04
        ElseIf punInd = 5 Then
            cindice_ = c_indice05
        ElseIf punInd = 6 Then
            cindice_ = c_indice06
        ElseIf punInd = 7 Then
            cindice_ = c_indice07
        ElseIf punInd = 8 Then
            cindice_ = c_indice08
        Else
            cindice_ = c_indice09
        End If
    End Function
    ''' <summary>
    ''' Ten-row accessor with the same fallthrough: any index outside 0 to 8 returns c_nome09.
    ''' </summary>
    Public Function cnome_(punInd As Integer) As TextBox
        If punInd = 0 Then
            cnome_ = c_nome00
        ElseIf punInd = 1 Then
            cnome_ = c_nome01
        ElseIf punInd = 2 Then
            cnome_ = c_nome02
        ElseIf punInd = 3 Then
            cnome_ = c_nome03
        ElseIf punInd = 4 Then
            cnome_ = c_nome04
        ElseIf punInd = 5 Then
            cnome_ = c_nome05
        ElseIf punInd = 6 Then
            cnome_ = c_nome06
        ElseIf punInd = 7 Then
            cnome_ = c_nome07
        ElseIf punInd = 8 Then
            cnome_ = c_nome08
        Else
            cnome_ = c_nome09
        End If

    End Function
    ''' <summary>
    ''' Ten-row accessor. An index outside 0 to 8 returns c_nses09.
    ''' </summary>
    Public Function cnses_(punInd As Integer) As TextBox
        If punInd = 0 Then
            cnses_ = c_nses00
        ElseIf punInd = 1 Then
            cnses_ = c_nses01
        ElseIf punInd = 2 Then
            cnses_ = c_nses02
        ElseIf punInd = 3 Then
            cnses_ = c_nses03
        ElseIf punInd = 4 Then
            cnses_ = c_nses04
        ElseIf punInd = 5 Then
            cnses_ = c_nses05
        ElseIf punInd = 6 Then
            cnses_ = c_nses06
        ElseIf punInd = 7 Then
            cnses_ = c_nses07
        ElseIf punInd = 8 Then
            cnses_ = c_nses08
        Else
            cnses_ = c_nses09
        End If
    End Function
    ''' <summary>
    ''' Ten-row accessor. An index outside 0 to 8 returns c_des09.
    ''' </summary>
    Public Function cdes_(punInd As Integer) As TextBox
        If punInd = 0 Then
            cdes_ = c_des00
        ElseIf punInd = 1 Then
            cdes_ = c_des01
        ElseIf punInd = 2 Then
            cdes_ = c_des02
        ElseIf punInd = 3 Then
            cdes_ = c_des03
        ElseIf punInd = 4 Then
            cdes_ = c_des04
        ElseIf punInd = 5 Then
            cdes_ = c_des05
        ElseIf punInd = 6 Then
            cdes_ = c_des06
        ElseIf punInd = 7 Then
            cdes_ = c_des07
        ElseIf punInd = 8 Then
            cdes_ = c_des08
        Else
            cdes_ = c_des09
        End If
    End Function
    ''' <summary>
    ''' Ten-row accessor. An index outside 0 to 8 returns c_tipver09.
    ''' </summary>
    Public Function ctipver_(punInd As Integer) As TextBox
        If punInd = 0 Then
            ctipver_ = c_tipver00
        ElseIf punInd = 1 Then
            ctipver_ = c_tipver01
        ElseIf punInd = 2 Then
            ctipver_ = c_tipver02
        ElseIf punInd = 3 Then
            ctipver_ = c_tipver03
        ElseIf punInd = 4 Then
            ctipver_ = c_tipver04
        ElseIf punInd = 5 Then
            ctipver_ = c_tipver05
        ElseIf punInd = 6 Then
            ctipver_ = c_tipver06
        ElseIf punInd = 7 Then
            ctipver_ = c_tipver07
        ElseIf punInd = 8 Then
            ctipver_ = c_tipver08
        Else
            ctipver_ = c_tipver09
        End If
    End Function
    ''' <summary>
    ''' Ten-row accessor used by chbChanged. An index outside 0 to 8 returns c_selCas09.
    ''' </summary>
    Public Function cselcas_(punInd As Integer) As CheckBox
        If punInd = 0 Then
            cselcas_ = c_selCas00
        ElseIf punInd = 1 Then
            cselcas_ = c_selCas01
        ElseIf punInd = 2 Then
            cselcas_ = c_selCas02
        ElseIf punInd = 3 Then
            cselcas_ = c_selCas03
        ElseIf punInd = 4 Then
            cselcas_ = c_selCas04
        ElseIf punInd = 5 Then
            cselcas_ = c_selCas05
        ElseIf punInd = 6 Then
            cselcas_ = c_selCas06
        ElseIf punInd = 7 Then
            cselcas_ = c_selCas07
        ElseIf punInd = 8 Then
            cselcas_ = c_selCas08
        Else
            cselcas_ = c_selCas09
        End If
    End Function
    ''' <summary>
    ''' Five-row accessor for the base member boxes. Any index other than 0 to 3 returns row 04,
    ''' which is why callers keep to the range 0 to ni31_numeroastebase-1.
    ''' </summary>
    Public Function cnomeastabase_(punInd As Integer) As TextBox
        If punInd = 0 Then
            cnomeastabase_ = c_nomeastabase00
        ElseIf punInd = 1 Then
            cnomeastabase_ = c_nomeastabase01
        ElseIf punInd = 2 Then
            cnomeastabase_ = c_nomeastabase02
        ElseIf punInd = 3 Then
            cnomeastabase_ = c_nomeastabase03
        Else
            cnomeastabase_ = c_nomeastabase04
        End If
    End Function
    ''' <summary>
    ''' Five-row accessor for the member string boxes, with the same fallthrough to row 04.
    ''' </summary>
    Public Function cstringanomiaste_(punInd As Integer) As TextBox
        If punInd = 0 Then
            cstringanomiaste_ = c_stringanomiaste00
        ElseIf punInd = 1 Then
            cstringanomiaste_ = c_stringanomiaste01
        ElseIf punInd = 2 Then
            cstringanomiaste_ = c_stringanomiaste02
        ElseIf punInd = 3 Then
            cstringanomiaste_ = c_stringanomiaste03
        Else
            cstringanomiaste_ = c_stringanomiaste04
        End If
    End Function
    ''' <summary>
    ''' Three-component accessor. Index 0 and 1 pick their box, and any other value gives component
    ''' 2.
    ''' </summary>
    Public Function c_assirisOri_(punInd As Integer) As TextBox
        If punInd = 0 Then
            c_assirisOri_ = c_assiris_ori0
        ElseIf punInd = 1 Then
            c_assirisOri_ = c_assiris_ori1
        Else
            c_assirisOri_ = c_assiris_ori2
        End If
    End Function
    ''' <summary>
    ''' X axis accessor with the same three-way fallthrough to component 2.
    ''' </summary>
    Public Function c_assirisX_(punInd As Integer) As TextBox
        If punInd = 0 Then
            c_assirisX_ = c_assiris_X0
        ElseIf punInd = 1 Then
            c_assirisX_ = c_assiris_X1
        Else
            c_assirisX_ = c_assiris_X2
        End If
    End Function
    ''' <summary>
    ''' Y axis accessor with the same three-way fallthrough to component 2.
    ''' </summary>
    Public Function c_assirisY_(punInd As Integer) As TextBox
        If punInd = 0 Then
            c_assirisY_ = c_assiris_Y0
        ElseIf punInd = 1 Then
            c_assirisY_ = c_assiris_Y1
        Else
            c_assirisY_ = c_assiris_Y2
        End If
    End Function

    ''' <summary>
    ''' Five-row accessor for the member combos read in cmbChanged. Any index other than 0 to 3
    ''' returns row 04.
    ''' </summary>
    Public Function castepundes_(punInd As Integer) As ComboBox
        If punInd = 0 Then
            castepundes_ = c_astepundes00
        ElseIf punInd = 1 Then
            castepundes_ = c_astepundes01
        ElseIf punInd = 2 Then
            castepundes_ = c_astepundes02
        ElseIf punInd = 3 Then
            castepundes_ = c_astepundes03
        Else
            castepundes_ = c_astepundes04
        End If

    End Function
    ''' <summary>
    ''' Five-row accessor for the member labels, with the same fallthrough to row 04.
    ''' </summary>
    Public Function clabelastabase_(punInd As Integer) As Label
        If punInd = 0 Then
            clabelastabase_ = c_labelastabase00
        ElseIf punInd = 1 Then
            clabelastabase_ = c_labelastabase01
        ElseIf punInd = 2 Then
            clabelastabase_ = c_labelastabase02
        ElseIf punInd = 3 Then
            clabelastabase_ = c_labelastabase03
        Else
            clabelastabase_ = c_labelastabase04
        End If
    End Function

    ''' <summary>
    ''' Rebuilds the text style list from scratch. Each call reports success in ritorno, and a 0
    ''' stops the sequence, leaving only the styles added before the failure.
    ''' </summary>
    Public Sub ni10_riempiStiliTesto(ByRef ritorno As Integer)
        ' Resetting the count first keeps repeated calls from appending duplicate styles.
        dqf.nroslt = 0
        Call dqf.aggiungiStileTesto("courier new", 2.0, 16711935, "disegno-assi", False, 0, 0, 0, ritorno)
        If ritorno = 0 Then Exit Sub
        Call dqf.aggiungiStileTesto("courier new", 4.0, ColInteroDaWin_(White), "numerazione-aste", False, 0, 0, NI40_NRORIG_CASI, ritorno)
        If ritorno = 0 Then Exit Sub
        Call dqf.aggiungiStileTesto("courier new", 4.0, ColInteroDaWin_(Red), "numerazione-nodi", False, 0, 0, NI40_NRORIG_CASI, ritorno)
        If ritorno = 0 Then Exit Sub

    End Sub
    ''' <summary>
    ''' Startup sequence: it reads the model files, applies defaults, reopens the saved panel and
    ''' refreshes both panels. Each read reports through ritorno, and a 0 closes the form and stops,
    ''' so later steps never run on incomplete data.
    ''' </summary>
    Public Sub ni10_impostazioni_iniziali(ByRef ritorno As Integer)
        'Lettura file stucture
        ni32_str3d.legstr(ge2_dir.dirlav, "struttur.str", ritorno, 1, 0)
        ' Close and Exit Sub sit on one line, so nothing after a failed structure read runs.
        If ritorno = 0 Then Me.Close() : Exit Sub
        'lettura files orientamenti e descrizioni aste
        ni32_oriem.legori(ge2_dir.dirlav, ritorno)
        If ritorno = 0 Then Me.Close() : Exit Sub
        'lettura descrizioni aste
        ni32_desast3d.legdesast(ge2_dir.dirlav, ritorno)
        If ritorno = 0 Then Me.Close() : Exit Sub
        'lettura descrizioni nodi
        ni32_desnod3d.legdesnod(ge2_dir.dirlav, ritorno)
        If ritorno = 0 Then Me.Close() : Exit Sub
        'lettura file casi
        ni32_casi3d.legcas(ge2_dir.dirlav, "", ritorno) '1 solo file di messaggi nell'intero programma
        If ritorno = 0 Then Me.Close() : Exit Sub
        '
        'imposta tutti su slu
        Call ni10_inizzializza_dati()
        'APRO FILE PRECEDENTI
        Dim nomeF As String
        ' The saved panel file lives in the same working directory as the model files.
        nomeF = ge2_dir.dirlav & "\" & "ni_pannello.ni0"
        ' The saved file is opened after the defaults are set, so any values it holds replace
        ' them, and the defaults remain in place otherwise.
        Call ni10_fil_aprifile(nomeF, 0)
        ' 
        'aggiorna pannello interforma
        Call NI10_pnn2_aggiorna_pannello_sollecitazioni(0)
        ' 
        Call ni10_pnn2_aggiorna_pannello_datinodi(1)
        '
    End Sub

    ''' <summary>
    ''' Turns on exactly the cases whose TIPOVER entry in the extra info text is "slu", compared
    ''' without regard to case. Every other case, including one with no TIPOVER entry, is turned
    ''' off.
    ''' </summary>
    Public Sub ni10_solo_casi_slu()
        'inizzzializzo tutti i casi il tipo= SLU
        For i As Integer = 0 To ni32_casi3d.nrocas_cas - 1
            Dim tipvC As String = estraistringadiretto_(ni32_casi3d.infagg_cas(i), "TIPOVER", "", 0, 0)
            If LCase(tipvC) = "slu" Then
                ni31_cas_attivo(i) = 1
            Else
                ni31_cas_attivo(i) = 0
            End If
        Next
        ' The active combination is reset to the first entry as well.
        ni31_cas_sesattivo = 0
    End Sub
    ''' <summary>
    ''' Sets every panel variable to its default. It runs before the saved panel file is opened, so
    ''' those defaults hold only when the file does not supply a value.
    ''' </summary>
    Public Sub ni10_inizzializza_dati()
        'DATI INIZIALI DI DEFAULT
        Call ni10_solo_casi_slu()

        ni31_descrizione = "Inviluppo sollecitazioni nodi ..."
        ' 
        '  pagina 1
        '    Scelta casi           nel form = vedi sopra
        ' 
        '  pagina 2
        '   Scelta aste
        ni31_nomenodobase = 0
        ' With zero base members, every loop bounded by ni31_numeroastebase runs zero times until
        ' the count combo changes.
        ni31_numeroastebase = 0 ' < = ni31_nrmaxastebase
        '   ni31_nomiastebase(i)  < = 0-ni30_nrn-1
        '   ni31_sel_stringanominodi< = ""
        '   ni31_sel_stringanomiaste(i)
        For i As Integer = 0 To 5 - 1
            ni31_nomiastebase(i) = 0
            ni31_sel_stringanomiaste(i) = ""
            ni31_sel_astePundes(i) = 0
            ni31_sel_tiposelezione = 0
        Next
        ni31_assiris_coordsuNodobase = 1
        ni31_assiris_reazioni = 0
        For i As Integer = 0 To 2
            ni31_assiris_origine(i) = 0
        Next
        ' The default reference axes are the global ones: X = (1,0,0) and Y = (0,1,0).
        ni31_assiris_X(0) = 1
        ni31_assiris_X(1) = 0
        ni31_assiris_X(2) = 0
        ni31_assiris_Y(0) = 0
        ni31_assiris_Y(1) = 1
        ni31_assiris_Y(2) = 0
        ni31_assiris_nomeasta = 1
        ni31_assiris_fineasta = 0
        ni31_sel_nodiPunDes = 0
    End Sub

    ''' <summary>
    ''' Rebuilds the results list, one row per solution. Each row holds its number, case,
    ''' combination, node, the six components and the extreme tags. When c_massimi is checked, only
    ''' rows holding at least one extreme are added.
    ''' </summary>
    Public Sub ni10_risultati()
        'Popola stringhe della tabella
        Dim nsol, nson As Integer
        Dim stringapt, stringaap As String
        stringapt = "" : stringaap = ""
        c_tabellarisultati.Items.Clear()
        ' Str puts a leading space before non-negative numbers, so the total appears with one
        ' blank in front.
        c_soltot.Text = Str(n33_nrosol)
        c_titoloTabella.Visible = True
        c_titoloTabella.Text = " N   Caso   Nodo     Fx       Fy       Fz        Mx         My         Mz       Minimi       Massimi"
        For nsol = 0 To n33_nrosol - 1 'ciclo sulle soluzioni
            'grandezze riferite alla soluzione in esame ***********************************
            '     n33_caso(nsol)  sestetto  nodo , disponibili per la soluzione in esame ***********************
            stringapt = formatta2_(nsol + 1, "(FD_03)(NP_1)(SC_|)", 1.0)
            stringapt &= formatta2_(n33_caso(nsol), "(FD_03)(NP_1)(SC_-)", 1.0)
            ' The combination index is also shown counting from 1.
            stringapt &= formatta2_(n33_sestetto(nsol) + 1, "(FD_02)(NP_1)(SC_|)", 1.0)
            stringapt &= formatta2_(n33_nodo(nsol), "(FD_06)(NP_1)(SC_|)", 1.0)
            ' The three forces and the three moments use two different field codes, so the columns
            ' line up under the header.
            For nson = 0 To 2 'ciclo sulle sollecitazioni
                ' The separator after each value is "!" when this solution holds an extreme of
                ' that component, and "|" otherwise.
                stringaap = "(FD_08)(DV_01)(SC_" & ni10_simbolopermax(nsol, nson) & ")"
                stringapt &= formatta2_(n33_sollec(nson, nsol), stringaap, 1.0)
            Next
            For nson = 3 To 5 'ciclo sulle sollecitazioni
                stringaap = "(FD_10)(DV_01)(SC_" & ni10_simbolopermax(nsol, nson) & ")"
                stringapt &= formatta2_(n33_sollec(nson, nsol), stringaap, 1.0)
            Next
            ' stringaap is reused here as an output. It is replaced by the two tag groups, and sss
            ' is 1 when the solution holds any extreme.
            Dim sss As Integer = ni10_sttringapermax(nsol, stringaap)
            ' With c_massimi unchecked every row is added. With it checked, only rows where sss is
            ' 1 are kept.
            If sss = 1 Or Not c_massimi.Checked Then
                stringapt &= stringaap
                c_tabellarisultati.Items.Add(stringapt)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Looks up the solution indices stored for this component in both rows of n33_punmax (printed
    ''' under the Minimi and Massimi headings). A match in either row gives "!".
    ''' </summary>
    Public Function ni10_simbolopermax(punsol As Integer, punsfo As Integer) As String
        If n33_punmax(0, punsfo) = punsol Then
            Return "!"
        ElseIf n33_punmax(1, punsfo) = punsol Then
            Return "!"
        Else
            Return "|"
        End If
    End Function
    ''' <summary>
    ''' Builds two fixed-width groups of six 2-character slots in the order Fx Fy Fz Mx My Mz, each
    ''' group closed by "|". Blank slots keep the columns aligned. Example: a solution matching row
    ''' 0 for Fy and row 1 for Mz gives "  Fy        |          Mz|" and returns 1.
    ''' </summary>
    Public Function ni10_sttringapermax(punsol As Integer, Optional ByRef stringacoda As String = "") As Integer
        ' Colorito stays 0 unless at least one slot matches. The caller uses it to decide whether
        ' to keep the row.
        Dim Colorito As Integer = 0
        Dim w As String = ""
        If n33_punmax(0, 0) = punsol Then
            w = w & "Fx" : Colorito = 1
        Else
            w = w & "  "
        End If
        If n33_punmax(0, 1) = punsol Then
            w = w & "Fy" : Colorito = 1
        Else
            w = w & "  "
        End If
        If n33_punmax(0, 2) = punsol Then
            w = w & "Fz" : Colorito = 1
        Else
            w = w & "  "
        End If
        If n33_punmax(0, 3) = punsol Then
            w = w & "Mx" : Colorito = 1
        Else
            w = w & "  "
        End If
        If n33_punmax(0, 4) = punsol Then
            w = w & "My" : Colorito = 1
        Else
            w = w & "  "
        End If
        If n33_punmax(0, 5) = punsol Then
            w = w & "Mz" : Colorito = 1
        Else
            w = w & "  "
        End If
        ' End of the first group, which holds the matches in row 0 of n33_punmax.
        w = w & "|"
        If n33_punmax(1, 0) = punsol Then
            w = w & "Fx" : Colorito = 1
        Else
            w = w & "  "
        End If
        If n33_punmax(1, 1) = punsol Then
            w = w & "Fy" : Colorito = 1
        Else
            w = w & "  "
        End If
        If n33_punmax(1, 2) = punsol Then
            w = w & "Fz" : Colorito = 1
        Else
            w = w & "  "
        End If
        If n33_punmax(1, 3) = punsol Then
            w = w & "Mx" : Colorito = 1
        Else
            w = w & "  "
        End If
        If n33_punmax(1, 4) = punsol Then
            w = w & "My" : Colorito = 1
        Else
            w = w & "  "
        End If
        If n33_punmax(1, 5) = punsol Then
            w = w & "Mz" : Colorito = 1
        Else
            w = w & "  "
        End If
        ' End of the second group, which holds the matches in row 1.
        w = w & "|"
        ' The tag text goes back through the ByRef argument, while the return value only says
        ' whether anything matched.
        stringacoda = w
        Return Colorito
    End Function

#End Region

End Class
