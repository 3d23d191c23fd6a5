Imports na101
Imports Xunit
Public Class Scratch
    <Fact>
    Public Sub Dump()
        Dim t As New NodoTests
        Dim r As Integer
        Dim mi = GetType(NodoTests).GetMethod("ApriNodo", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        mi.Invoke(t, Nothing)
        NA1_50_sol_da_3d(0, r, 0)
        NA1_34_rel_rtf = 0
        na101.My.MyProject.Forms.NA1_00_principale.CK_relazione_estesa_c.Checked = True
        NA1_50_ver_principale(1, r)
        IO.File.Copy(re1.RL5_nomefile_tmp_(0), "/tmp/hp/rel.txt", True)
        NA1_31_nerv_num = 1
        NA1_50_ver_principale(0, r)
        IO.File.Copy(re1.RL5_nomefile_tmp_(1), "/tmp/hp/rel.rtf", True)
        IO.File.WriteAllText("/tmp/hp/rt.txt", na101.My.MyProject.Forms.NA1_00_verifiche.RT_verifiche.Text & vbLf & na101.My.MyProject.Forms.NA1_00_verifiche.LB_ver_bul_valore.Text & " " & na101.My.MyProject.Forms.NA1_00_verifiche.LB_ver_anima.Text & " " & na101.My.MyProject.Forms.NA1_00_verifiche.LB_ver_flangia.Text)
        NA1_31_nerv_num = 0
        na101.My.MyProject.Forms.NA1_00_principale.TB_contr_geometria_c.Text = ""
        Dim f = na101.My.MyProject.Forms.NA1_00_principale
        f.NA1_50_pnn2_riempi_elenchi()
        f.NA1_50_pnn2_dati_in_pannello()
        f.NA1_50_pnn2_aggiorna()
        f.Show()
        Application.DoEvents()
        Dim b As New Drawing.Bitmap(f.Width, f.Height)
        f.DrawToBitmap(b, New Drawing.Rectangle(0, 0, f.Width, f.Height))
        b.Save("/tmp/hp/form.png")
        t.Dispose()
    End Sub
End Class
