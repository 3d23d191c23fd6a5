Imports MideVan
Imports Xunit

Public Class ControlliTests

    ' Scrive un testo nella casella di un CtrNumero e sposta il fuoco, come fa l'utente.
    Private Shared Sub Scrivi(ByVal n As CtrNumero, ByVal altro As Control, ByVal testo As String)
        ' Single throws unless the CtrNumero has exactly one direct TextBox child.
        Dim t As TextBox = n.Controls.OfType(Of TextBox)().Single()
        ' DoEvents processes the focus messages before the text changes, so the box has entered
        ' editing the way a user's click would.
        t.Focus()
        Application.DoEvents()
        t.Text = testo
        ' Moving the focus to the other control is the point at which the checks that follow
        ' expect the written text to have been handled.
        altro.Focus()
        Application.DoEvents()
    End Sub

    ' Come le giunzioni di 003 (Cuneo3D_fin): un angolo negativo è rifiutato e resta il valore
    ' di prima; un testo che non è un numero non arriva al gestore.
    <Fact>
    Public Sub CtrNumero_ValoreScritto_PropostoEAccettatoORifiutato()
        Using f As New Form, n As New CtrNumero, b As New Button
            ' The button only serves as a focus target for leaving the number box; moving it down
            ' keeps it clear of the number control.
            b.Top = 40
            f.Controls.Add(n)
            f.Controls.Add(b)
            n.NumGrandezza = UMisGrandezza.Lunghezza
            n.NumIndiceUnita = UMis.UnitaLunghezza.CentimetroDecimale
            ' Rounding to 2 decimals is why every expected text is built with the "F2" format.
            n.NumOpzioni = New UMis.OpzTestoNumero(UMis.OpzTestoNumero.MetodoArrotondamento.Decimali, 2, 6, -1, 0)
            n.NumValore = 1.5
            Dim proposti As New List(Of Double)
            Dim cambiati As Integer
            ' Every proposed value is recorded, but only values of zero or more are allowed
            ' through ConsentiModifica.
            AddHandler n.ISNumTextChanging, Sub(s, e)
                                                proposti.Add(e.ValoreNuovo)
                                                e.ConsentiModifica = e.ValoreNuovo >= 0
                                            End Sub
            ' Counts only the changes that were actually accepted.
            AddHandler n.ISNumTextChanged, Sub(s, e) cambiati += 1
            f.Show()
            Dim t As TextBox = n.Controls.OfType(Of TextBox)().Single()
            ' The expected text is formatted with the current culture, so the decimal separator
            ' matches the one the control produces.
            Assert.Equal((1.5).ToString("F2"), t.Text)
            Assert.Equal("cm", n.Controls.OfType(Of Label)().Single().Text)

            ' The value keeps full precision (2.755) while the box shows it rounded to two
            ' decimals (2.76); the change is counted once.
            Scrivi(n, b, "2.755")
            Assert.Equal(New Double() {2.755}, proposti.ToArray)
            Assert.Equal(2.755, n.NumValore)
            Assert.Equal((2.76).ToString("F2"), t.Text)
            Assert.Equal(1, cambiati)

            ' -3 reaches the handler and is rejected: value, text and change count all stay as
            ' they were.
            Scrivi(n, b, "-3")
            Assert.Equal(-3.0, proposti.Last)
            Assert.Equal(2.755, n.NumValore)
            Assert.Equal((2.76).ToString("F2"), t.Text)
            Assert.Equal(1, cambiati)

            ' Text that is not a number never reaches the handler, so the proposal count stays at
            ' 2.
            Scrivi(n, b, "abc")
            Assert.Equal(2, proposti.Count)
            Assert.Equal(2.755, n.NumValore)
            Assert.Equal((2.76).ToString("F2"), t.Text)
        End Using
    End Sub

    ' Scrive un testo nella cella (r, c) della griglia interna, come fa l'utente.
    Private Shared Sub ScriviCella(ByVal g As CtrGriStringhe, ByVal r As Integer, ByVal c As Integer, ByVal testo As String)
        ' Single throws unless the grid control has exactly one direct DataGridView child.
        Dim d As DataGridView = g.Controls.OfType(Of DataGridView)().Single()
        d.CurrentCell = d.Rows(r).Cells(c)
        ' BeginEdit(True) selects the whole cell text, so the new text replaces it; EndEdit
        ' commits it, and the changing and changed events are expected to follow.
        d.BeginEdit(True)
        d.EditingControl.Text = testo
        d.EndEdit()
    End Sub

    ' Come la tabella dei combustibili di 027: descrizione (testo) e potere calorifico (numero,
    ' non negativo); il gestore vede il valore nuovo e può rifiutarlo.
    <Fact>
    Public Sub CtrGriStringhe_CellaModificata_PropostaEAccettataORifiutata()
        Using f As New Form, g As New CtrGriStringhe
            g.Size = New Size(300, 150)
            f.Controls.Add(g)
            g.GriImposta(2, 2, False)
            g.GriTitoloColonne(0).Titolo = "Descrizione"
            g.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.Stringa
            g.GriTitoloColonne(1).Titolo = "Pot. Cal."
            g.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.Numero
            ' Giving column 1 the Pressione quantity adds the unit to its header, which the header
            ' check below expects as "[daN/cm²]".
            g.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Pressione
            ' One decimal, so 17.5 is shown with the "F1" format.
            g.GriTitoloColonne(1).TipoDatoOpzioniNumero.Decimali = 1
            g.GriValoreStringa(0, 0) = "Legno"
            g.GriValoreNumero(0, 1) = 17.5
            Dim proposti As New List(Of String)
            Dim cambiati As New List(Of String)
            AddHandler g.ISGriTextChanging, Sub(s, e)
                                                ' Each proposal is logged as "row,col=text/number";
                                                ' for the text column the number part is 0, as the
                                                ' expected "1,0=Carta/0" shows.
                                                proposti.Add(e.IRig & "," & e.ICol & "=" & e.ValoreStringaNuovo & "/" & e.ValoreNumeroNuovo)
                                                ' Only the numeric column is checked; anything
                                                ' written in the description column is accepted.
                                                If e.ICol = 1 Then e.ConsentiModifica = e.ValoreNumeroNuovo >= 0
                                            End Sub
            AddHandler g.ISGriTextChanged, Sub(s, e) cambiati.Add(e.IRig & "," & e.ICol)
            f.Show()
            Dim d As DataGridView = g.Controls.OfType(Of DataGridView)().Single()
            Assert.Equal("Pot. Cal. [daN/cm²]", d.Columns(1).HeaderText)
            ' GriValoreStringa on a numeric cell returns its formatted text.
            Assert.Equal((17.5).ToString("F1"), g.GriValoreStringa(0, 1))

            ScriviCella(g, 1, 0, "Carta")
            ScriviCella(g, 1, 1, "13.4")
            Assert.Equal(New String() {"1,0=Carta/0", "1,1=13.4/13.4"}, proposti.ToArray)
            Assert.Equal(New String() {"1,0", "1,1"}, cambiati.ToArray)
            Assert.Equal("Carta", g.GriValoreStringa(1, 0))
            Assert.Equal(13.4, g.GriValoreNumero(1, 1))

            ' -2 is the third proposal and is rejected: no new change is reported and the cell
            ' keeps 17.5.
            ScriviCella(g, 0, 1, "-2")
            Assert.Equal(3, proposti.Count)
            Assert.Equal(2, cambiati.Count)
            Assert.Equal(17.5, g.GriValoreNumero(0, 1))

            ' Un testo che non è un numero non arriva al gestore e la cella resta com'era.
            ScriviCella(g, 0, 1, "x")
            ' Still 3: the text "x" was not passed to the handler.
            Assert.Equal(3, proposti.Count)
            Assert.Equal(17.5, g.GriValoreNumero(0, 1))
        End Using
    End Sub

    ' Come i pulsanti Aggiungi/Elimina di 027 (PotereCalorifico): una riga aggiunta in fondo e
    ' selezionata si elimina; senza selezione GriSelRighe dà 0.
    <Fact>
    Public Sub CtrGriStringhe_RigaAggiuntaSelezionataEdEliminata()
        Using f As New Form, g As New CtrGriStringhe
            f.Controls.Add(g)
            g.GriImposta(2, 2, False)
            g.GriValoreStringa(0, 0) = "a"
            g.GriValoreStringa(1, 0) = "b"
            Dim selezioni As New List(Of Integer)
            AddHandler g.ISGriSelectedIndexChanged, Sub(s, e) selezioni.Add(e.IRig)
            f.Show()
            ' DoEvents lets the shown form finish creating and laying out the grid before the
            ' selection calls.
            Application.DoEvents()
            ' GriAttivaRiga(-1) leaves no row selected; GriSelRighe returns the number of selected
            ' rows and fills i1, i2 by reference.
            g.GriAttivaRiga(-1)
            Dim i1, i2 As Integer
            Assert.Equal(0, g.GriSelRighe(i1, i2))

            ' One row is added at the end: 2 rows become 3, the new one has index 2, and its
            ' header title is "3", one above the index.
            g.GriAggRig(1)
            g.GriValoreStringa(2, 0) = "c"
            ' Selecting row GriNumRig - 1 = 2 raises the selection event with IRig 2, and
            ' GriSelRighe then reports 1 row starting at i1 = 2.
            g.GriAttivaRiga(g.GriNumRig - 1)
            Assert.Equal(3, g.GriNumRig)
            Assert.Equal("3", g.GriTitoloRighe(2).Titolo)
            Assert.Equal(2, selezioni.Last)
            Assert.Equal(1, g.GriSelRighe(i1, i2))
            Assert.Equal(2, i1)

            g.GriAttivaRiga(0)
            ' Removing row 0 ("a") leaves 2 rows; "b" and "c" move up and the row titles are
            ' renumbered, so row 1 becomes "2".
            g.GriEliRig(0, 1, True)
            Assert.Equal(2, g.GriNumRig)
            Assert.Equal("b", g.GriValoreStringa(0, 0))
            Assert.Equal("c", g.GriValoreStringa(1, 0))
            Assert.Equal("2", g.GriTitoloRighe(1).Titolo)
        End Using
    End Sub

    ' Una tendina chiusa (PanChiudi, 027) lascia la sola barra del titolo e la colonna sposta
    ' in su la tendina che segue.
    <Fact>
    Public Sub CtrPanTendina_Chiusa_LaColonnaRisaleLaSeguente()
        Using f As New Form, col As New CtrPanColonna, t1 As New CtrPanTendina, t2 As New CtrPanTendina
            col.Size = New Size(300, 400)
            t1.Size = New Size(290, 160)
            t2.Size = New Size(290, 100)
            col.Controls.Add(t1)
            col.Controls.Add(t2)
            f.Controls.Add(col)
            f.Show()
            Application.DoEvents()
            ' Records where the second panel sits while the first is still open.
            Dim y As Integer = t2.Top
            t1.PanChiudi()
            Application.DoEvents()
            ' Only the 20-pixel title bar stays, so t2 rises by 160 - 20 = 140 pixels.
            Assert.Equal(20, t1.ClientSize.Height)
            Assert.Equal(y - 140, t2.Top)
            ' The column sets t1's width to its own client width minus t1's horizontal margin, not
            ' the 290 given above.
            Assert.Equal(col.ClientSize.Width - t1.Margin.Horizontal, t1.Width)
        End Using
    End Sub

    ' Le conversioni e le scritture dei numeri come le usano 024 e 030 (lunghezze tra mm, cm e m,
    ' qc da kgf/cm² a kPa, velocità da m/s a mm/s).
    <Fact>
    Public Sub UMis_ConversioniEScrittureDeiNumeri()
        ' The last argument of Assert.Equal is the number of decimal places compared; 3 mm = 0.003
        ' m.
        Assert.Equal(0.003, UMis.ConvertiLunghezza(3, UMis.UnitaLunghezza.millimetro, UMis.UnitaLunghezza.metro), 12)
        Assert.Equal(150.0, UMis.ConvertiLunghezza(1.5, UMis.UnitaLunghezza.Metri, UMis.UnitaLunghezza.Centimetri), 9)
        ' 1 kgf/cm² = 9.80665 N / 1e-4 m² = 98066.5 Pa = 98.0665 kPa.
        Assert.Equal(98.0665, UMis.ConvertiPressione(1, UMis.UnitaPressione.kgcm2, UMis.UnitaPressione.kPa), 9)
        ' 1 daN/cm² = 10 N / 1e-4 m² = 1e5 Pa = 0.1 MPa.
        Assert.Equal(0.1, UMis.ConvertiPressione(1, UMis.UnitaPressione.daN_cmq, UMis.UnitaPressione.MPa), 12)
        Assert.Equal(250000.0, UMis.ConvertiVelocita(250, UMis.UnitaVelocita.m_s, UMis.UnitaVelocita.mm_s), 6)
        Assert.Equal(9.80665, UMis.ConvertiAccelerazione(1, UMis.UnitaAccelerazione.g, UMis.UnitaAccelerazione.mOverSec2), 9)

        ' Decimali with 2 decimals: 12.345 is written as 12.35.
        Dim opz As New UMis.OpzTestoNumero(UMis.OpzTestoNumero.MetodoArrotondamento.Decimali, 2, 6, -1, 0)
        Assert.Equal((12.35).ToString("F2"), opz.Testo(12.345))
        ' With Partenza and OrdineBase -2 the results are rounded to hundredths without trailing
        ' zeros: 1.2049 gives 1.2, and 3 gives "3".
        opz.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Partenza
        opz.OrdineBase = -2
        Assert.Equal((1.2).ToString(), opz.Testo(1.2049))
        Assert.Equal("3", opz.Testo(3))
        ' TroncaNumero cuts instead of rounding: 1.999 gives 1.99, not 2.00.
        opz.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.TroncaNumero
        Assert.Equal((1.99).ToString("F2"), opz.Testo(1.999))
        ' NSignificativeZt with 2 significant digits keeps "12" and fills the rest with zeros:
        ' 1234.5 gives "1200".
        opz.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.NSignificativeZt
        opz.CifreSignificative = 2
        Assert.Equal("1200", opz.Testo(1234.5))

        ' In the default conventions, the LungFondo length unit has the symbol "m" and stresses
        ' are in kPa.
        Dim conv As UMisConvenzioni = UMisConvenzioni.Predefinito
        Assert.Equal("m", UMis.SimboloUnita(UMisGrandezza.Lunghezza, conv.IndiceTipologia(UMisConvenzioni.Tipologia.LungFondo)))
        Assert.Equal(UMis.UnitaPressione.kPa, conv.UMTensioni)
        Assert.Equal("m/s", UMis.SimboloUnita(New UMisGrandezza("", UMis.Dimensione.m_Velocita, UMis.TipoDimensione.mm_Lunghezza, 1.0), 2))
    End Sub

End Class
