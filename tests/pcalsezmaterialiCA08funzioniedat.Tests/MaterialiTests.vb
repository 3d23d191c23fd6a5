Imports p_calsez.materialiCA08_funzioniedati
Imports Xunit

Public Class MaterialiTests

    <Fact>
    Public Sub MaterialeSalvatoERiletto_ConservaClasseEResistenze()
        Dim dt As New materiali08_dati
        ' The concrete class is stored as an index found by name, and read back by name through
        ' m82_NomCla_.
        dt.m81_puncla = m85_IndiceClasse_("C32/40")
        ' Steel type 0 reads back as B450A after reloading.
        dt.m81_TipAcc = 0
        dt.m81_AccK(2) = 1.2
        dt.m81_ClADes = "Cls di prova"
        Dim nf As String = IO.Path.GetTempFileName()
        Dim r As Integer
        m84_SalvaFile(dt, nf, "prova materiali", r)
        Assert.Equal(1, r)

        Dim letto As New materiali08_dati
        m84_LeggiFile(letto, nf, r)
        Assert.Equal(1, r)
        Assert.Equal("C32/40", letto.m82_NomCla_())
        Assert.Equal("B450A", letto.m82_NomAcc_())
        Assert.Equal(1.2, letto.m81_AccK(2))
        Assert.Equal("Cls di prova", letto.m81_ClADes)
        ' fcd is derived from the class, so matching it to 9 decimals shows the reloaded class
        ' gives the same strength.
        Assert.Equal(dt.m82_fcd_(), letto.m82_fcd_(), 9)
        IO.File.Delete(nf)
    End Sub

    <Fact>
    Public Sub MaterialiBase_LeggeClasseEAcciaioPerNome()
        Dim nf As String = IO.Path.GetTempFileName()
        ' The first line is a title, then name = value records. C25/30 maps to class index 4,
        ' B450C to steel type 1, and ALTRO_ACC_CA_fyk fills m81_AcAfyk.
        IO.File.WriteAllLines(nf, {"materiali base", "CLS_Classe = C25/30", "ACC_CA_Tipo = B450C", "ALTRO_ACC_CA_fyk = 4000"})
        Dim dt As New materiali08_dati
        Dim r As Integer
        m84_leggiMaterialiBase(dt, nf, r)
        Assert.Equal(1, r)
        Assert.Equal(4, dt.m81_puncla)
        Assert.Equal(1, dt.m81_TipAcc)
        Assert.Equal(4000, dt.m81_AcAfyk)
        IO.File.Delete(nf)
    End Sub

End Class
