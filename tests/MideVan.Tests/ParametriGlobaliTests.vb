Imports MideVan
Imports Xunit

Public Class ParametriGlobaliTests

    ''' <summary>
    ''' Builds the default parameters for one set name; EstDatiProgramma calls it through a delegate
    ''' for each name in nomi. Boolean and integer parameters are numbered separately, so both are
    ''' index 0.
    ''' </summary>
    Private Shared Function Predefiniti(ByVal nomcat As String) As PrmParametri
        Dim p As New PrmParametri("Opzioni IS NaviGeo - " & nomcat)
        Dim c As PrmParCartella = p.AggiungiRamo("Compilazione della Relazione").AggiungiCartella("Immagini")
        c.AggiungiParBoolean(0, "Inserisci immagini in relazione.", True)
        ' The integer defaults to 800 and must stay between 100 and 1600, which is why 5000 is
        ' refused in the dialog test.
        c.AggiungiParIntegerConvalidaMinMax(0, "Massima dimensione in pixel di un'immagine.", UMis.Dimensione.Adimensionale, 800, 100, 1600)
        Return p
    End Function

    ' Le opzioni che il programma salva valgono anche all'avvio successivo; ricreate (cambio di
    ' lingua, 009) mantengono i valori correnti.
    <Fact>
    Public Sub ParametriGlobali_SalvatiValgonoAllAvvioSuccessivo()
        Dim radice As String = IO.Path.Combine(IO.Path.GetTempPath(), "MideVanTest_" & Guid.NewGuid.ToString("N"))
        ' The two set names, in the order of ParGlo(0) and ParGlo(1).
        Dim nomi() As String = {"IS_NaviGeo", "IS_NaviGeo_Relazione"}
        Try
            ' With no protection the program starts without a key, so no message listener is
            ' needed.
            Dim dp As New EstDatiProgramma("|diroot=" & radice & "|", Est.LivelloProtezione.Nessuna, "IS NaviGeo", "pg", "nvg", "16", _
                                           New MideVan03.Chiave.IndiceModulo() {MideVan03.Chiave.IndiceModulo.IS_NaviGeo}, "0001", _
                                           AddressOf Predefiniti, nomi, Nothing, Nothing)
            Assert.True(dp.AvvioProgramma(Nothing))
            Assert.Equal(800, dp.ParGlo(1).ParInteger(0))
            dp.ParGlo(1).ParInteger(0) = 1200
            dp.ParGlo(1).ParBoolean(0) = False
            ' Only set 1 is saved.
            dp.SalvaParametriGlobali(1, Nothing)
            dp.ParGlo(0).ParInteger(0) = 300
            ' Set 0 is changed but not saved; regenerating with True keeps its current value 300.
            dp.RigeneraParametriGlobali(True, Nothing)
            Assert.Equal(300, dp.ParGlo(0).ParInteger(0))

            Dim dp2 As New EstDatiProgramma("|diroot=" & radice & "|", Est.LivelloProtezione.Nessuna, "IS NaviGeo", "pg", "nvg", "16", _
                                            New MideVan03.Chiave.IndiceModulo() {MideVan03.Chiave.IndiceModulo.IS_NaviGeo}, "0001", _
                                            AddressOf Predefiniti, nomi, Nothing, Nothing)
            Assert.True(dp2.AvvioProgramma(Nothing))
            ' A new instance over the same root folder sees set 1's saved values.
            Assert.Equal(1200, dp2.ParGlo(1).ParInteger(0))
            Assert.False(dp2.ParGlo(1).ParBoolean(0))
            ' Set 0 was never saved, so it is back to its default of 800.
            Assert.Equal(800, dp2.ParGlo(0).ParInteger(0))
        Finally
            If IO.Directory.Exists(radice) Then IO.Directory.Delete(radice, True)
        End Try
    End Sub

    ' Nel dialogo delle opzioni un valore scritto passa al parametro; uno fuori dai limiti resta
    ' nella cella con il suo errore e il parametro non cambia.
    <Fact>
    Public Sub DialogoOpzioni_ValoreEntroILimiti()
        Dim prm As PrmParametri = Predefiniti("IS_NaviGeo_Relazione")
        Using frm As New EstFrmGestioneParametri(prm)
            frm.Show()
            ' The grid is nested inside the dialog, hence the recursive search.
            Dim g As DataGridView = FindControl(Of DataGridView)(frm)
            ' Row 0 holds the boolean parameter and row 1 the integer; column 0 has the
            ' description and column 1 the value.
            Assert.Equal("Massima dimensione in pixel di un'immagine.", g.Rows(1).Cells(0).Value)
            g.CurrentCell = g.Rows(1).Cells(1)
            Assert.True(g.BeginEdit(True))
            g.EditingControl.Text = "1200"
            ' An accepted edit is written to the parameter as soon as it is committed.
            Assert.True(g.EndEdit())
            Assert.Equal(1200, prm.ParInteger(0))
            g.CurrentCell = g.Rows(1).Cells(1)
            g.BeginEdit(True)
            g.EditingControl.Text = "5000"
            ' 5000 is above the 1600 limit: EndEdit fails, the row gets an error text and the
            ' parameter keeps 1200.
            Assert.False(g.EndEdit())
            Assert.NotEqual(String.Empty, g.Rows(1).ErrorText)
            Assert.Equal(1200, prm.ParInteger(0))
            ' Discards the pending invalid text before the form is disposed.
            g.CancelEdit()
        End Using
    End Sub

    ''' <summary>
    ''' Depth-first search of the child controls; the control passed in is never tested itself. It
    ''' returns the first match in Controls order, or Nothing if there is none.
    ''' </summary>
    Private Shared Function FindControl(Of T As Control)(ByVal c As Control) As T
        For Each f As Control In c.Controls
            If TypeOf f Is T Then Return CType(f, T)
            Dim r As T = FindControl(Of T)(f)
            If r IsNot Nothing Then Return r
        Next
        Return Nothing
    End Function

End Class
