Imports MideVan
Imports TorreVik
Imports Xunit
Imports Xunit.Abstractions

Public Class Prova
    Private ReadOnly o As ITestOutputHelper
    Public Sub New(ByVal o As ITestOutputHelper)
        Me.o = o
        g_dp = New EstDatiProgramma("", Est.LivelloProtezione.Nessuna, "IS Muri", "mr", "mur", "16", New MideVan03.Chiave.IndiceModulo() {MideVan03.Chiave.IndiceModulo.TorreVik}, "0001",
                                    New App.GeneraParametriDefault(AddressOf CreaParametriDefault), New String() {"Generali", "Relazione"}, Nothing, Nothing)
        g_dp.AvvioProgramma()
    End Sub

    Private Sub Scrivi(ByVal t As String)
        IO.File.AppendAllText("/tmp/hu_out.txt", t & vbLf)
    End Sub

    <Fact>
    Public Sub Calcolo()
        Principale.NuovoMuro()
        Dim r As Integer = 1
        fe3_CalcolaFem(True, r)
        Scrivi("ritorno " & r & " casi " & CAS1_num)
        For ic As Integer = 0 To CAS1_num - 1
            Scrivi(CAS1_nome(ic) & " " & CAS1_tipo(ic).ToString & " ER_fs=" & RIS_ER_fs(ic) & " att_H=" & RIS_FT_att_H(ic) & " ppb_H=" & RIS_FT_ppb_H(ic) & " FF_V=" & ris_FF_V(ic) & " N=" & RIS_ReazVert_F(ic) & " H=" & RIS_ReazOriz_F(ic))
            For i As Integer = 0 To RIS_num_elv - 1
                Scrivi("   z=" & RIS_quo_elv(i) & " M=" & RIS_sol_elv_Mom(i, ic) & " T=" & RIS_sol_elv_Tag(i, ic) & " N=" & RIS_sol_elv_Nor(i, ic) & " MR+=" & RIS_sol_elv_SMomResPos(i, ic))
            Next
        Next
        Scrivi(Principale.RiepilogoVerifiche())
    End Sub
End Class
