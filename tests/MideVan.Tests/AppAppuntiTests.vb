Imports MideVan
Imports Xunit

Public Class AppAppuntiTests

    ' Una tabella copiata negli appunti (come da un foglio di calcolo) si incolla con le sue
    ' dimensioni e le sue celle (003, giaciture nome/dip/dipdir); le celle che mancano sono vuote.
    <Fact>
    Public Sub Tabella_CopiataEIncollata()
        Dim t(,) As String = {{"k1", "45", "45"}, {"k2", "10", "124"}}
        AppAppunti.CSVCopia2(t)
        Assert.True(AppAppunti.CsvDisponibili())
        Dim nr, nc As Integer
        AppAppunti.CSVDimensioni(nr, nc)
        Assert.Equal(2, nr)
        Assert.Equal(3, nc)
        Assert.Equal(t, AppAppunti.CSVIncolla())

        Clipboard.SetText("0.5" & ControlChars.Tab & "30" & vbCrLf & "1.2" & vbCrLf)
        AppAppunti.CSVDimensioni(nr, nc)
        Assert.Equal(2, nr)
        Assert.Equal(2, nc)
        Assert.Equal(New String(,) {{"0.5", "30"}, {"1.2", ""}}, AppAppunti.CSVIncolla())
    End Sub

End Class
