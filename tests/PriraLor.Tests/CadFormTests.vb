Imports System.IO
Imports System.Reflection
Imports MideVan
Imports Xunit

''' <summary>
''' Drives a CadForm the way a user would: menu items, typed commands and simulated mouse clicks.
''' The drawing is then checked through c_cad queries or through its DXF export.
''' </summary>
Public Class CadFormTests

    ' Un click sinistro sulla vista nel punto reale (x, y), come lo riceve il controllo.
    Private Shared Sub Click(ByVal f As CadForm, ByVal x As Double, ByVal y As Double)
        ' Converts real drawing coordinates into the control's pixel point, so the click lands
        ' where (x, y) is drawn.
        Dim p As Point = f.c_cad.CadPuntoFormDaReale(x, y)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)
        ' OnMouseUp is protected, so it is invoked by reflection to raise the release event
        ' without a real mouse.
        Dim m As MethodInfo = GetType(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance)
        m.Invoke(f.c_cad, New Object() {e})
    End Sub

    ' Un testo digitato nella riga dei comandi e confermato con Invio.
    Private Shared Sub Digita(ByVal f As CadForm, ByVal s As String)
        ' Passes the text to the command queue's Enter handler with the input box as sender, as if
        ' typed and confirmed.
        f.c_cmd_coda.DatiCmdTestoInvio(f.c_inptast, New CtrTestoComandi.ISCtrComandiEventArgs(s))
    End Sub

    ' Segmento da (10,20) a (110,70) digitato; cerchio di centro (30,40) per (33,44) con due
    ' click agganciati alla griglia di passo 1.
    Private Shared Sub DisegnaSegmentoECerchio(ByVal f As CadForm)
        f.c_menu_dis_seg.PerformClick()
        Digita(f, "10,20")
        Digita(f, "110,70")
        ' With grid snapping on, the clicks fall on integer points: (30,40) to (33,44) is √(9+16)
        ' = 5, the radius.
        f.c_tra_attiva.Checked = True
        f.c_tra_att_gri.Checked = True
        f.c_menu_dis_cerchio.PerformClick()
        Click(f, 30, 40)
        Click(f, 33, 44)
        ' Both commands must have completed, leaving nothing pending in the queue.
        Assert.Equal(0, f.c_cmd_coda.Numero)
    End Sub

    <Fact>
    Public Sub SegmentoECerchio_StannoNelDisegnoConLeCoordinateDate()
        Using f As New CadForm
            f.Show()
            DisegnaSegmentoECerchio(f)
            Assert.False(f.c_cad.CadVuoto)
            ' nodi del segmento negli estremi dati
            f.c_cad.CadSelTutti()
            Assert.Equal(2, f.c_cad.CadSelNumero)
            ' A point 0.001 away locks onto the stored node, so the segment end lies exactly at
            ' (110,70).
            Assert.Equal(New G2dPunto(110, 70), f.c_cad.CadNodiBlocca(New G2dPunto(110.001, 70.001)))
            Assert.Equal(1, f.c_cad.CadNodiBloccati)
            Assert.Equal(New G2dPunto(10, 20), f.c_cad.CadNodiBlocca(New G2dPunto(10, 20)))
            ' il cerchio passa per il secondo punto: raggio 5
            f.c_cad.CadSelNessuno()
            ' With centre (30,40) and radius 5, (35,40) and (30,35) lie on the circle, while
            ' (40,40) is 10 away and hits nothing.
            Assert.Equal(1, f.c_cad.CadSelCreaUno(35, 40, 0.01, MCSelezione.UnoSolo))
            Assert.Equal(1, f.c_cad.CadSelCreaUno(30, 35, 0.01, MCSelezione.UnoSolo))
            Assert.Equal(0, f.c_cad.CadSelCreaUno(40, 40, 0.01, MCSelezione.UnoSolo))
        End Using
    End Sub

    <Fact>
    Public Sub DisegnoSalvatoInDxf_ContieneSegmentoECerchio()
        Dim nf As String = Path.GetTempFileName()
        Try
            Using f As New CadForm
                f.Show()
                DisegnaSegmentoECerchio(f)
                f.c_cad.CadEsportaDxf(nf, New MideVan.Cad.OpzEsportaDxf)
            End Using
            ' coppie codice/valore del file
            Dim r() As String = File.ReadAllLines(nf)
            Dim ent As New List(Of Dictionary(Of String, String))
            ' DXF alternates group-code lines with value lines. Code 0 opens a new entity named by
            ' its value, and later codes attach to the latest entity; pairs before the first 0 are
            ' dropped.
            For i As Integer = 0 To r.Length - 2 Step 2
                If r(i).Trim() = "0" Then
                    ent.Add(New Dictionary(Of String, String) From {{"0", r(i + 1).Trim()}})
                ElseIf ent.Count > 0 Then
                    ent(ent.Count - 1)(r(i).Trim()) = r(i + 1).Trim()
                End If
            Next
            Dim lin = ent.Single(Function(d) d("0") = "LINE")
            ' Codes 10/20 are the start X/Y and 11/21 the end X/Y.
            Assert.Equal({10.0, 20.0, 110.0, 70.0}, {lin("10"), lin("20"), lin("11"), lin("21")}.Select(Function(s) Double.Parse(s, Globalization.CultureInfo.InvariantCulture)).ToArray())
            Dim cer = ent.Single(Function(d) d("0") = "CIRCLE")
            Assert.Equal({30.0, 40.0, 5.0}, {cer("10"), cer("20"), cer("40")}.Select(Function(s) Double.Parse(s, Globalization.CultureInfo.InvariantCulture)).ToArray())
            Assert.Equal("EOF", ent.Last()("0"))
        Finally
            File.Delete(nf)
        End Try
    End Sub

    ' Selezione a finestra: da sinistra a destra solo gli elementi contenuti, da destra a
    ' sinistra anche quelli che ne attraversano il bordo.
    <Fact>
    Public Sub SelezioneFinestra_ContenutiOIntersecatiSecondoIlVerso()
        Using f As New CadForm
            f.Show()
            DisegnaSegmentoECerchio(f)
            f.c_tra_attiva.Checked = False
            f.c_menu_sel_fin.PerformClick()
            ' The window from (20,30) to (45,50) contains the circle (25–35, 35–45), but the
            ' segment crosses it: at x = 30, y = 30.
            Click(f, 20, 30)
            Click(f, 45, 50)
            Assert.Equal(1, f.c_cad.CadSelNumero)
            f.c_menu_sel_nessuno.PerformClick()
            f.c_menu_sel_fin.PerformClick()
            Click(f, 45, 50)
            Click(f, 20, 30)
            Assert.Equal(2, f.c_cad.CadSelNumero)
        End Using
    End Sub

    ' Trasla selezione: gli elementi selezionati si spostano del vettore tra i due punti.
    <Fact>
    Public Sub TraslaSelezione_SpostaGliElementi()
        Using f As New CadForm
            f.Show()
            DisegnaSegmentoECerchio(f)
            f.c_menu_sel_tutti.PerformClick()
            f.c_menu_op_trasla.PerformClick()
            Click(f, 0, 0)
            Click(f, 5, -5)
            ' After the translation the selection is emptied, so everything is reselected to query
            ' it.
            Assert.Equal(0, f.c_cad.CadSelNumero)
            f.c_cad.CadSelTutti()
            ' Translating by (5,-5) moves the segment start from (10,20) to (15,15) and the circle
            ' centre to (35,35), so (40,35) lies on the circle.
            Assert.Equal(New G2dPunto(15, 15), f.c_cad.CadNodiBlocca(New G2dPunto(15, 15)))
            Assert.Equal(1, f.c_cad.CadNodiBloccati)
            Assert.Equal(1, f.c_cad.CadSelCreaUno(40, 35, 0.01, MCSelezione.UnoSolo))
        End Using
    End Sub

End Class
