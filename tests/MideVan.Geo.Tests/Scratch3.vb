Imports MideVan
Imports Xunit
Imports Xunit.Abstractions

Public Class Scratch3
    Private ReadOnly o As ITestOutputHelper
    Public Sub New(ByVal o As ITestOutputHelper)
        Me.o = o
    End Sub

    <Fact>
    Public Sub EsploraCtr()
        Dim st As New CtlStratigrafia()
        st.StrAggiungi() : st.StrAggiungi()
        o.WriteLine("strati {0} falde {1}", st.StrNumero, st.FalNumero)
        Using f As New Form, c As New CtrCtlStratigrafia
            f.Controls.Add(c)
            c.Dock = DockStyle.Fill
            f.Size = New Size(1000, 700)
            Dim ncamb As Integer
            AddHandler c.ISDatoCambiato, Sub(s, e) ncamb += 1
            c.CtlDati = st
            f.Show()
            Application.DoEvents()
            o.WriteLine("righe griglia {0} sel {1}", c.c_str.GriNumRig, c.c_str.GriSelRig)
            c.c_str_agg.PerformClick()
            Application.DoEvents()
            o.WriteLine("dopo agg strati {0} righe {1} sel {2}", st.StrNumero, c.c_str.GriNumRig, c.c_str.GriSelRig)
            c.c_tab.SelectedTab = c.c_tab0
            Application.DoEvents()
            c.c_stra_gdter_def.Checked = True
            o.WriteLine("def {0} en {1} camb {2}", st(2).GdDef, c.c_stra_gdter.Enabled, ncamb)
            Dim t As TextBox = c.c_stra_gdter.Controls.OfType(Of TextBox)().Single()
            t.Focus()
            Application.DoEvents()
            t.Text = "21.5"
            c.c_stra_nom.Focus()
            Application.DoEvents()
            o.WriteLine("gd {0} camb {1}", st(c.c_str.GriSelRig).Gd, ncamb)
            Dim r = c.CreaRelazioneStratigrafia(False)
            o.WriteLine("rel ok")
        End Using
        Assert.True(False)
    End Sub
End Class
