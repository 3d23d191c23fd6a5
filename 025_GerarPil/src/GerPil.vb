''' <summary>
''' On load, passes the command line to p_gest.gest.Gestionale setup calls, runs faiTutto only when
''' LT comes back nonzero, and ends the process on every path.
''' </summary>
Public Class GerPil

    Private Sub GerPil_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strParam As String
        strParam = Command$()
        Call p_gest.gest.Gestionale.ge3_DefinisciGenerali("Gerarchia Pilastri", "GL", "")
        Dim LT As Integer
        Call p_gest.gest.Gestionale.ge3_DefinisciCartelleDefault(strParam, LT)
        If LT <> 0 Then
            Call faiTutto(strParam, LT)
            If LT <> 0 Then
                End
            End If
        End If
        End
    End Sub
End Class
