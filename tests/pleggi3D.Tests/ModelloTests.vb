Imports Xunit

''' <summary>
''' A small frame written to a working folder: two columns and a beam, one load case with two
''' sextets and three stations a member.
''' </summary>
Public Class ModelloTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets its own folder under the temp
    ''' path, and Dispose deletes it with everything written there.
    ''' </summary>
    Private ReadOnly m_dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "mod3d_" & Guid.NewGuid.ToString("N"))

    Public Sub New()
        IO.Directory.CreateDirectory(m_dir)
        Scrivi("struttur.str",
               "4.01 release",
               "4 coordinate", "0 0 0", "0 0 300", "500 0 300", "500 0 0",
               "4 nodi",
               "0 0 1", "1 1 0", "1 0 1", "2 0 0", "2 0 1", "3 0 0", "3 0 1", "4 1 0",
               "3 aste",
               "0 1 0 1", "1 0 0 0 0 0 0",
               "1 2 0 2", "2 1 0 1 0 0 1",
               "3 2 0 1", "3 0 0 0 0 0 0",
               "0 gusci",
               "2 sezioni", "R 1 40 30", "R 2 50 30",
               "0", "0",
               "1 condizioni", "Permanenti", "1.0 0 G",
               "0", "0", "0", "0", "0",
               "-", "-", "-", "-", "-", "-", "0",
               "0",
               "0 solai",
               "0", "0",
               "0 campiture",
               "1 [pilastri]", "7 P1 0", "2", "1", "3", "-", "-")
        ' The header "3 2" is read back as three cases and approach 2; each case then has a line
        ' with its number and sextet count, a description and an info string.
        Scrivi("casi.str", "3 2",
               "1 2", "SLU sismaX", "|TIPOVER=SLU_GER|contenuto=(G1)(SISMAXP)|",
               "2 1", "Rara", "|TIPOVER=SLE_RA|contenuto=(G1)(Q1)|",
               "3 1", "SLU sismaY", "|TIPOVER=SLU|contenuto=(G1)(Q1)(SISMAYP)|")
        ' Header "18 3 2" matches the rows written below: 3 members × 3 stations × 2 sextets = 18,
        ' read back as nroele, nropro and nroses.
        Dim righe As New List(Of String) From {"18 3 2"}
        For Each asta As Integer In New Integer() {1, 2, 3}
            For pro As Integer = 0 To 2
                For ses As Integer = 0 To 1
                    ' Each row holds member, sextet and station, then forx = −100·member − sextet,
                    ' momy = (sextet+1)·2.25 and momz = member·10 + station; for member 3, sextet
                    ' 1, station 2 that gives −301, 4.5 and 32, the values checked later.
                    righe.Add(asta & " " & ses & " " & pro & " " & (-100 * asta - ses) & " 1.5 0 0 " & (ses + 1) * 2.25 & " " & (asta * 10 + pro))
                Next
            Next
        Next
        ' Results file for case number 1 only; case 2 has none.
        Scrivi("solaste.001", righe.ToArray())
    End Sub

    Private Sub Scrivi(ByVal nome As String, ByVal ParamArray righe() As String)
        IO.File.WriteAllLines(IO.Path.Combine(m_dir, nome), righe)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        IO.Directory.Delete(m_dir, True)
    End Sub

    <Fact>
    Public Sub ModelloCasiESollecitazioni_LettiComeScritti()
        Dim r As Integer
        Dim str As New p_leggi3D.LegStr
        str.legstr(m_dir, "struttur.str", r, 0, 0)
        Assert.Equal(1, r)
        Assert.Equal(3, str.m3d_nroast)
        Assert.Equal(300.0, str.AstaLunghezza_(str.punAstaDaNome_(1)))
        Assert.Equal(1, str.m3d_pilnro)
        Assert.Equal(3, str.m3d_conast(str.m3d_pilppa(0) + 1))

        Dim sez As New p_leggi3D.LegSez
        sez.legsez(m_dir, r, 0)
        Assert.Equal(1, r)
        ' punsez(1) is expected to point at the second section written, "R 2 50 30": type R, first
        ' dimension 50, material 2.
        Assert.Equal("R", sez.tipo_sez(str.m3d_punsez(1)))
        Assert.Equal(50.0, sez.dimens_sez(str.m3d_punsez(1), 0))
        Assert.Equal(2, sez.punmat_sez(str.m3d_punsez(1)))

        Dim cas As New p_leggi3D.LegCas
        cas.legcas(m_dir, "", r, 0)
        Assert.Equal(1, r)
        Assert.Equal(3, cas.nrocas_cas)
        Assert.Equal(2, cas.approccio_cas)
        Assert.Equal("SLU sismaX", cas.descas_cas(0))
        Assert.Equal(2, cas.nroses_cas(0))
        Assert.Equal("|TIPOVER=SLE_RA|contenuto=(G1)(Q1)|", cas.infagg_cas(1))

        Dim ast As New p_leggi3D.LegAst
        ast.LegAst(m_dir, 0, cas.nomcas_cas(0), r)
        Assert.Equal(1, r)
        Assert.Equal(3, ast.nropro)
        Assert.Equal(2, ast.nroses)
        ' Arguments are member, sextet and station; the returned position indexes the force
        ' arrays.
        Dim pos As Integer = ast.punPosSol_(3, 1, 2, r)
        Assert.Equal(1, r)
        Assert.Equal(-301.0, ast.forx(pos))
        Assert.Equal(4.5, ast.momy(pos))
        Assert.Equal(32.0, ast.momz(pos))
    End Sub

    <Fact>
    Public Sub StrutturaRilettaSenzaMacrogusci_NessunMacroguscioRimasto()
        Dim righe() As String = IO.File.ReadAllLines(IO.Path.Combine(m_dir, "struttur.str"))
        Dim str As New p_leggi3D.LegStr
        Dim r As Integer
        ' The same LegStr is read twice, first with an appended [macrogusci] block and then
        ' without it, so the second read must not keep the count from the first.
        Scrivi("struttur.str", righe.Concat({"1 [macrogusci]", "5 MG1", "1 0 0", "0 1 0", "0 0 1", "1", "2"}).ToArray())
        str.legstr(m_dir, "struttur.str", r, 0, 0)
        Assert.Equal(1, str.m3d_mgunro)
        Scrivi("struttur.str", righe)
        str.legstr(m_dir, "struttur.str", r, 0, 0)
        Assert.Equal(1, r)
        Assert.Equal(0, str.m3d_mgunro)
    End Sub

    <Fact>
    Public Sub SollecitazioniModificate_RiscritteDaAggAst()
        Dim r As Integer
        Dim ast As New p_leggi3D.LegAst
        ast.LegAst(m_dir, 0, 1, r)
        ' Member 2, station 1 held momz 21; AggAst writes the change back, and station 0 keeping
        ' 20 shows that only that entry changed.
        ast.momz(ast.punPosSol_(2, 0, 1)) = -12.75
        ast.AggAst(r, 0)
        Assert.Equal(1, r)

        Dim riletto As New p_leggi3D.LegAst
        riletto.LegAst(m_dir, 0, 1, r)
        Assert.Equal(18, riletto.nroele)
        Assert.Equal(-12.75, riletto.momz(riletto.punPosSol_(2, 0, 1)))
        Assert.Equal(20.0, riletto.momz(riletto.punPosSol_(2, 0, 0)))
    End Sub

    <Fact>
    Public Sub CasoSenzaRisultatiOSestettoAssente_Segnalati()
        Dim r As Integer
        Dim ast As New p_leggi3D.LegAst
        ' Case 2 has no results file, so r comes back 0.
        ast.LegAst(m_dir, 0, 2, r)
        Assert.Equal(0, r)
        ast.LegAst(m_dir, 0, 1, r)
        ' Only sextets 0 and 1 exist, so sextet 2 yields −1 with r = 0.
        Assert.Equal(-1, ast.punPosSol_(1, 2, 0, r))
        Assert.Equal(0, r)
    End Sub

    <Fact>
    Public Sub CasoSluSismico_DalContenuto()
        Dim cas As New p_leggi3D.LegCas
        cas.legcas(m_dir, "", 0, 0)
        ' Expected 1 for the first and third cases, whose info strings carry an SLU check type and
        ' a SISMA term, and 0 for the SLE_RA case.
        Assert.Equal(1, cas.casoSluSismico_(0))
        Assert.Equal(0, cas.casoSluSismico_(1))
        Assert.Equal(1, cas.casoSluSismico_(2))
    End Sub

End Class
