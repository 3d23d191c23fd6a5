' Keeps the option panel of the classif_WICKHAM form in step with the values the form stores, and
' decides when bt_elabora may be used. Each radio-button handler records a coded index (wick_A1,
' wick_A2 or wick_B) and a descriptive text for the chosen option, then calls ImpostaControlli.
' ImpostaControlli asks AttivaDisattivaChek how many of the four scored parameters (A2, B, C and
' Rel) have a selection, and enables bt_elabora only when all four do. AttivaDisattivaChek reads
' the scores through the Parametro functions. Choosing an A1 option clears any A2 choice and
' enables one group box, so A2 must be picked again after A1 changes. AssegnaPalliniC and
' AssegnaPalliniRel work the other way round, checking the button that matches a stored index.
Imports System.Windows.Forms

Partial Public Class classif_WICKHAM
    Inherits System.Windows.Forms.Form

#Region "Opzioni"

    ''' <summary>
    ''' esegue il calcolo in base alle opzioni inserite
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AssegnaPalliniC()
        ' wick_C uses the same 1-24 order in which the C buttons are laid out. Indexes 1-12 cover
        ' the C1 block and 13-24 the C2 block, each 4 rows by 3 columns, so index n maps to row
        ' ((n-1) Mod 12)\3+1 and column (n-1) Mod 3+1. Example: 8 gives C1, row 3, column 2, which
        ' is bt_C1_3_2, and ParametroC scores that button 11. Values outside 0-24 leave every
        ' button as it was.
        Select Case wick_C
            Case 0
                ' Index 0 means no selection. Checking and then unchecking the first button leaves
                ' bt_C1_1_1 unchecked, and the brief True state raises its CheckedChanged twice.
                ' For radio buttons that share a container, the True step also unchecks whichever
                ' sibling was checked, so the group ends up empty.
                Me.bt_C1_1_1.Checked = True : Me.bt_C1_1_1.Checked = False
            Case 1
                Me.bt_C1_1_1.Checked = True
            Case 2
                Me.bt_C1_1_2.Checked = True
            Case 3
                Me.bt_C1_1_3.Checked = True
            Case 4
                Me.bt_C1_2_1.Checked = True
            Case 5
                Me.bt_C1_2_2.Checked = True
            Case 6
                Me.bt_C1_2_3.Checked = True
            Case 7
                Me.bt_C1_3_1.Checked = True
            Case 8
                Me.bt_C1_3_2.Checked = True
            Case 9
                Me.bt_C1_3_3.Checked = True
            Case 10
                Me.bt_C1_4_1.Checked = True
            Case 11
                Me.bt_C1_4_2.Checked = True
            Case 12
                Me.bt_C1_4_3.Checked = True
            Case 13
                Me.bt_C2_1_1.Checked = True
            Case 14
                Me.bt_C2_1_2.Checked = True
            Case 15
                Me.bt_C2_1_3.Checked = True
            Case 16
                Me.bt_C2_2_1.Checked = True
            Case 17
                Me.bt_C2_2_2.Checked = True
            Case 18
                Me.bt_C2_2_3.Checked = True
            Case 19
                Me.bt_C2_3_1.Checked = True
            Case 20
                Me.bt_C2_3_2.Checked = True
            Case 21
                Me.bt_C2_3_3.Checked = True
            Case 22
                Me.bt_C2_4_1.Checked = True
            Case 23
                Me.bt_C2_4_2.Checked = True
            Case 24
                Me.bt_C2_4_3.Checked = True
        End Select
    End Sub

    Public Sub AssegnaPalliniRel()
        ' wick_rel uses the codes that ParametroRel returns: 1 for rb_rmr and 2 for rb_q. Code 0
        ' clears the pair with the same check-then-uncheck step used for C index 0, and any other
        ' value changes nothing.
        Select Case wick_rel
            Case 0
                Me.rb_rmr.Checked = True : Me.rb_rmr.Checked = False
            Case 1
                Me.rb_rmr.Checked = True
            Case 2
                Me.rb_q.Checked = True
        End Select
    End Sub

    Public Sub ImpostaControlli()
        ' The count reaches 4 only when A2, B, C and Rel each return a positive score, so
        ' bt_elabora stays disabled until every one of those four groups has a choice. A1 is not
        ' part of the count. Because this call goes through AttivaDisattivaChek, it also refreshes
        ' the cb_ indicators, the m_ck flags and the stored scores on every option change.
        If Me.AttivaDisattivaChek() = 4 Then
            Me.bt_elabora.Enabled = True
        Else
            Me.bt_elabora.Enabled = False
        End If
    End Sub
    
    ''' <summary>
    ''' ritorna il numero di opzioni selezionate se ero già settato un valore non verrà resettato
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AttivaDisattivaChek() As Integer
        ' Each parameter is handled the same way. Its Parametro function is called once for the
        ' test and again for the value to store; both calls read the same buttons, so they give
        ' the same score. A result of -1 means nothing in that group is checked.
        Dim ck As Integer = 0

        '***************************************************************************
        'sezione disattiva Chek
        If ParametroA2() > 0 Then
            ' Only a positive score overwrites wick_A2_valore. Example: pick br_A2_1_2 (score 22)
            ' and then clear the group; wick_A2_valore still holds 22 while m_cka_cec and cb_A
            ' become False.
            wick_A2_valore = Me.ParametroA2()
            ' In both branches m_cka_cec ends equal to cb_A.Checked; the B, C and Rel blocks below
            ' keep the same pairing for their own flag and checkbox.
            m_cka_cec = True
            Me.cb_A.Checked = True
            ck += 1
        Else
            m_cka_cec = False
            Me.cb_A.Checked = False
        End If

        If ParametroB() > 0 Then
            wick_B_valore = Me.ParametroB()
            m_ckb_cec = True
            Me.cb_B.Checked = True
            ck += 1
        Else
            m_ckb_cec = False
            Me.cb_B.Checked = False
        End If

        ' C has 24 buttons spread over two blocks, but it adds at most 1 to the count, just like
        ' the smaller groups.
        If ParametroC() > 0 Then
            wick_C_valore = Me.ParametroC()
            m_ckc_cec = True
            Me.cb_C.Checked = True
            ck += 1
        Else
            m_ckc_cec = False
            Me.cb_C.Checked = False
        End If

        ' Rel has no stored score field here; only its flag, its indicator and the count are
        ' updated.
        If ParametroRel() > 0 Then
            m_ckrel_cec = True
            Me.cb_rel.Checked = True
            ck += 1
        Else
            m_ckrel_cec = False
            Me.cb_rel.Checked = False
        End If

        ' The result ranges from 0 to 4, one for each of A2, B, C and Rel that has a positive
        ' score.
        Return ck

    End Function

    ''' <summary>
    ''' abilita / disabilita parametri A1 
    ''' </summary>
    ''' <param name="tipo">tipo = 0->azzera selezione</param>
    ''' <remarks></remarks>
    Public Sub SceltaTipoA1_2(ByVal tipo As Integer)

        '1 2 3 e4 solo con quadro 1 A
        Me.AzzeraPalliniA2() 'in caso di variazione azzero le selezioni

        ' All four group boxes are disabled first, so that at most one is enabled afterwards. With
        ' tipo 0, or any value outside 1-4, none of them stays enabled.
        Me.gb_1.Enabled = False
        Me.gb_2.Enabled = False
        Me.gb_3.Enabled = False
        Me.gb_4.Enabled = False

        ' Case 0 is listed with no body, so tipo 0 only clears the A2 choice and disables the
        ' boxes.
        Select Case tipo
            Case 0
            Case 1
                Me.gb_1.Enabled = True
            Case 2
                Me.gb_2.Enabled = True
            Case 3
                Me.gb_3.Enabled = True
            Case 4
                Me.gb_4.Enabled = True
        End Select
        'A1 A2 e rel non hanno parametri su piu pallini
        Me.ImpostaControlli()

    End Sub

    ''' <summary>
    ''' recupera la valutazione delle opzioni
    ''' </summary>
    ''' <param name="azzera"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ParametroA2(Optional ByVal azzera As Boolean = False) As Integer
        ' -1 is the "no selection" result that AttivaDisattivaChek treats as unset, since every
        ' real score is positive.
        Dim a As Integer = -1
        ' With azzera set to True the buttons are not read and -1 is returned at once.
        If azzera = True Then Return a


        ' The tests are not exclusive, so if several buttons were checked the last one in this
        ' list would decide the score. The grid is 4 rows by 4 columns. Scores fall along each row
        ' and down each column, from 30 at br_A2_1_1 to 6 at br_A2_4_4; for example br_A2_2_3
        ' gives 13. Scores are not unique: 15 comes from both br_A2_1_3 and br_A2_4_2, so the
        ' button index is kept separately in wick_A2.
        If Me.br_A2_1_1.Checked = True Then a = 30
        If Me.br_A2_1_2.Checked = True Then a = 22
        If Me.br_A2_1_3.Checked = True Then a = 15
        If Me.br_A2_1_4.Checked = True Then a = 9
        If Me.br_A2_2_1.Checked = True Then a = 27
        If Me.br_A2_2_2.Checked = True Then a = 20
        If Me.br_A2_2_3.Checked = True Then a = 13
        If Me.br_A2_2_4.Checked = True Then a = 8
        If Me.br_A2_3_1.Checked = True Then a = 24
        If Me.br_A2_3_2.Checked = True Then a = 18
        If Me.br_A2_3_3.Checked = True Then a = 12
        If Me.br_A2_3_4.Checked = True Then a = 7
        If Me.br_A2_4_1.Checked = True Then a = 19
        If Me.br_A2_4_2.Checked = True Then a = 15
        If Me.br_A2_4_3.Checked = True Then a = 10
        If Me.br_A2_4_4.Checked = True Then a = 6

        Return a

    End Function

    ''' <summary>
    ''' Reads the B grid of 6 rows by 7 columns and returns the score of the checked button, or -1
    ''' when none is checked or when azzera is True. Scores rise with the row, from 9-13 in row 1 to
    ''' 37-45 in row 6. Example: rb_B_4_3 returns 36.
    ''' </summary>
    Public Function ParametroB(Optional ByVal azzera As Boolean = False) As Integer
        Dim a As Integer = -1
        If azzera = True Then Return a

        ' The columns follow the handler texts below. Columns 1-3 are the concordant dip ranges
        ' 0-20, 20-50 and 50-90, columns 4-5 are the discordant 20-50 and 50-90, and columns 6-7
        ' are the perpendicular 0-20 and 20-50. In every row, column 3 has the highest score.
        If Me.rb_B_1_1.Checked = True Then a = 9
        If Me.rb_B_1_2.Checked = True Then a = 11
        If Me.rb_B_1_3.Checked = True Then a = 13
        If Me.rb_B_1_4.Checked = True Then a = 10
        If Me.rb_B_1_5.Checked = True Then a = 12
        If Me.rb_B_1_6.Checked = True Then a = 9
        If Me.rb_B_1_7.Checked = True Then a = 9
        If Me.rb_B_2_1.Checked = True Then a = 13
        If Me.rb_B_2_2.Checked = True Then a = 16
        If Me.rb_B_2_3.Checked = True Then a = 19
        If Me.rb_B_2_4.Checked = True Then a = 15
        If Me.rb_B_2_5.Checked = True Then a = 17
        If Me.rb_B_2_6.Checked = True Then a = 14
        If Me.rb_B_2_7.Checked = True Then a = 14
        If Me.rb_B_3_1.Checked = True Then a = 23
        If Me.rb_B_3_2.Checked = True Then a = 24
        If Me.rb_B_3_3.Checked = True Then a = 28
        If Me.rb_B_3_4.Checked = True Then a = 19
        If Me.rb_B_3_5.Checked = True Then a = 22
        If Me.rb_B_3_6.Checked = True Then a = 23
        If Me.rb_B_3_7.Checked = True Then a = 23
        If Me.rb_B_4_1.Checked = True Then a = 30
        If Me.rb_B_4_2.Checked = True Then a = 32
        If Me.rb_B_4_3.Checked = True Then a = 36
        If Me.rb_B_4_4.Checked = True Then a = 25
        If Me.rb_B_4_5.Checked = True Then a = 28
        If Me.rb_B_4_6.Checked = True Then a = 30
        If Me.rb_B_4_7.Checked = True Then a = 28
        If Me.rb_B_5_1.Checked = True Then a = 36
        If Me.rb_B_5_2.Checked = True Then a = 38
        If Me.rb_B_5_3.Checked = True Then a = 40
        If Me.rb_B_5_4.Checked = True Then a = 33
        If Me.rb_B_5_5.Checked = True Then a = 35
        If Me.rb_B_5_6.Checked = True Then a = 36
        If Me.rb_B_5_7.Checked = True Then a = 34
        If Me.rb_B_6_1.Checked = True Then a = 40
        If Me.rb_B_6_2.Checked = True Then a = 43
        If Me.rb_B_6_3.Checked = True Then a = 45
        If Me.rb_B_6_4.Checked = True Then a = 37
        If Me.rb_B_6_5.Checked = True Then a = 40
        If Me.rb_B_6_6.Checked = True Then a = 40
        If Me.rb_B_6_7.Checked = True Then a = 38

        Return a

    End Function

    ''' <summary>
    ''' C is two blocks of 4 rows by 3 columns, C1 then C2, in the same order AssegnaPalliniC uses
    ''' for wick_C. Within a block, scores fall along each row and down each column. Each C2 button
    ''' scores higher than the C1 button in the same position; for example bt_C1_2_2 gives 15 and
    ''' bt_C2_2_2 gives 19.
    ''' </summary>
    Public Function ParametroC(Optional ByVal azzera As Boolean = False) As Integer
        Dim a As Integer = -1
        If azzera = True Then Return a
        ' As in the other readers, a later checked button overrides an earlier one, and -1 remains
        ' when none of the 24 is checked.
        If Me.bt_C1_1_1.Checked = True Then a = 22
        If Me.bt_C1_1_2.Checked = True Then a = 18
        If Me.bt_C1_1_3.Checked = True Then a = 12
        If Me.bt_C1_2_1.Checked = True Then a = 19
        If Me.bt_C1_2_2.Checked = True Then a = 15
        If Me.bt_C1_2_3.Checked = True Then a = 9
        If Me.bt_C1_3_1.Checked = True Then a = 15
        If Me.bt_C1_3_2.Checked = True Then a = 11
        If Me.bt_C1_3_3.Checked = True Then a = 7
        If Me.bt_C1_4_1.Checked = True Then a = 10
        If Me.bt_C1_4_2.Checked = True Then a = 8
        If Me.bt_C1_4_3.Checked = True Then a = 6
        If Me.bt_C2_1_1.Checked = True Then a = 25
        If Me.bt_C2_1_2.Checked = True Then a = 22
        If Me.bt_C2_1_3.Checked = True Then a = 18
        If Me.bt_C2_2_1.Checked = True Then a = 23
        If Me.bt_C2_2_2.Checked = True Then a = 19
        If Me.bt_C2_2_3.Checked = True Then a = 14
        If Me.bt_C2_3_1.Checked = True Then a = 21
        If Me.bt_C2_3_2.Checked = True Then a = 16
        If Me.bt_C2_3_3.Checked = True Then a = 12
        If Me.bt_C2_4_1.Checked = True Then a = 18
        If Me.bt_C2_4_2.Checked = True Then a = 14
        If Me.bt_C2_4_3.Checked = True Then a = 10

        Return a

    End Function

    ''' <summary>
    ''' recupera la selezione effettuata della correlazione
    ''' </summary>
    ''' <param name="azzera"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ParametroRel(Optional ByVal azzera As Boolean = False) As Integer
        ' Returns 1 for rb_rmr, 2 for rb_q and -1 when neither is checked; these are the codes
        ' AssegnaPalliniRel accepts. If both were checked, rb_q would win because it is tested
        ' last.
        Dim a As Integer = -1
        If Me.rb_rmr.Checked = True Then a = 1
        If Me.rb_q.Checked = True Then a = 2
        Return a
    End Function

    ''' <summary>
    ''' Unchecks all sixteen A2 buttons, after which ParametroA2 returns -1 until a new choice is
    ''' made; SceltaTipoA1_2 calls this on every A1 change. Unchecking a button that was checked
    ''' raises its CheckedChanged, so that button's handler runs once more during the reset and
    ''' calls ImpostaControlli.
    ''' </summary>
    Public Sub AzzeraPalliniA2()
        Me.br_A2_1_1.Checked = False
        Me.br_A2_1_2.Checked = False
        Me.br_A2_1_3.Checked = False
        Me.br_A2_1_4.Checked = False
        Me.br_A2_2_1.Checked = False
        Me.br_A2_2_2.Checked = False
        Me.br_A2_2_3.Checked = False
        Me.br_A2_2_4.Checked = False
        Me.br_A2_3_1.Checked = False
        Me.br_A2_3_2.Checked = False
        Me.br_A2_3_3.Checked = False
        Me.br_A2_3_4.Checked = False
        Me.br_A2_4_1.Checked = False
        Me.br_A2_4_2.Checked = False
        Me.br_A2_4_3.Checked = False
        Me.br_A2_4_4.Checked = False

        Me.ParametroA2(True)

    End Sub

    ''' <summary>
    ''' Performs the same reset for the 24 C buttons. Afterwards ParametroC returns -1, so C no
    ''' longer counts in AttivaDisattivaChek and bt_elabora becomes disabled at the next
    ''' ImpostaControlli.
    ''' </summary>
    Public Sub AzzeraPalliniC()
        Me.bt_C1_1_1.Checked = False
        Me.bt_C1_1_2.Checked = False
        Me.bt_C1_1_3.Checked = False
        Me.bt_C1_2_1.Checked = False
        Me.bt_C1_2_2.Checked = False
        Me.bt_C1_2_3.Checked = False
        Me.bt_C1_3_1.Checked = False
        Me.bt_C1_3_2.Checked = False
        Me.bt_C1_3_3.Checked = False
        Me.bt_C1_4_1.Checked = False
        Me.bt_C1_4_2.Checked = False
        Me.bt_C1_4_3.Checked = False
        Me.bt_C2_1_1.Checked = False
        Me.bt_C2_1_2.Checked = False
        Me.bt_C2_1_3.Checked = False
        Me.bt_C2_2_1.Checked = False
        Me.bt_C2_2_2.Checked = False
        Me.bt_C2_2_3.Checked = False
        Me.bt_C2_3_1.Checked = False
        Me.bt_C2_3_2.Checked = False
        Me.bt_C2_3_3.Checked = False
        Me.bt_C2_4_1.Checked = False
        Me.bt_C2_4_2.Checked = False
        Me.bt_C2_4_3.Checked = False
        Me.ParametroC(True)
    End Sub

    ''' <summary>
    ''' Clears both correlation buttons, so ParametroRel returns -1 and Rel stops counting towards
    ''' the four required selections.
    ''' </summary>
    Public Sub AzzeraPalliniRel()
        Me.rb_rmr.Checked = False
        Me.rb_q.Checked = False
        Me.ParametroRel(True)
    End Sub

   
    
    ''' <summary>
    ''' The A1 options form 3 rows (Ignea, Metamorfica, Sedimentaria) by 4 columns (Dura, Mediocre,
    ''' Tenera, Alterata), coded as wick_A1 = (row-1)*4 + column. SceltaTipoA1_2 runs before the
    ''' code is stored: it clears A2 and enables the group box for the tipo shown in the label.
    ''' Example: br_A1_1_1 gives wick_A1 1 and tipo 1.
    ''' </summary>
    Private Sub br_A1_1_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles br_A1_1_1.CheckedChanged
        SceltaTipoA1_2(1)
        wick_A1 = 1 : wick_A1_txt = "Dura-Ignea (Tipo1)"
    End Sub

    Private Sub br_A1_1_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles br_A1_1_2.CheckedChanged
        SceltaTipoA1_2(2)
        wick_A1 = 2 : wick_A1_txt = "Mediocre-Ignea (Tipo2)"
    End Sub

    Private Sub br_A1_1_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles br_A1_1_3.CheckedChanged

        SceltaTipoA1_2(3)
        wick_A1 = 3 : wick_A1_txt = "Tenera-Ignea (Tipo3)"

    End Sub

    Private Sub br_A1_1_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles br_A1_1_4.CheckedChanged
        SceltaTipoA1_2(4)
        wick_A1 = 4 : wick_A1_txt = "Alterata-Ignea (Tipo4)"
    End Sub

    ''' <summary>
    ''' In the Metamorfica row the tipo equals the column, as in the Ignea row, and the codes
    ''' continue from 5 to 8.
    ''' </summary>
    Private Sub br_A1_2_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles br_A1_2_1.CheckedChanged
        SceltaTipoA1_2(1)
        wick_A1 = 5 : wick_A1_txt = "Dura-Metamorfica (Tipo1)"
    End Sub

    Private Sub br_A1_2_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles br_A1_2_2.CheckedChanged
        SceltaTipoA1_2(2)
        wick_A1 = 6 : wick_A1_txt = "Mediocre-Metamorfica (Tipo2)"
    End Sub

    Private Sub br_A1_2_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles br_A1_2_3.CheckedChanged
        SceltaTipoA1_2(3)
        wick_A1 = 7 : wick_A1_txt = "Tenera-Metamorfica (Tipo3)"
    End Sub

    Private Sub br_A1_2_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles br_A1_2_4.CheckedChanged
        SceltaTipoA1_2(4)
        wick_A1 = 8 : wick_A1_txt = "Alterata-Metamorfica (Tipo4)"
    End Sub

    ''' <summary>
    ''' In the Sedimentaria row the tipo is shifted up by one: Dura gives tipo 2, and both Tenera
    ''' and Alterata give tipo 4. The codes run from 9 to 12.
    ''' </summary>
    Private Sub br_A1_3_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles br_A1_3_1.CheckedChanged
        SceltaTipoA1_2(2)
        wick_A1 = 9 : wick_A1_txt = "Dura-Sedimentaria (Tipo2)"
    End Sub

    Private Sub br_A1_3_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles br_A1_3_2.CheckedChanged
        SceltaTipoA1_2(3)
        wick_A1 = 10 : wick_A1_txt = "Mediocre-Sedimentaria (Tipo3)"
    End Sub

    Private Sub br_A1_3_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles br_A1_3_3.CheckedChanged
        SceltaTipoA1_2(4)
        wick_A1 = 11 : wick_A1_txt = "Tenera-Sedimentaria (Tipo4)"
    End Sub

    Private Sub br_A1_3_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles br_A1_3_4.CheckedChanged
        SceltaTipoA1_2(4)
        wick_A1 = 12 : wick_A1_txt = "Alterata-Sedimentaria (Tipo4)"
    End Sub

    ''' <summary>
    ''' A2 buttons are coded as wick_A2 = (row-1)*4 + column, and the text depends only on the
    ''' column. For example, br_A2_1_1 and br_A2_3_1 both read Massiccia, but their codes are 1 and
    ''' 9 and their scores are 30 and 24. ImpostaControlli runs before the text is assigned, so the
    ''' enable check does not depend on wick_A2_txt.
    ''' </summary>
    Private Sub br_A2_1_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles br_A2_1_1.CheckedChanged
        wick_A2 = 1 : Me.ImpostaControlli() : wick_A2_txt = "Massiccia"
    End Sub

    Private Sub br_A2_1_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles br_A2_1_2.CheckedChanged
        wick_A2 = 2 : Me.ImpostaControlli() : wick_A2_txt = "Poco fratturata"
    End Sub

    Private Sub br_A2_1_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles br_A2_1_3.CheckedChanged
        wick_A2 = 3 : Me.ImpostaControlli() : wick_A2_txt = "Mediamente fratturata"
    End Sub

    Private Sub br_A2_1_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles br_A2_1_4.CheckedChanged
        wick_A2 = 4 : Me.ImpostaControlli() : wick_A2_txt = "Molto fratturata"
    End Sub

    ''' <summary>
    ''' Row 2 of A2 repeats the four column texts, with codes 5 to 8.
    ''' </summary>
    Private Sub br_A2_2_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles br_A2_2_1.CheckedChanged
        wick_A2 = 5 : Me.ImpostaControlli() : wick_A2_txt = "Massiccia"
    End Sub

    Private Sub br_A2_2_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles br_A2_2_2.CheckedChanged
        wick_A2 = 6 : Me.ImpostaControlli() : wick_A2_txt = "Poco fratturata"
    End Sub

    Private Sub br_A2_2_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles br_A2_2_3.CheckedChanged
        wick_A2 = 7 : Me.ImpostaControlli() : wick_A2_txt = "Mediamente fratturata"
    End Sub

    Private Sub br_A2_2_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles br_A2_2_4.CheckedChanged
        wick_A2 = 8 : Me.ImpostaControlli() : wick_A2_txt = "Molto fratturata"
    End Sub

    ''' <summary>
    ''' Row 3 repeats the same texts, with codes 9 to 12.
    ''' </summary>
    Private Sub br_A2_3_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles br_A2_3_1.CheckedChanged
        wick_A2 = 9 : Me.ImpostaControlli() : wick_A2_txt = "Massiccia"
    End Sub

    Private Sub br_A2_3_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles br_A2_3_2.CheckedChanged
        wick_A2 = 10 : Me.ImpostaControlli() : wick_A2_txt = "Poco fratturata"
    End Sub

    Private Sub br_A2_3_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles br_A2_3_3.CheckedChanged
        wick_A2 = 11 : Me.ImpostaControlli() : wick_A2_txt = "Mediamente fratturata"
    End Sub

    Private Sub br_A2_3_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles br_A2_3_4.CheckedChanged
        wick_A2 = 12 : Me.ImpostaControlli() : wick_A2_txt = "Molto fratturata"
    End Sub

    ''' <summary>
    ''' Row 4 repeats the same texts with codes 13 to 16, and its scores are the lowest in each
    ''' column.
    ''' </summary>
    Private Sub br_A2_4_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles br_A2_4_1.CheckedChanged
        wick_A2 = 13 : Me.ImpostaControlli() : wick_A2_txt = "Massiccia"
    End Sub

    Private Sub br_A2_4_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles br_A2_4_2.CheckedChanged
        wick_A2 = 14 : Me.ImpostaControlli() : wick_A2_txt = "Poco fratturata"
    End Sub

    Private Sub br_A2_4_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles br_A2_4_3.CheckedChanged
        wick_A2 = 15 : Me.ImpostaControlli() : wick_A2_txt = "Mediamente fratturata"
    End Sub

    Private Sub br_A2_4_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles br_A2_4_4.CheckedChanged
        wick_A2 = 16 : Me.ImpostaControlli() : wick_A2_txt = "Molto fratturata"
    End Sub

    ''' <summary>
    ''' B buttons are coded as wick_B = (row-1)*7 + column. The column sets the orientation and dip
    ''' range of the text, the row sets the fracturing wording, and ParametroB gives the score.
    ''' Example: rb_B_1_1 is code 1 with score 9.
    ''' </summary>
    Private Sub rb_B_1_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_1_1.CheckedChanged
        wick_B = 1 : Me.ImpostaControlli() : wick_B_txt = "Immersione parallela al fronte - pendenza concorde con il verso di avanzamento (inclinazione 0-20) - Roccia interamente fratturata"
    End Sub

    Private Sub rb_B_1_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_1_2.CheckedChanged
        wick_B = 2 : Me.ImpostaControlli() : wick_B_txt = "Immersione parallela al fronte - pendenza concorde con il verso di avanzamento (inclinazione 20-50) - Roccia interamente fratturata"
    End Sub

    Private Sub rb_B_1_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_1_3.CheckedChanged
        wick_B = 3 : Me.ImpostaControlli() : wick_B_txt = "Immersione parallela al fronte - pendenza concorde con il verso di avanzamento (inclinazione 50-90) - Roccia interamente fratturata"
    End Sub

    ''' <summary>
    ''' Column 4 switches from concordant to discordant dip at 20-50; the discordant texts have no
    ''' 0-20 range, and the two perpendicular texts use columns 6 and 7.
    ''' </summary>
    Private Sub rb_B_1_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_1_4.CheckedChanged
        wick_B = 4 : Me.ImpostaControlli() : wick_B_txt = "Immersione parallela al fronte - pendenza discorde con il verso di avanzamento (inclinazione 20-50) - Roccia interamente fratturata"
    End Sub

    Private Sub rb_B_1_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_1_5.CheckedChanged
        wick_B = 5 : Me.ImpostaControlli() : wick_B_txt = "Immersione parallela al fronte - pendenza discorde con il verso di avanzamento (inclinazione 50-90) - Roccia interamente fratturata"
    End Sub

    Private Sub rb_B_1_6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_1_6.CheckedChanged
        wick_B = 6 : Me.ImpostaControlli() : wick_B_txt = "Perpendicolare al fronte - pendenza concorde o discorde con il verso di avanzamento (inclinazione 0-20) - Roccia interamente fratturata"
    End Sub

    Private Sub rb_B_1_7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_1_7.CheckedChanged
        wick_B = 7 : Me.ImpostaControlli() : wick_B_txt = "Perpendicolare al fronte - pendenza concorde o discorde con il verso di avanzamento (inclinazione 20-50) - Roccia interamente fratturata"
    End Sub

    ''' <summary>
    ''' Row 2, Roccia fratturata, uses codes 8 to 14 with the same seven column texts.
    ''' </summary>
    Private Sub rb_B_2_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_2_1.CheckedChanged
        wick_B = 8 : Me.ImpostaControlli() : wick_B_txt = "Immersione parallela al fronte - pendenza concorde con il verso di avanzamento (inclinazione 0-20) - Roccia fratturata"
    End Sub

    Private Sub rb_B_2_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_2_2.CheckedChanged
        wick_B = 9 : Me.ImpostaControlli() : wick_B_txt = "Immersione parallela al fronte - pendenza concorde con il verso di avanzamento (inclinazione 20-50) - Roccia fratturata"
    End Sub

    Private Sub rb_B_2_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_2_3.CheckedChanged
        wick_B = 10 : Me.ImpostaControlli() : wick_B_txt = "Immersione parallela al fronte - pendenza concorde con il verso di avanzamento (inclinazione 50-90) - Roccia fratturata"
    End Sub

    Private Sub rb_B_2_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_2_4.CheckedChanged
        wick_B = 11 : Me.ImpostaControlli() : wick_B_txt = "Immersione parallela al fronte - pendenza discorde con il verso di avanzamento (inclinazione 20-50) - Roccia fratturata"
    End Sub

    Private Sub rb_B_2_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_2_5.CheckedChanged
        wick_B = 12 : Me.ImpostaControlli() : wick_B_txt = "Immersione parallela al fronte - pendenza discorde con il verso di avanzamento (inclinazione 50-90) - Roccia fratturata"
    End Sub

    Private Sub rb_B_2_6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_2_6.CheckedChanged
        wick_B = 13 : Me.ImpostaControlli() : wick_B_txt = "Perpendicolare al fronte - pendenza concorde o discorde con il verso di avanzamento (inclinazione 0-20) - Roccia fratturata"
    End Sub

    Private Sub rb_B_2_7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_2_7.CheckedChanged
        wick_B = 14 : Me.ImpostaControlli() : wick_B_txt = "Perpendicolare al fronte - pendenza concorde o discorde con il verso di avanzamento (inclinazione 20-50) - Roccia fratturata"
    End Sub

    ''' <summary>
    ''' Row 3, Roccia scarsamente fratturata, uses codes 15 to 21.
    ''' </summary>
    Private Sub rb_B_3_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_3_1.CheckedChanged
        wick_B = 15 : Me.ImpostaControlli() : wick_B_txt = "Immersione parallela al fronte - pendenza concorde con il verso di avanzamento (inclinazione 0-20) - Roccia scarsamente fratturata"
    End Sub

    Private Sub rb_B_3_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_3_2.CheckedChanged
        wick_B = 16 : Me.ImpostaControlli() : wick_B_txt = "Immersione parallela al fronte - pendenza concorde con il verso di avanzamento (inclinazione 20-50) - Roccia scarsamente fratturata"
    End Sub

    Private Sub rb_B_3_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_3_3.CheckedChanged
        wick_B = 17 : Me.ImpostaControlli() : wick_B_txt = "Immersione parallela al fronte - pendenza concorde con il verso di avanzamento (inclinazione 50-90) - Roccia scarsamente fratturata"
    End Sub

    Private Sub rb_B_3_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_3_4.CheckedChanged
        wick_B = 18 : Me.ImpostaControlli() : wick_B_txt = "Immersione parallela al fronte - pendenza discorde con il verso di avanzamento (inclinazione 20-50) - Roccia scarsamente fratturata"
    End Sub

    Private Sub rb_B_3_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_3_5.CheckedChanged
        wick_B = 19 : Me.ImpostaControlli() : wick_B_txt = "Immersione parallela al fronte - pendenza discorde con il verso di avanzamento (inclinazione 50-90) - Roccia scarsamente fratturata"
    End Sub

    Private Sub rb_B_3_6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_3_6.CheckedChanged
        wick_B = 20 : Me.ImpostaControlli() : wick_B_txt = "Perpendicolare al fronte - pendenza concorde o discorde con il verso di avanzamento (inclinazione 0-20) - Roccia scarsamente fratturata"
    End Sub

    Private Sub rb_B_3_7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_3_7.CheckedChanged
        wick_B = 21 : Me.ImpostaControlli() : wick_B_txt = "Perpendicolare al fronte - pendenza concorde o discorde con il verso di avanzamento (inclinazione 20-50) - Roccia scarsamente fratturata"
    End Sub

    ''' <summary>
    ''' Row 4, Roccia debolmente fratturata, uses codes 22 to 28.
    ''' </summary>
    Private Sub rb_B_4_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_4_1.CheckedChanged
        wick_B = 22 : Me.ImpostaControlli() : wick_B_txt = "Immersione parallela al fronte - pendenza concorde con il verso di avanzamento (inclinazione 0-20) - Roccia debolmente fratturata"
    End Sub

    Private Sub rb_B_4_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_4_2.CheckedChanged
        wick_B = 23 : Me.ImpostaControlli() : wick_B_txt = "Immersione parallela al fronte - pendenza concorde con il verso di avanzamento (inclinazione 20-50) - Roccia debolmente fratturata"
    End Sub

    Private Sub rb_B_4_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_4_3.CheckedChanged
        wick_B = 24 : Me.ImpostaControlli() : wick_B_txt = "Immersione parallela al fronte - pendenza concorde con il verso di avanzamento (inclinazione 50-90) - Roccia debolmente fratturata"
    End Sub

    Private Sub rb_B_4_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_4_4.CheckedChanged
        wick_B = 25 : Me.ImpostaControlli() : wick_B_txt = "Immersione parallela al fronte - pendenza discorde con il verso di avanzamento (inclinazione 20-50) - Roccia debolmente fratturata"
    End Sub

    Private Sub rb_B_4_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_4_5.CheckedChanged
        wick_B = 26 : Me.ImpostaControlli() : wick_B_txt = "Immersione parallela al fronte - pendenza discorde con il verso di avanzamento (inclinazione 50-90) - Roccia debolmente fratturata"
    End Sub

    Private Sub rb_B_4_6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_4_6.CheckedChanged
        wick_B = 27 : Me.ImpostaControlli() : wick_B_txt = "Perpendicolare al fronte - pendenza concorde o discorde con il verso di avanzamento (inclinazione 0-20) - Roccia debolmente fratturata"
    End Sub

    Private Sub rb_B_4_7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_4_7.CheckedChanged
        wick_B = 28 : Me.ImpostaControlli() : wick_B_txt = "Perpendicolare al fronte - pendenza concorde o discorde con il verso di avanzamento (inclinazione 20-50) - Roccia debolmente fratturata"
    End Sub

    ''' <summary>
    ''' Row 5, Roccia quasi integra, uses codes 29 to 35.
    ''' </summary>
    Private Sub rb_B_5_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_5_1.CheckedChanged
        wick_B = 29 : Me.ImpostaControlli() : wick_B_txt = "Immersione parallela al fronte - pendenza concorde con il verso di avanzamento (inclinazione 0-20) - Roccia quasi integra"
    End Sub

    Private Sub rb_B_5_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_5_2.CheckedChanged
        wick_B = 30 : Me.ImpostaControlli() : wick_B_txt = "Immersione parallela al fronte - pendenza concorde con il verso di avanzamento (inclinazione 20-50) - Roccia quasi integra"
    End Sub

    Private Sub rb_B_5_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_5_3.CheckedChanged
        wick_B = 31 : Me.ImpostaControlli() : wick_B_txt = "Immersione parallela al fronte - pendenza concorde con il verso di avanzamento (inclinazione 50-90) - Roccia quasi integra"
    End Sub

    Private Sub rb_B_5_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_5_4.CheckedChanged
        wick_B = 32 : Me.ImpostaControlli() : wick_B_txt = "Immersione parallela al fronte - pendenza discorde con il verso di avanzamento (inclinazione 20-50) - Roccia quasi integra"
    End Sub

    Private Sub rb_B_5_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_5_5.CheckedChanged
        wick_B = 33 : Me.ImpostaControlli() : wick_B_txt = "Immersione parallela al fronte - pendenza discorde con il verso di avanzamento (inclinazione 50-90) - Roccia quasi integra"
    End Sub

    Private Sub rb_B_5_6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_5_6.CheckedChanged
        wick_B = 34 : Me.ImpostaControlli() : wick_B_txt = "Perpendicolare al fronte - pendenza concorde o discorde con il verso di avanzamento (inclinazione 0-20) - Roccia quasi integra"
    End Sub

    Private Sub rb_B_5_7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_5_7.CheckedChanged
        wick_B = 35 : Me.ImpostaControlli() : wick_B_txt = "Perpendicolare al fronte - pendenza concorde o discorde con il verso di avanzamento (inclinazione 20-50) - Roccia quasi integra"
    End Sub

    ''' <summary>
    ''' Row 6, Roccia integra, starts at code 36. rb_B_6_3 is code 38 with score 45, the highest
    ''' score in ParametroB.
    ''' </summary>
    Private Sub rb_B_6_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_6_1.CheckedChanged
        wick_B = 36 : Me.ImpostaControlli() : wick_B_txt = "Immersione parallela al fronte - pendenza concorde con il verso di avanzamento (inclinazione 0-20) - Roccia integra"
    End Sub

    Private Sub rb_B_6_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_6_2.CheckedChanged
        wick_B = 37 : Me.ImpostaControlli() : wick_B_txt = "Immersione parallela al fronte - pendenza concorde con il verso di avanzamento (inclinazione 20-50) - Roccia integra"
    End Sub

    Private Sub rb_B_6_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_B_6_3.CheckedChanged
        wick_B = 38 : Me.ImpostaControlli() : wick_B_txt = "Immersione parallela al fronte - pendenza concorde con il verso di avanzamento (inclinazione 50-90) - Roccia integra"
    End Sub


   
#End Region

End Class
