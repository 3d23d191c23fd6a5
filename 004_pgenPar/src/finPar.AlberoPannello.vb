' Builds a two-level menu tree from the gp2_dt menu tables. For the selected submenu, it fills a
' fixed set of row controls with that submenu's parameters, one per row, paged by a scrollbar.
' Each row is reached through indexer functions such as cDescr_, and it keeps its ppaSM position
' in cIndice_ and its parameter number in cParametro_; the edit, colour, check and default
' handlers read these back to find what to change in gp2_dt. Typed values are validated per
' parameter type and written into VuteI, VuteD or VuteS. The shared flag disattClickLoc is set to
' 1 while code itself changes controls, so the TextChanged, AfterSelect and other events this
' causes are ignored; each routine here that sets it clears it again at its end. The accept and
' cancel buttons report the outcome through gp2_accettato and close the parent form, optionally
' saving gp2_dt first.
Imports System.Drawing.Drawing2D
Imports System.Math
Imports p_genPar.VarBan

Partial Public Class finPar
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Maps a row number to that row's description box: 0 to 13 pick their own box, and every other
    ''' value, including negatives and anything above 14, falls through to c_descr14.
    ''' </summary>
    Public Function cDescr_(ByVal punInd As Integer) As TextBox
        If punInd = 0 Then Return c_descr00
        If punInd = 1 Then Return c_descr01
        If punInd = 2 Then Return c_descr02
        If punInd = 3 Then Return c_descr03
        If punInd = 4 Then Return c_descr04
        If punInd = 5 Then Return c_descr05
        If punInd = 6 Then Return c_descr06
        If punInd = 7 Then Return c_descr07
        If punInd = 8 Then Return c_descr08
        If punInd = 9 Then Return c_descr09
        If punInd = 10 Then Return c_descr10
        If punInd = 11 Then Return c_descr11
        If punInd = 12 Then Return c_descr12
        If punInd = 13 Then Return c_descr13
        Return c_descr14
    End Function

    ''' <summary>
    ''' Opens a colour dialog for the row's parameter and, on OK, stores the chosen colour as an
    ''' integer in VuteI and repaints the row. The parameter number comes from the row's cParametro_
    ''' text, which riempiRiga wrote, so the row must have been filled first.
    ''' </summary>
    Sub coloreClick(ByVal punrig As Integer)
        Dim VariantePar As Integer
        Dim coldi As ColorDialog
        If disattClickLoc = 1 Then Exit Sub
        VariantePar = cParametro_(punrig).Text
        coldi = New ColorDialog
        coldi.AllowFullOpen = False
        ' The dialog's custom colour slots are the eight colours ColInteroDaPrinera_ gives for
        ' indices 0 to 7, and AllowFullOpen False keeps the custom-colour editor closed.
        coldi.CustomColors = New Integer() {VarieBanDrawing.ColInteroDaPrinera_(0), VarieBanDrawing.ColInteroDaPrinera_(1), VarieBanDrawing.ColInteroDaPrinera_(2), VarieBanDrawing.ColInteroDaPrinera_(3), VarieBanDrawing.ColInteroDaPrinera_(4), VarieBanDrawing.ColInteroDaPrinera_(5), VarieBanDrawing.ColInteroDaPrinera_(6), VarieBanDrawing.ColInteroDaPrinera_(7)}
        coldi.ShowHelp = False
        ' Preselecting the swatch's current BackColor means pressing OK without changes writes the
        ' same colour back.
        coldi.Color = cCol_(punrig).BackColor
        If coldi.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Unlike typed integers, no limit check is made here; Cancel leaves both VuteI and the
            ' row untouched.
            gp2_dt.VuteI(VariantePar) = VarieBanDrawing.ColInteroDaWin_(coldi.Color)
            riempiRiga(punrig)
        End If
    End Sub
    ''' <summary>
    ''' Escape discards the typed text by refilling the row from the stored value. Enter validates
    ''' the text and stores it if it passes.
    ''' </summary>
    Sub valoreKeyDown(ByVal punrig As Integer, ByVal e As System.Windows.Forms.KeyEventArgs)
        If disattClickLoc = 1 Then Exit Sub
        If e.KeyCode = Keys.Escape Then
            riempiRiga(punrig)
        ElseIf e.KeyCode = Keys.Enter Then
            valoreDaTextBoxSeBuono(punrig, 1)
        End If
    End Sub
    ''' <summary>
    ''' Runs on every keystroke only to recolour the text, with assegna left at 0, so nothing
    ''' reaches gp2_dt until Enter or loss of focus.
    ''' </summary>
    Sub valoreextChanged(ByVal punrig As Integer)
        If disattClickLoc = 1 Then Exit Sub
        valoreDaTextBoxSeBuono(punrig)
    End Sub
    ''' <summary>
    ''' Leaving the box commits it just as Enter does.
    ''' </summary>
    Sub valoreLostFocus(ByVal punrig As Integer)
        If disattClickLoc = 1 Then Exit Sub
        valoreDaTextBoxSeBuono(punrig, 1)
    End Sub

    ''' <summary>
    ''' Validates row punrig's text against the parameter's type and limits and colours it. When
    ''' assegna is 1 it also writes the value to gp2_dt and rewrites the box. buono comes back as -1
    ''' for an unknown type, 0 for a value out of limits and 1 otherwise.
    ''' </summary>
    Sub valoreDaTextBoxSeBuono(ByVal punrig As Integer, Optional ByVal assegna As Integer = 0, Optional ByRef buono As Integer = 1)
        Dim VariantePar As Integer
        Dim valore_i As Integer
        Dim valore_d As Double
        Dim valore_u As String = ""
        ' Set before the box can be rewritten, so the rewrite at the end does not raise
        ' TextChanged back into this routine.
        disattClickLoc = 1
        buono = -1
        VariantePar = cParametro_(punrig).Text
        If gp2_dt.tipo(VariantePar) = 0 Then
            ' Val reads the leading number and ignores the rest, always with '.' as decimal point:
            ' "12abc" gives 12, "2,5" gives 2 and "" gives 0. CInt then rounds half to even, so
            ' "2.5" gives 2 and "3.5" gives 4. A value beyond the Integer range is treated as
            ' out of limits.
            valore_d = Val(cValore_(punrig).Text)
            ' Clamping to the Integer range first keeps CInt from overflowing, while the check
            ' that follows still tests the unclamped valore_d.
            valore_i = CInt(Max(Integer.MinValue, Min(Integer.MaxValue, valore_d)))
            ' A limit applies only when its flag, EsiLiS or EsiLiI, is 1. For example, with LimSuI
            ' 100 and EsiLiS 1, the text "150" gives buono 0 and VuteI keeps its old value.
            If valore_d > Integer.MaxValue Or valore_d < Integer.MinValue Or (gp2_dt.EsiLiS(VariantePar) = 1 And valore_i > gp2_dt.LimSuI(VariantePar)) Or (gp2_dt.EsiLiI(VariantePar) = 1 And valore_i < gp2_dt.LimInI(VariantePar)) Then
                buono = 0
            Else
                buono = 1
                If assegna = 1 Then gp2_dt.VuteI(VariantePar) = valore_i
            End If
            ' valore_u always takes the stored value, not the typed one, so a commit of a rejected
            ' entry puts the previous value back in the box.
            valore_u = gp2_dt.VuteI(VariantePar)
        ElseIf gp2_dt.tipo(VariantePar) = 1 Then
            ' Types 1, 2 and 3 share the integer slot and are accepted without any limit check.
            valore_i = CInt(Val(cValore_(punrig).Text))
            buono = 1
            If assegna = 1 Then gp2_dt.VuteI(VariantePar) = valore_i
            valore_u = gp2_dt.VuteI(VariantePar)
        ElseIf gp2_dt.tipo(VariantePar) = 2 Then
            valore_i = CInt(Val(cValore_(punrig).Text))
            buono = 1
            If assegna = 1 Then gp2_dt.VuteI(VariantePar) = valore_i
            valore_u = gp2_dt.VuteI(VariantePar)
        ElseIf gp2_dt.tipo(VariantePar) = 3 Then
            valore_i = CInt(Val(cValore_(punrig).Text))
            buono = 1
            If assegna = 1 Then gp2_dt.VuteI(VariantePar) = valore_i
            valore_u = gp2_dt.VuteI(VariantePar)
        ElseIf gp2_dt.tipo(VariantePar) = 11 Then
            valore_d = Val(cValore_(punrig).Text)
            ' Double limits use LimSuD and LimInD, under the same EsiLiS and EsiLiI flags as
            ' integers.
            If (gp2_dt.EsiLiS(VariantePar) = 1 And valore_d > gp2_dt.LimSuD(VariantePar)) Or (gp2_dt.EsiLiI(VariantePar) = 1 And valore_d < gp2_dt.LimInD(VariantePar)) Then
                buono = 0
            Else
                buono = 1
                If assegna = 1 Then gp2_dt.VuteD(VariantePar) = valore_d
            End If
            valore_u = gp2_dt.VuteD(VariantePar)
        ElseIf gp2_dt.tipo(VariantePar) = 21 Then
            ' Strings are stored exactly as typed, with no limits.
            valore_u = cValore_(punrig).Text
            buono = 1
            If assegna = 1 Then gp2_dt.VuteS(VariantePar) = valore_u
            valore_u = gp2_dt.VuteS(VariantePar)
        End If
        ' buono still at -1 means none of the six known type codes matched.
        If buono = -1 Then
            MsgBox("Errore interno: tipo parametro non trovato.", MsgBoxStyle.Exclamation, TITOLOLOC)
        ElseIf assegna = 1 Then
            cValore_(punrig).Text = valore_u
            cValore_(punrig).ForeColor = colFontOK
        ElseIf buono = 1 Then
            cValore_(punrig).ForeColor = colFontOK
        Else
            cValore_(punrig).ForeColor = colFontNO
        End If
        disattClickLoc = 0
    End Sub

    ''' <summary>
    ''' Shows the parameter's number, type, current value and default in a Yes/No box and restores
    ''' the default on Yes. For type 1, an extra line is built by converting VuteI to a Windows
    ''' colour and passing it through ColPrineraDaWin_.
    ''' </summary>
    Sub parametroClick(ByVal punrig As Integer)
        Dim risp As Integer
        Dim VariantePar As Integer
        VariantePar = cParametro_(punrig).Text
        Dim testoMsgBox As String = "Nro par.: " & VariantePar
        testoMsgBox = testoMsgBox & vbCr & "Tipo    : " & tipoStringaLunga_(gp2_dt.tipo(VariantePar))
        testoMsgBox = testoMsgBox & vbCr & "Valore  : " & valUteStringa_(VariantePar)
        If gp2_dt.tipo(VariantePar) = 1 Then
            testoMsgBox = testoMsgBox & vbCr & "Colore Dolmenplan associato: " & VarieBanDrawing.ColPrineraDaWin_(VarieBanDrawing.ColWinDaIntero_(gp2_dt.VuteI(VariantePar)), 8)
        End If
        testoMsgBox = testoMsgBox & vbCr & "Default : " & valPreStringa_(VariantePar)
        testoMsgBox = testoMsgBox & vbCr & "Impostare il valore di default ?"
        risp = MsgBox(testoMsgBox, vbYesNo, "Imposta valore di default")
        If risp <> vbYes Then Exit Sub
        ' All three slots are reset from VpreI, VpreD and VpreS regardless of type, so whichever
        ' slot the type uses gets its default.
        gp2_dt.VuteI(VariantePar) = gp2_dt.VpreI(VariantePar)
        gp2_dt.VuteD(VariantePar) = gp2_dt.VpreD(VariantePar)
        gp2_dt.VuteS(VariantePar) = gp2_dt.VpreS(VariantePar)
        riempiRiga(punrig)
    End Sub

    ''' <summary>
    ''' Stores the check state as an integer in VuteI and refills the whole panel rather than one
    ''' row. This matters because riempiRiga enables any row whose punAtt points at this parameter
    ''' from this same VuteI value.
    ''' </summary>
    Sub checkChanged(ByVal punrig As Integer)
        Dim VariantePar As Integer
        If disattClickLoc = 1 Then Exit Sub
        VariantePar = cParametro_(punrig).Text
        gp2_dt.VuteI(VariantePar) = VarieBanali.InteroDaBooleano_(cCheck_(punrig).Checked)
        ' With no argument, riempioPannello keeps the current scroll position, read from the first
        ' row's cIndice_.
        riempioPannello()
    End Sub

    ''' <summary>
    ''' Reads back the "m0 m1" pair that costruisciPannello writes into UltimoNodo_c, calling
    ''' VarieBanali.Valore_ once for each value on the same string variable.
    ''' </summary>
    Sub pannelloAttuale(ByRef m0 As Integer, ByRef m1 As Integer)
        Dim tx As String = UltimoNodo_c.Text
        m0 = CInt(VarieBanali.Valore_(tx, " "))
        m1 = CInt(VarieBanali.Valore_(tx, " "))
    End Sub


    ''' <summary>
    ''' Turns the tree selection into menu indices. A top-level node gives its own index and m1 =
    ''' -1, while a child gives its parent's index and its own. It needs a selected node and assumes
    ''' the two-level tree that costruisciAlbero builds.
    ''' </summary>
    Sub nodoAttivo(ByRef m0 As Integer, ByRef m1 As Integer)
        Dim livello As Integer = menu_c.SelectedNode.Level
        If livello = 0 Then : m0 = menu_c.SelectedNode.Index : m1 = -1
        Else : m0 = menu_c.SelectedNode.Parent.Index : m1 = menu_c.SelectedNode.Index
        End If
    End Sub


    ''' <summary>
    ''' Hides all MAXRIGHE rows, as happens when a top-level node is shown.
    ''' </summary>
    Sub nascondiControlli()
        Dim i As Integer
        For i = 0 To MAXRIGHE - 1
            visualizzaRiga(i, False)
        Next i
    End Sub

    ''' <summary>
    ''' Shows or hides the seven controls of a row together; riempiRiga then decides one by one
    ''' which of them stay visible.
    ''' </summary>
    Sub visualizzaRiga(ByVal punrig As Integer, ByVal cosa As Boolean)
        cIndice_(punrig).Visible = cosa
        cCheck_(punrig).Visible = cosa
        cValore_(punrig).Visible = cosa
        cCol_(punrig).Visible = cosa
        cParametro_(punrig).Visible = cosa
        cInfo_(punrig).Visible = cosa
        cDescr_(punrig).Visible = cosa
    End Sub

    ''' <summary>
    ''' Enables or disables the seven controls of a row together.
    ''' </summary>
    Sub abilitaRiga(ByVal punrig As Integer, ByVal cosa As Boolean)
        cIndice_(punrig).Enabled = cosa
        cCheck_(punrig).Enabled = cosa
        cValore_(punrig).Enabled = cosa
        cCol_(punrig).Enabled = cosa
        cParametro_(punrig).Enabled = cosa
        cInfo_(punrig).Enabled = cosa
        cDescr_(punrig).Enabled = cosa
    End Sub

    ''' <summary>
    ''' Rebuilds the tree and then the panel for (m0, m1), checking ritorno after each step and
    ''' stopping when it is 0.
    ''' </summary>
    Sub costruisciTutto(ByVal m0 As Integer, ByVal m1 As Integer, ByRef ritorno As Integer)
        costruisciAlbero(ritorno)
        If ritorno = 0 Then Exit Sub
        costruisciPannello(m0, m1, ritorno)
        If ritorno = 0 Then Exit Sub
    End Sub
    ''' <summary>
    ''' Recreates the tree from gp2_dt, with one top node per desMe0 entry and nroMe1 children
    ''' labelled from deCMe1. Nodes are added in index order, so the Index values that nodoAttivo
    ''' reads map straight back to the gp2_dt tables.
    ''' </summary>
    Sub costruisciAlbero(ByRef ritorno As Integer)
        Dim i0 As Integer
        Dim i1 As Integer
        Dim ptnod As TreeNode
        ritorno = 1
        ' Clearing and adding nodes can change the selection, so the flag keeps AfterSelect from
        ' rebuilding the panel midway.
        disattClickLoc = 1
        menu_c.Nodes.Clear()
        For i0 = 0 To gp2_dt.nroMe0 - 1
            ptnod = New TreeNode(gp2_dt.desMe0(i0))
            For i1 = 0 To gp2_dt.nroMe1(i0) - 1
                ptnod.Nodes.Add(gp2_dt.deCMe1(i0, i1))
            Next i1
            menu_c.Nodes.Add(ptnod)
        Next i0
        disattClickLoc = 0
    End Sub


    ''' <summary>
    ''' Shows the panel for menu position (m0, m1), where m0 = -1 means take the position from the
    ''' tree selection. The pair is saved in UltimoNodo_c for pannelloAttuale.
    ''' </summary>
    Sub costruisciPannello(ByVal m0 As Integer, ByVal m1 As Integer, Optional ByRef ritorno As Integer = 0)
        ritorno = 1
        If m0 = -1 Then nodoAttivo(m0, m1)
        UltimoNodo_c.Text = m0 & " " & m1
        ' A top-level node only changes the title and hides every row, and simboli_c keeps its
        ' previous text.
        If m1 = -1 Then
            titolo_c.Text = gp2_dt.desMe0(m0)
            nascondiControlli()
            Exit Sub
        Else
            ' The title uses deLMe1, whereas the tree labels use deCMe1.
            titolo_c.Text = gp2_dt.desMe0(m0) & " - " & gp2_dt.deLMe1(m0, m1)
            simboli_c.Text = gp2_dt.simMe1(m0, m1)
            disattClickLoc = 1
            ' Selecting the node under the flag keeps the tree in step with the panel when this is
            ' called from code, without AfterSelect calling back into this routine.
            menu_c.Nodes(m0).Nodes(m1).TreeView.SelectedNode = menu_c.Nodes(m0).Nodes(m1)
            disattClickLoc = 0
            ' ppaSM and npaSM must be rebuilt before riempioPannello reads them.
            parametrisottomenu(m0, m1)
            riempioPannello()
        End If
    End Sub

    ''' <summary>
    ''' Sets every child node's background back to white, assigning the colour only where it
    ''' differs; top-level nodes are left alone.
    ''' </summary>
    Sub sbiancoAlbero()
        Dim i0 As Integer
        Dim i1 As Integer
        disattClickLoc = 1
        For i0 = 0 To menu_c.Nodes.Count - 1
            For i1 = 0 To menu_c.Nodes(i0).Nodes.Count - 1
                If menu_c.Nodes(i0).Nodes(i1).BackColor <> Color.White Then
                    menu_c.Nodes(i0).Nodes(i1).BackColor = Color.White
                End If
            Next i1
        Next i0
        disattClickLoc = 0
    End Sub
    ''' <summary>
    ''' Fills ppaSM with the numbers of the parameters whose punme0 and punme1 equal (m0, m1), sets
    ''' npaSM to their count, and sorts them by ascending posiz.
    ''' </summary>
    Sub parametrisottomenu(ByVal m0 As Integer, ByVal m1 As Integer)
        Dim i As Integer
        Dim j As Integer
        npaSM = 0
        For i = 0 To gp2_dt.nroPar - 1
            If gp2_dt.punme0(i) = m0 And gp2_dt.punme1(i) = m1 Then
                npaSM = npaSM + 1
                ppaSM(npaSM - 1) = i
            End If
        Next i
        ' Exchange sort: each position i is compared with every later j and swapped when out of
        ' order. For example, posiz 30, 10, 20 becomes 10, 30, 20 after the first pass and 10, 20,
        ' 30 after the second. The order only changes if VarieBanali.scambio swaps its two
        ' arguments in place.
        For i = 0 To npaSM - 2
            For j = i + 1 To npaSM - 1
                If gp2_dt.posiz(ppaSM(i)) > gp2_dt.posiz(ppaSM(j)) Then
                    VarieBanali.scambio(ppaSM(i), ppaSM(j))
                End If
            Next j
        Next i
    End Sub

    ''' <summary>
    ''' Fills the rows from ppaSM starting at entry punpri and shows or hides the scrollbar. When
    ''' punpri is -1, the current first entry is taken from the first row's cIndice_ text, which Val
    ''' turns into 0 when it is empty.
    ''' </summary>
    Sub riempioPannello(Optional ByVal punpri As Integer = -1)
        Dim i As Integer
        Dim j As Integer
        disattClickLoc = 1
        If punpri = -1 Then punpri = Val(cIndice_(0).Text)
        ' When every parameter fits, paging is off and the list always starts at entry 0.
        If npaSM <= MAXRIGHE Then
            punpri = 0
            c_scroollbar.Visible = False
        Else
            ' Pulls punpri back so the last page is full. For example, with MAXRIGHE 15, npaSM 25
            ' and punpri 20, k is 5 and punpri becomes 10, showing entries 10 to 24.
            Dim k As Integer = npaSM - punpri
            If MAXRIGHE > k Then punpri = punpri - (MAXRIGHE - k)
            If punpri < 0 Then punpri = 0
            ' With Maximum at npaSM - 1 and LargeChange at MAXRIGHE, the highest value a user can
            ' reach by scrolling is npaSM - MAXRIGHE, the same limit the clamp above applies.
            c_scroollbar.LargeChange = MAXRIGHE
            c_scroollbar.SmallChange = MAXRIGHE

            c_scroollbar.Minimum = 0
            c_scroollbar.Maximum = npaSM - 1

            c_scroollbar.Value = punpri
            c_scroollbar.Visible = True
        End If
        disattClickLoc = 0
        ' j runs from punpri to punpri + MAXRIGHE - 1, and rows past the end of ppaSM are hidden
        ' instead of filled.
        j = punpri - 1
        For i = 0 To MAXRIGHE - 1
            j = j + 1
            If j >= npaSM Then
                visualizzaRiga(i, False)
            Else
                riempiRiga(i, j)
            End If
        Next i
    End Sub


    ''' <summary>
    ''' Paints one row for one parameter. With PparSM given, the parameter is ppaSM(PparSM); with
    ''' -1, the row is refreshed for the parameter it already shows, read from its own cIndice_ and
    ''' cParametro_ text.
    ''' </summary>
    Sub riempiRiga(ByVal punrig As Integer, Optional ByVal PparSM As Integer = -1)
        Dim VariantePar As Integer
        Dim EsisteCheck As Boolean = False
        Dim EsisteValore As Boolean = True
        Dim EsisteColore As Boolean = False
        Dim LarVal As Integer = 153
        Dim PrimoValore As Boolean = True
        Dim abilitRiga As Boolean
        disattClickLoc = 1
        If PparSM = -1 Then
            PparSM = cIndice_(punrig).Text
            VariantePar = cParametro_(punrig).Text
        Else
            VariantePar = ppaSM(PparSM)
        End If
        ' punAtt names another parameter whose VuteI, converted by BooleanoDaIntero_, decides
        ' whether this row is enabled. A value of -1 means the row has no such dependency and is
        ' always enabled.
        If gp2_dt.punAtt(VariantePar) <> -1 Then
            abilitRiga = VarieBanali.BooleanoDaIntero_(gp2_dt.VuteI(gp2_dt.punAtt(VariantePar)))
        Else
            abilitRiga = True
        End If
        abilitaRiga(punrig, abilitRiga)
        cIndice_(punrig).Text = PparSM
        ' Type 3 shows only the check box. Types 1 and 2 show the number in a narrower box, 110
        ' instead of 153, next to a colour swatch built from the same integer.
        If gp2_dt.tipo(VariantePar) = 3 Then
            cCheck_(punrig).Checked = VarieBanali.BooleanoDaIntero_(gp2_dt.VuteI(VariantePar))
            EsisteCheck = True
            EsisteValore = False
        ElseIf gp2_dt.tipo(VariantePar) = 0 Then
            cValore_(punrig).Text = gp2_dt.VuteI(VariantePar)
        ElseIf gp2_dt.tipo(VariantePar) = 1 Or gp2_dt.tipo(VariantePar) = 2 Then
            cValore_(punrig).Text = gp2_dt.VuteI(VariantePar)
            ' PrimoValore is cleared only for colour types, and below bln_tuttovero_ combines it
            ' with abilitRiga to set the value box's Enabled state.
            PrimoValore = False
            LarVal = 110
            EsisteColore = True
            cCol_(punrig).BackColor = VarieBanDrawing.ColWinDaIntero_(gp2_dt.VuteI(VariantePar))
        ElseIf gp2_dt.tipo(VariantePar) = 11 Then
            cValore_(punrig).Text = gp2_dt.VuteD(VariantePar)
        ElseIf gp2_dt.tipo(VariantePar) = 21 Then
            cValore_(punrig).Text = gp2_dt.VuteS(VariantePar)
        End If
        cIndice_(punrig).Visible = True
        cCheck_(punrig).Visible = EsisteCheck
        cValore_(punrig).Visible = EsisteValore
        cCol_(punrig).Visible = EsisteColore
        cParametro_(punrig).Visible = True
        cInfo_(punrig).Visible = True
        cDescr_(punrig).Visible = True
        cValore_(punrig).Width = LarVal
        ' Because this runs after abilitaRiga, it overrides the Enabled state that abilitaRiga
        ' gave the value box.
        cValore_(punrig).Enabled = VarieBanali.bln_tuttovero_(PrimoValore, abilitRiga)
        ' Writing the parameter number here is what lets the handlers and later refreshes find
        ' this row's parameter.
        cParametro_(punrig).Text = VariantePar
        cInfo_(punrig).Text = tipoStringaCorta_(gp2_dt.tipo(VariantePar))
        cDescr_(punrig).Text = gp2_dt.descri(VariantePar)
        If Len(cDescr_(punrig).Text) < 71 Then
        End If
        disattClickLoc = 0
    End Sub

    ''' <summary>
    ''' Short type code shown in the row's info box. Codes other than 0, 1, 2, 3, 11 and 21 give
    ''' "-", the same as a check box.
    ''' </summary>
    Function tipoStringaCorta_(ByVal tipo As Integer) As String
        If tipo = 0 Then Return "I"
        If tipo = 1 Then Return "CW"
        If tipo = 2 Then Return "CD"
        If tipo = 3 Then Return "-"
        If tipo = 11 Then Return "D"
        If tipo = 21 Then Return "S"
        Return "-"
    End Function

    ''' <summary>
    ''' Long type name used in the parametroClick message; unknown codes give "-".
    ''' </summary>
    Function tipoStringaLunga_(ByVal tipo As Integer) As String
        If tipo = 0 Then Return "intero"
        If tipo = 1 Then Return "colore windows"
        If tipo = 2 Then Return "colore prinera"
        If tipo = 3 Then Return "check box"
        If tipo = 11 Then Return "double"
        If tipo = 21 Then Return "stringa"
        Return "-"
    End Function

    ''' <summary>
    ''' Current value as text, taken from the slot the type uses: VuteI for codes 0 to 3, VuteD for
    ''' 11 and VuteS for 21.
    ''' </summary>
    Function valUteStringa_(ByVal punpar As Integer) As String
        If gp2_dt.tipo(punpar) = 0 Then Return gp2_dt.VuteI(punpar)
        If gp2_dt.tipo(punpar) = 1 Then Return gp2_dt.VuteI(punpar)
        If gp2_dt.tipo(punpar) = 2 Then Return gp2_dt.VuteI(punpar)
        If gp2_dt.tipo(punpar) = 3 Then Return gp2_dt.VuteI(punpar)
        If gp2_dt.tipo(punpar) = 11 Then Return gp2_dt.VuteD(punpar)
        If gp2_dt.tipo(punpar) = 21 Then Return gp2_dt.VuteS(punpar)
        Return "-"
    End Function
    ''' <summary>
    ''' Works like valUteStringa_ but reads the defaults VpreI, VpreD and VpreS.
    ''' </summary>
    Function valPreStringa_(ByVal punpar As Integer) As String
        If gp2_dt.tipo(punpar) = 0 Then Return gp2_dt.VpreI(punpar)
        If gp2_dt.tipo(punpar) = 1 Then Return gp2_dt.VpreI(punpar)
        If gp2_dt.tipo(punpar) = 2 Then Return gp2_dt.VpreI(punpar)
        If gp2_dt.tipo(punpar) = 3 Then Return gp2_dt.VpreI(punpar)
        If gp2_dt.tipo(punpar) = 11 Then Return gp2_dt.VpreD(punpar)
        If gp2_dt.tipo(punpar) = 21 Then Return gp2_dt.VpreS(punpar)
        Return "-"
    End Function
    ''' <summary>
    ''' Clears the flag once the control loads, so the row and tree handlers start reacting.
    ''' </summary>
    Private Sub principale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        disattClickLoc = 0
    End Sub

    ''' <summary>
    ''' Rebuilds the panel when a node is picked. Selections made by code are ignored through the
    ''' flag, and while PrimaEsecuzione is 1 the first event is swallowed and PrimaEsecuzione reset,
    ''' so later events are handled.
    ''' </summary>
    Private Sub menu_c_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles menu_c.AfterSelect
        Dim mm0 As Integer
        Dim mm1 As Integer
        If disattClickLoc = 1 Then Exit Sub
        If PrimaEsecuzione = 1 Then PrimaEsecuzione = 0 : Exit Sub
        nodoAttivo(mm0, mm1)
        costruisciPannello(mm0, mm1)
    End Sub

    Private Sub c_descr11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_descr11.TextChanged

    End Sub

    ''' <summary>
    ''' Each c_valoreNN handler forwards its row number, the NN in its name, to the shared routine
    ''' for that event.
    ''' </summary>
    Private Sub c_valore06_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_valore06.KeyDown
        valoreKeyDown(6, e)
    End Sub

    Private Sub c_valore06_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_valore06.TextChanged
        valoreextChanged(6)
    End Sub

    ''' <summary>
    ''' Rows 0 to 14 each pass LostFocus to valoreLostFocus with their own number.
    ''' </summary>
    Private Sub c_valore00_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_valore00.LostFocus
        valoreLostFocus(0)
    End Sub
    Private Sub c_valore01_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_valore01.LostFocus
        valoreLostFocus(1)
    End Sub
    Private Sub c_valore02_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_valore02.LostFocus
        valoreLostFocus(2)
    End Sub
    Private Sub c_valore03_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_valore03.LostFocus
        valoreLostFocus(3)
    End Sub
    Private Sub c_valore04_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_valore04.LostFocus
        valoreLostFocus(4)
    End Sub
    Private Sub c_valore05_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_valore05.LostFocus
        valoreLostFocus(5)
    End Sub
    Private Sub c_valore06_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_valore06.LostFocus
        valoreLostFocus(6)
    End Sub
    Private Sub c_valore07_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_valore07.LostFocus
        valoreLostFocus(7)
    End Sub
    Private Sub c_valore08_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_valore08.LostFocus
        valoreLostFocus(8)
    End Sub
    Private Sub c_valore09_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_valore09.LostFocus
        valoreLostFocus(9)
    End Sub
    Private Sub c_valore10_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_valore10.LostFocus
        valoreLostFocus(10)
    End Sub
    Private Sub c_valore11_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_valore11.LostFocus
        valoreLostFocus(11)
    End Sub
    Private Sub c_valore12_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_valore12.LostFocus
        valoreLostFocus(12)
    End Sub
    Private Sub c_valore13_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_valore13.LostFocus
        valoreLostFocus(13)
    End Sub
    Private Sub c_valore14_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_valore14.LostFocus
        valoreLostFocus(14)
    End Sub

    Private Sub c_valore00_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_valore00.TextChanged
        valoreextChanged(0)
    End Sub


    Private Sub c_valore00_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_valore00.KeyDown
        valoreKeyDown(0, e)
    End Sub

    Private Sub c_valore01_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_valore01.KeyDown
        valoreKeyDown(1, e)
    End Sub
    Private Sub c_valore02_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_valore02.KeyDown
        valoreKeyDown(2, e)
    End Sub
    Private Sub c_valore03_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_valore03.KeyDown
        valoreKeyDown(3, e)
    End Sub
    Private Sub c_valore04_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_valore04.KeyDown
        valoreKeyDown(4, e)
    End Sub
    Private Sub c_valore05_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_valore05.KeyDown
        valoreKeyDown(5, e)
    End Sub

    Private Sub c_valore07_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_valore07.KeyDown
        valoreKeyDown(7, e)
    End Sub
    Private Sub c_valore08_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_valore08.KeyDown
        valoreKeyDown(8, e)
    End Sub
    Private Sub c_valore09_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_valore09.KeyDown
        valoreKeyDown(9, e)
    End Sub
    Private Sub c_valore10_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_valore10.KeyDown
        valoreKeyDown(10, e)
    End Sub
    Private Sub c_valore11_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_valore11.KeyDown
        valoreKeyDown(11, e)
    End Sub
    Private Sub c_valore12_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_valore12.KeyDown
        valoreKeyDown(12, e)
    End Sub
    Private Sub c_valore13_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_valore13.KeyDown
        valoreKeyDown(13, e)
    End Sub
    Private Sub c_valore14_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_valore14.KeyDown
        valoreKeyDown(14, e)
    End Sub
    Private Sub c_valore01_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_valore01.TextChanged
        valoreextChanged(1)
    End Sub
    Private Sub c_valore02_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_valore02.TextChanged
        valoreextChanged(2)
    End Sub
    Private Sub c_valore03_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_valore03.TextChanged
        valoreextChanged(3)
    End Sub
    Private Sub c_valore04_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_valore04.TextChanged
        valoreextChanged(4)
    End Sub
    Private Sub c_valore05_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_valore05.TextChanged
        valoreextChanged(5)
    End Sub

    Private Sub c_valore07_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_valore07.TextChanged
        valoreextChanged(7)
    End Sub
    Private Sub c_valore08_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_valore08.TextChanged
        valoreextChanged(8)
    End Sub
    Private Sub c_valore09_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_valore09.TextChanged
        valoreextChanged(9)
    End Sub
    Private Sub c_valore10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_valore10.TextChanged
        valoreextChanged(10)
    End Sub
    Private Sub c_valore11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_valore11.TextChanged
        valoreextChanged(11)
    End Sub
    Private Sub c_valore12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_valore12.TextChanged
        valoreextChanged(12)
    End Sub
    Private Sub c_valore13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_valore13.TextChanged
        valoreextChanged(13)
    End Sub
    Private Sub c_valore14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_valore14.TextChanged
        valoreextChanged(14)
    End Sub

    ''' <summary>
    ''' Saves gp2_dt to gp2_nomefilPar if salva_c is checked, then sets gp2_accettato to 1 and
    ''' closes the parent form. Committed edits are already in gp2_dt by this point.
    ''' </summary>
    Private Sub accetta_c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles accetta_c.Click

        Dim risultato As Integer

        If salva_c.Checked Then
            gp3_salvadati(gp2_dt, gp2_nomefilPar, risultato)
        End If
        gp2_accettato = 1
        Me.ParentForm.Close()
    End Sub

    ''' <summary>
    ''' Sets gp2_accettato to 0 and closes the parent form; this routine does not itself restore
    ''' values already written to gp2_dt.
    ''' </summary>
    Private Sub annulla_c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles annulla_c.Click
        gp2_accettato = 0
        Me.ParentForm.Close()
    End Sub

    Private Sub c_col00_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Each swatch c_colNN opens the colour dialog for row NN.
    ''' </summary>
    Private Sub c_col01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_col01.Click
        coloreClick(1)
    End Sub

    Private Sub c_col02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_col02.Click
        coloreClick(2)
    End Sub

    Private Sub c_col03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_col03.Click
        coloreClick(3)
    End Sub

    Private Sub c_col04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_col04.Click
        coloreClick(4)
    End Sub
    Private Sub c_col05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_col05.Click
        coloreClick(5)
    End Sub
    Private Sub c_col06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_col06.Click
        coloreClick(6)
    End Sub
    Private Sub c_col07_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_col07.Click
        coloreClick(7)
    End Sub
    Private Sub c_col08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_col08.Click
        coloreClick(8)
    End Sub
    Private Sub c_col09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_col09.Click
        coloreClick(9)
    End Sub
    Private Sub c_col10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_col10.Click
        coloreClick(10)
    End Sub
    Private Sub c_col11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_col11.Click
        coloreClick(11)
    End Sub
    Private Sub c_col12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_col12.Click
        coloreClick(12)
    End Sub
    Private Sub c_col00_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_col00.Click
        coloreClick(0)
    End Sub
    Private Sub c_col13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_col13.Click
        coloreClick(13)
    End Sub
    Private Sub c_col14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_col14.Click
        coloreClick(14)
    End Sub

    Private Sub titolo_c_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
