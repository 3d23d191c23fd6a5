' Resolves a position number into one control from each of six sets of fifteen numbered control
' fields: index text box, check box, value text box, column label, parameter link label and info
' text box. Each function compares the number against 0 through 13 in turn and returns the field
' with the matching two-digit suffix. The same number therefore picks like-numbered controls from
' every set. Any number not in 0 to 13 yields the control numbered 14. A caller can loop one
' counter over the positions instead of naming each field.
Partial Public Class finPar
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Ritorna il controllo c_indice puntato dall'indice passato
    ''' </summary>
    Public Function cIndice_(ByVal punInd As Integer) As Windows.Forms.TextBox
        ' The chain tests 0 to 13 one after another, so a lookup can take up to fourteen
        ' comparisons; with punInd = 5 the sixth test matches, c_indice05 is assigned to the
        ' function name, and that value is returned when the function ends.
        If punInd = 0 Then
            cIndice_ = c_indice00
        ElseIf punInd = 1 Then
            cIndice_ = c_indice01
        ElseIf punInd = 2 Then
            cIndice_ = c_indice02
        ElseIf punInd = 3 Then
            cIndice_ = c_indice03
        ElseIf punInd = 4 Then
            cIndice_ = c_indice04
        ElseIf punInd = 5 Then
            cIndice_ = c_indice05
        ElseIf punInd = 6 Then
            cIndice_ = c_indice06
        ElseIf punInd = 7 Then
            cIndice_ = c_indice07
        ElseIf punInd = 8 Then
            cIndice_ = c_indice08
        ElseIf punInd = 9 Then
            cIndice_ = c_indice09
        ElseIf punInd = 10 Then
            cIndice_ = c_indice10
        ElseIf punInd = 11 Then
            cIndice_ = c_indice11
        ElseIf punInd = 12 Then
            cIndice_ = c_indice12
        ElseIf punInd = 13 Then
            cIndice_ = c_indice13
        Else
            cIndice_ = c_indice14
        End If
    End Function
    '''<summary>
    ''' Ritorna il controllo Check puntato dall'indice passato
    ''' </summary>
    Public Function cCheck_(ByVal punInd As Integer) As Windows.Forms.CheckBox
        ' Uses the same numbering as cIndice_, so cCheck_(n) and cIndice_(n) refer to controls
        ' with the same suffix; unlike cIndice_, each branch leaves the function at once with
        ' Return.
        If punInd = 0 Then
            Return c_Check00
        ElseIf punInd = 1 Then
            Return c_Check01
        ElseIf punInd = 2 Then
            Return c_Check02
        ElseIf punInd = 3 Then
            Return c_Check03
        ElseIf punInd = 4 Then
            Return c_Check04
        ElseIf punInd = 5 Then
            Return c_Check05
        ElseIf punInd = 6 Then
            Return c_Check06
        ElseIf punInd = 7 Then
            Return c_Check07
        ElseIf punInd = 8 Then
            Return c_Check08
        ElseIf punInd = 9 Then
            Return c_Check09
        ElseIf punInd = 10 Then
            Return c_Check10
        ElseIf punInd = 11 Then
            Return c_Check11
        ElseIf punInd = 12 Then
            Return c_Check12
        ElseIf punInd = 13 Then
            Return c_Check13
        Else
            Return c_Check14
        End If
    End Function
    '''<summary>
    ''' Ritorna il controllo c_valore puntato dall'indice passato
    ''' </summary>
    Public Function cValore_(ByVal punInd As Integer) As Windows.Forms.TextBox
        ' Assigns to the function name like cIndice_; since nothing runs after the chain, this
        ' gives the same result as returning directly.
        If punInd = 0 Then
            cValore_ = c_valore00
        ElseIf punInd = 1 Then
            cValore_ = c_valore01
        ElseIf punInd = 2 Then
            cValore_ = c_valore02
        ElseIf punInd = 3 Then
            cValore_ = c_valore03
        ElseIf punInd = 4 Then
            cValore_ = c_valore04
        ElseIf punInd = 5 Then
            cValore_ = c_valore05
        ElseIf punInd = 6 Then
            cValore_ = c_valore06
        ElseIf punInd = 7 Then
            cValore_ = c_valore07
        ElseIf punInd = 8 Then
            cValore_ = c_valore08
        ElseIf punInd = 9 Then
            cValore_ = c_valore09
        ElseIf punInd = 10 Then
            cValore_ = c_valore10
        ElseIf punInd = 11 Then
            cValore_ = c_valore11
        ElseIf punInd = 12 Then
            cValore_ = c_valore12
        ElseIf punInd = 13 Then
            cValore_ = c_valore13
        Else
            cValore_ = c_valore14
        End If
    End Function
    '''<summary>
    ''' Ritorna il controllo c_col puntato dall'indice passato
    ''' </summary>
    Public Function cCol_(ByVal punInd As Integer) As Windows.Forms.Label
        ' Returns a Label rather than a TextBox; the index follows the same 0 to 14 numbering as
        ' the other lookups, so one counter can be shared across them.
        If punInd = 0 Then
            Return c_col00
        ElseIf punInd = 1 Then
            Return c_col01
        ElseIf punInd = 2 Then
            Return c_col02
        ElseIf punInd = 3 Then
            Return c_col03
        ElseIf punInd = 4 Then
            Return c_col04
        ElseIf punInd = 5 Then
            Return c_col05
        ElseIf punInd = 6 Then
            Return c_col06
        ElseIf punInd = 7 Then
            Return c_col07
        ElseIf punInd = 8 Then
            Return c_col08
        ElseIf punInd = 9 Then
            Return c_col09
        ElseIf punInd = 10 Then
            Return c_col10
        ElseIf punInd = 11 Then
            Return c_col11
        ElseIf punInd = 12 Then
            Return c_col12
        ElseIf punInd = 13 Then
            Return c_col13
        Else
            Return c_col14
        End If
    End Function
    '''<summary>
    ''' Ritorna il controllo c_parametro puntato dall'indice passato
    ''' </summary>
    Public Function cParametro_(ByVal punInd As Integer) As Windows.Forms.LinkLabel
        ' Typed as LinkLabel, so the caller can reach link-specific members without a cast.
        If punInd = 0 Then
            Return c_parametro00
        ElseIf punInd = 1 Then
            Return c_parametro01
        ElseIf punInd = 2 Then
            Return c_parametro02
        ElseIf punInd = 3 Then
            Return c_parametro03
        ElseIf punInd = 4 Then
            Return c_parametro04
        ElseIf punInd = 5 Then
            Return c_parametro05
        ElseIf punInd = 6 Then
            Return c_parametro06
        ElseIf punInd = 7 Then
            Return c_parametro07
        ElseIf punInd = 8 Then
            Return c_parametro08
        ElseIf punInd = 9 Then
            Return c_parametro09
        ElseIf punInd = 10 Then
            Return c_parametro10
        ElseIf punInd = 11 Then
            Return c_parametro11
        ElseIf punInd = 12 Then
            Return c_parametro12
        ElseIf punInd = 13 Then
            Return c_parametro13
        Else
            Return c_parametro14
        End If
    End Function
    '''<summary>
    ''' Ritorna il controllo c_info puntato dall'indice passato
    ''' </summary>
    Public Function cInfo_(ByVal punInd As Integer) As Windows.Forms.TextBox
        ' Third TextBox lookup after cIndice_ and cValore_; since all three share a return type,
        ' calling the wrong one still compiles, and only the function chosen decides which set is
        ' read.
        If punInd = 0 Then
            Return c_info00
        ElseIf punInd = 1 Then
            Return c_info01
        ElseIf punInd = 2 Then
            Return c_info02
        ElseIf punInd = 3 Then
            Return c_info03
        ElseIf punInd = 4 Then
            Return c_info04
        ElseIf punInd = 5 Then
            Return c_info05
        ElseIf punInd = 6 Then
            Return c_info06
        ElseIf punInd = 7 Then
            Return c_info07
        ElseIf punInd = 8 Then
            Return c_info08
        ElseIf punInd = 9 Then
            Return c_info09
        ElseIf punInd = 10 Then
            Return c_info10
        ElseIf punInd = 11 Then
            Return c_info11
        ElseIf punInd = 12 Then
            Return c_info12
        ElseIf punInd = 13 Then
            Return c_info13
        Else
            Return c_info14
        End If
    End Function
End Class
