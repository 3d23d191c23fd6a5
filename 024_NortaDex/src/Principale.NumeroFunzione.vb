' Part of the main form holding two click handlers that both call CadImpostaTrappola, and a
' private enum of numeric codes for editing, drawing, zoom and measuring functions.
Partial Public Class Principale
    Inherits System.Windows.Forms.Form


#Region "'-------------------------------------Rinterri"
    Private Sub sgnaps_elenodi_Click(sender As Object, e As EventArgs) Handles sgnaps_elenodi.Click
        CadImpostaTrappola()
    End Sub
    ''' <summary>
    ''' Runs the same call as the handler above, so both menu items behave identically.
    ''' </summary>
    Private Sub sgnaps_inte_Click(sender As Object, e As EventArgs) Handles sgnaps_inte.Click
        CadImpostaTrappola()
    End Sub

#End Region

    Private Enum NumeroFunzione As Integer
        ''' <summary>
        ''' Zero is the enum's default, so an uninitialised variable of this type reads as Nessuna.
        ''' </summary>
        Nessuna = 0
        SpostaPunto = 100
        EliminaPunto = 101
        EliminaStrati = 102
        DisegnaStratoPolilinea = 201
        AggiungiPuntoForbice = 300
        DisegnaSegmentoTangente = 400
        DisegnaSuperficieGener = 401
        DisegnaRaggio = 500
        DisegnaCarico = 600
        CancellaCarico = 601
        DisegnaFaldaPolilinea = 700
        ZoomFinestra = 800
        MisuraDistanza = 801
        CancellaIntervento = 900
        CancellaRinterro = 901
    End Enum

End Class
