Imports MideVan
Imports Xunit

Public Class AppApriFileTests

    ' Un file di progetto scritto da AppSalvaFile si rilegge dato per dato con AppApriFile, con i
    ' tipi e gli indici con cui i programmi lo leggono.
    <Fact>
    Public Sub FileDiProgetto_ScrittoERiletto()
        ' GetTempFileName creates an empty file whose path is reused for the save, the read-back
        ' and then the non-data text; the Finally block deletes it whatever happens.
        Dim nf As String = IO.Path.GetTempFileName()
        ' The date has zero seconds and is compared for equality with what LeggiValore returns, so
        ' the save and read must round-trip this exact value.
        Dim data As New DateTime(2024, 3, 5, 9, 7, 0, DateTimeKind.Local)
        Try
            ' Saving runs in a fixed order: IniziaSalvataggio writes the program name and version,
            ' each SalvaValore adds one value, and TerminaSalvataggio closes the file before it is
            ' reopened for reading.
            AppSalvaFile.IniziaSalvataggio(nf, "IS CarInc", "15")
            AppSalvaFile.SalvaValore("ci_descri", "Magazzino, piano 1")
            AppSalvaFile.SalvaValore("ci_supcom", 120)
            ' Trailing integer arguments are stored as indices: here one index (1), read back as
            ' Indice(0).
            AppSalvaFile.SalvaValore("mt1_potmat", 1340.5, 1)
            ' Two indices (2, 7) come back as Indice(0) and Indice(1), in the order given.
            AppSalvaFile.SalvaValore("DI1_ascpun", -0.25, 2, 7)
            AppSalvaFile.SalvaValore("ci_sprink", True)
            AppSalvaFile.SalvaValore("gs_dataes", data)
            AppSalvaFile.TerminaSalvataggio()

            Dim pr As New AppApriFile.InfoProgramma
            Dim it As New AppApriFile.InfoDato
            Dim nomi As New List(Of String)
            AppApriFile.IniziaLettura(nf, pr)
            Assert.Equal("IS CarInc", pr.NomeProgramma)
            Assert.Equal("15", pr.VersioneProgramma)
            ' LeggiValore refills the same InfoDato on each call and returns False once no values
            ' are left, which ends the loop.
            Do While AppApriFile.LeggiValore(it)
                nomi.Add(it.Nome)
                Select Case it.Nome
                    Case "ci_descri" : Assert.Equal("Magazzino, piano 1", it.Valore)
                    Case "ci_supcom" : Assert.Equal(120, it.ValoreInteger)
                    Case "mt1_potmat"
                        Assert.Equal(1, it.Indice(0))
                        Assert.Equal(1340.5, it.ValoreDouble)
                    Case "DI1_ascpun"
                        Assert.Equal(2, it.Indice(0))
                        Assert.Equal(7, it.Indice(1))
                        Assert.Equal(-0.25, it.ValoreDouble)
                    Case "ci_sprink" : Assert.True(it.ValoreBoolean)
                    Case "gs_dataes" : Assert.Equal(data, it.ValoreDate)
                End Select
            Loop
            AppApriFile.TerminaLettura()
            ' The Select ignores unknown names, so this check on the full list is what catches a
            ' missing, extra or reordered value.
            Assert.Equal(New String() {"ci_descri", "ci_supcom", "mt1_potmat", "DI1_ascpun", "ci_sprink", "gs_dataes"}, nomi.ToArray)

            ' Un file che non è un file di dati non si apre.
            IO.File.WriteAllText(nf, "IS DiagInt - [RELEASE=15]")
            ' ThrowsAny accepts any exception type, so only the failure to open is fixed here, not
            ' its kind.
            Assert.ThrowsAny(Of Exception)(Sub() AppApriFile.IniziaLettura(nf, pr))
        Finally
            ' TerminaLettura runs again here so that a failed assertion inside the loop still
            ' closes the reader before the file is deleted.
            AppApriFile.TerminaLettura()
            IO.File.Delete(nf)
        End Try
    End Sub

End Class
