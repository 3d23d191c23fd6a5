Imports System.IO
Imports System.Reflection
Imports MideVan
Imports Xunit

Public Class ScenaTests

    ''' <summary>
    ''' Scena di uno step come la costruisce il programma (Disegno3D dopo FileApri e
    ''' AggiornaValori).
    ''' </summary>
    Private Shared Function Scena(ByVal f As Principale, ByVal stp As Integer) As List(Of XnaElemento)
        Dim ls As New List(Of XnaElemento)
        ' Disegno3D is looked up by name among the non-public instance methods and called with the
        ' list and the step index, and the test then reads whatever that call put in the list. If
        ' the method is renamed or its parameters change, GetMethod returns Nothing and Invoke
        ' throws a NullReferenceException.
        GetType(Principale).GetMethod("Disegno3D", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, New Object() {ls, stp})
        Return ls
    End Function

    <Fact>
    Public Sub FilePrtAperto_LoStepMostraParatiaETiranteAlleCoordinateDate()
        ' GetTempFileName creates an empty file with a unique name, and WriteAllLines overwrites
        ' it with a minimal project: two steps, one rectangular section, one wall 1000 high and
        ' one tie active from step 0 to step 1.
        Dim nf As String = Path.GetTempFileName()
        File.WriteAllLines(nf, New String() {
            "IS Paratie - [RELEASE=12]",
            "mod_NumeroStep = 2",
            "mod_Descrizione_step 0 = Scavo",
            "mod_Descrizione_step 1 = Rimozione tirante",
            "mod_ZScavo_step 0 = -300",
            "mod_ZScavo_step 1 = -300",
            "NumeroSezioni = 1",
            "se3_TipoSezione_sez 0 = RETTANGOLARE",
            "NroSezPerMetro_sez 0 = 1",
            "Z_sez_con_ver 0 0 0 = 0", "Y_sez_con_ver 0 0 0 = 0",
            "Z_sez_con_ver 0 0 1 = 100", "Y_sez_con_ver 0 0 1 = 0",
            "Z_sez_con_ver 0 0 2 = 100", "Y_sez_con_ver 0 0 2 = 60",
            "Z_sez_con_ver 0 0 3 = 0", "Y_sez_con_ver 0 0 3 = 60",
            "mod_Altezza_paratia 0 = 1000",
            "mod_Z0_paratia 0 = 0",
            "mod_NroTiranti_par 0 = 1",
            "mod_Z0_par_tir 0 0 = -200",
            "mod_Angolo_par_tir 0 0 = 0",
            "mod_Lunghezza_par_tir 0 0 = 1200",
            "mod_Lungsigil_par_tir 0 0 = 800",
            "mod_Area_par_tir 0 0 = 10",
            "mod_Step0_par_tir 0 0 = 0",
            "mod_Step1_par_tir 0 0 = 1",
            "mod_NroPerMetro_par_tir 0 0 = 1",
            "mod_DatiAncoraggio_par_tir 0 0 = 0",
            "mod_DiametroPerf_sva 0 = 20",
            "mod_TraveRipartizione_par_tir 0 0 = -1"})
        ' The Finally deletes the temporary project even when an assertion fails.
        Try
            ' PR1_dx and PR1_dy are module-level values, so they are set before FileApri reads the
            ' file. AggiornaValori then fills the form's controls from the data that was read.
            Using f As New Principale
                ' Come Principale_Load, poi come l'apertura dal menu.
                PR1_dx = 500
                PR1_dy = 1000
                FileApri(nf)
                f.AggiornaValori()
                ' The two entries in cb_step match mod_NumeroStep = 2 in the file.
                Assert.Equal(2, f.cb_step.Items.Count)

                ' Paratia rettangolare B = 100, H = 60, alta 1000 dalla quota 0: centrata a metà
                ' altezza con la faccia a x = 0. Tirante a z = -200, lungo 1000 + 800, orizzontale.
                Dim paratia As New XnaEleIVBParallelepipedoColori(New G3dPunto(-30, 0, -500), 60, 100, 1000,
                    New Microsoft.Xna.Framework.Color(169, 169, 169, 255)) With {.RiempiColoreEsterno = True}
                Dim blu As New Microsoft.Xna.Framework.Color(0, 0, 255, 255)
                ' The tie ends at x = 2000, which is the file's mod_Lunghezza_par_tir 1200 plus
                ' mod_Lungsigil_par_tir 800, at the z given by mod_Z0_par_tir. Assert.Contains
                ' compares with Equals, so these newly built elements match the scene only if the
                ' element types compare by value.
                Dim tirante As New XnaEleIVBCilindroColori(New G3dPunto(0, 0, -200), New G3dPunto(2000, 0, -200), 2, 2, blu, blu, 6, 1, True)

                ' Each Scena call fills a new list, so step 0 and step 1 are checked
                ' independently.
                Dim s0 As List(Of XnaElemento) = Scena(f, 0)
                Assert.Contains(paratia, s0)
                Assert.Contains(tirante, s0)

                ' Allo step 1 il tirante è rimosso, la paratia resta.
                Dim s1 As List(Of XnaElemento) = Scena(f, 1)
                Assert.Contains(paratia, s1)
                Assert.DoesNotContain(tirante, s1)
            End Using
        Finally
            File.Delete(nf)
        End Try
    End Sub

    <Fact>
    Public Sub FilePrtAperto_CedimentiImpostiConIlValoreLetto()
        Dim nf As String = Path.GetTempFileName()
        File.WriteAllLines(nf, New String() {
            "IS Paratie - [RELEASE=12]",
            "mod_NroCedImposti = 1",
            "mod_tv_cim 0 = 1",
            "mod_val_cim 0 = 2.5"})
        Try
            ' FileApri runs here without any form, so the imposed settlements are read straight
            ' into the module-level PR3_vp_* values.
            FileApri(nf)
            Assert.Equal(1, PR3_vp_num)
            ' 2.5 is exact in binary, so the exact Double comparison is stable.
            Assert.Equal(2.5, PR3_vp_valImp(0))
        Finally
            File.Delete(nf)
        End Try
    End Sub

    ''' <summary>
    ''' Un pulsante della vista manuale tenuto premuto manda il tasto della sua direzione a ogni
    ''' scatto del timer: le lettere (E, Q, I, K, U, J) come le frecce.
    ''' </summary>
    <Fact>
    Public Sub VistaManuale_PulsanteTenuto_IlTimerMandaIlTasto()
        Using f As New Principale
            ' bt_9 is not in the list. Each listed button gets the same press, tick and release
            ' sequence. There is no assertion, so the test passes as long as none of the handlers
            ' throws.
            For Each n As String In {"bt_1", "bt_2", "bt_3", "bt_4", "bt_5", "bt_6", "bt_7", "bt_8", "bt_10", "bt_11"}
                Gestore(f, n & "_MouseDown", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                Gestore(f, "Timer1_Tick", EventArgs.Empty)
                Gestore(f, n & "_MouseUp", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Handlers are looked up by name among the non-public instance methods and called with the
    ''' form as sender. The name must therefore match a method with the (sender, e) signature.
    ''' </summary>
    Private Shared Sub Gestore(ByVal f As Principale, ByVal nome As String, ByVal e As EventArgs)
        GetType(Principale).GetMethod(nome, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, New Object() {f, e})
    End Sub

End Class
