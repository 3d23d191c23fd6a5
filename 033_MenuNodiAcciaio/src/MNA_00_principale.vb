' Provides a launcher menu for separate steel-node calculation programs. On load it runs a chain
' of startup checks, and any check that fails ends the whole process with `End`. Once the form is
' shown, hovering a node picture lists the matching data files in the working folder, and clicking
' a node button starts that node's executable from the program folder. The hover and click
' handlers read paths from `ge2_dir`, so they assume Load finished its setup steps without ending
' the program. A node is tied to its extension, its executable and its tooltip only by the number
' inside the control names.
Imports p_gest
Imports p_gest.gest.Gestionale
Imports p_gest.codTempo

Public Class MNA_00_principale
    ''' <summary>
    ''' The steps run in a fixed order, and each gate uses `End`, which terminates the process at
    ''' once, so the form never appears. The program ends if `ge3_DefinisciGenerali` returns 0, if
    ''' `ge5_idce` is not 12 characters outside debug mode, if `res` comes back 0, or if the
    ''' protection check returns 0.
    ''' </summary>
    Private Sub MNA_principale_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim res As Integer
        Dim appopath As String = ""

        ' `Command()` returns the raw command-line argument string, and every later step receives
        ' it through `DatiCnd`. After this call, `parprote` and `pardebug` steer the branches
        ' below, and the return value sets whether `betatest_c` is visible.
        DatiCnd = Command()
        betatest_c.Visible = parametricompilazione(parprote, pardebug, DatiCnd)

        ' This call runs only when `parprote` is 2, and it comes before `DatiCnd` is handed to
        ' `ge4_DatiDaRigaComando` and to the folder and password steps.
        If parprote = 2 Then
            VarBan.VarieBanali.aggiungi_info(DatiCnd, "IDC=1V__2QOGaRV9", 1, 0, 1)
        End If

        MNA_34_disattivaclick = 0

        ' A result of 0 stops the program before the command line is read at all.
        If ge3_DefinisciGenerali("NODI ACCIAIO", "MNA", "15") = 0 Then End
        ge4_DatiDaRigaComando(DatiCnd)

        'busta elettronica
        If pardebug = 0 AndAlso ge5_idce.Length <> 12 Then
            MsgBox("Parametri non presenti!", MsgBoxStyle.Exclamation, "PRINERA 15")
            End
        End If


        ' `res` is passed in and tested right after the call, and 0 ends the program; this step
        ' comes before the title and the node handlers, which read `ge2_dir.dirlav` and
        ' `ge2_dir.dirpro`.
        gest.Gestionale.ge3_DefinisciCartelleDefault(DatiCnd, res)
        If res = 0 Then End

        ' The password check runs only when `parprote` is 0, and any other value skips it
        ' entirely. A result of 0 from `idt_controllo_` shows a message and ends the program.
        If Not parprote = 0 Then
            ' ok passa no prot
        Else
            If idt_controllo_(15, 16, DatiCnd) = 0 Then
                MsgBox("PASSWORD NON TROVATA", vbCritical, gest.Gestionale.ge2_TITOLOPROG)
                End
            End If
        End If

        vg3_settaEditorStampe("")

        ' The window caption is built from the working folder in `ge2_dir.dirlav`, so it is set
        ' only after the folder step above has passed.
        Me.Text = gest.Gestionale.ge3_intestazioneprogramma_(ge2_dir.dirlav, "", False)

        ' Tooltips are attached last, once every gate has passed.
        MNA_10_gen_imposta_canarini()
    End Sub

    ''' <summary>
    ''' The 19 MouseEnter handlers for nodes 1 to 18 and 101 differ only in the control they are
    ''' wired to. Each passes its sender on, and `MNA_10_Pb_mouse_enter` tells them apart by the
    ''' control's `Name`.
    ''' </summary>
    Private Sub pb_nodo1_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_nodo1.MouseEnter
        Dim myPictureBox As PictureBox = CType(sender, PictureBox)
        MNA_10_Pb_mouse_enter(myPictureBox)
    End Sub

    Private Sub pb_nodo2_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_nodo2.MouseEnter
        Dim myPictureBox As PictureBox = CType(sender, PictureBox)
        MNA_10_Pb_mouse_enter(myPictureBox)
    End Sub

    Private Sub pb_nodo3_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_nodo3.MouseEnter
        Dim myPictureBox As PictureBox = CType(sender, PictureBox)
        MNA_10_Pb_mouse_enter(myPictureBox)
    End Sub

    Private Sub pb_nodo4_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_nodo4.MouseEnter
        Dim myPictureBox As PictureBox = CType(sender, PictureBox)
        MNA_10_Pb_mouse_enter(myPictureBox)
    End Sub

    Private Sub pb_nodo5_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_nodo5.MouseEnter
        Dim myPictureBox As PictureBox = CType(sender, PictureBox)
        MNA_10_Pb_mouse_enter(myPictureBox)
    End Sub

    Private Sub pb_nodo6_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_nodo6.MouseEnter
        Dim myPictureBox As PictureBox = CType(sender, PictureBox)
        MNA_10_Pb_mouse_enter(myPictureBox)
    End Sub

    Private Sub pb_nodo7_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_nodo7.MouseEnter
        Dim myPictureBox As PictureBox = CType(sender, PictureBox)
        MNA_10_Pb_mouse_enter(myPictureBox)
    End Sub

    Private Sub pb_nodo8_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_nodo8.MouseEnter
        Dim myPictureBox As PictureBox = CType(sender, PictureBox)
        MNA_10_Pb_mouse_enter(myPictureBox)
    End Sub

    Private Sub pb_nodo9_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_nodo9.MouseEnter
        Dim myPictureBox As PictureBox = CType(sender, PictureBox)
        MNA_10_Pb_mouse_enter(myPictureBox)
    End Sub

    Private Sub pb_nodo10_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_nodo10.MouseEnter
        Dim myPictureBox As PictureBox = CType(sender, PictureBox)
        MNA_10_Pb_mouse_enter(myPictureBox)
    End Sub

    Private Sub pb_nodo11_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_nodo11.MouseEnter
        Dim myPictureBox As PictureBox = CType(sender, PictureBox)
        MNA_10_Pb_mouse_enter(myPictureBox)
    End Sub

    Private Sub pb_nodo12_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_nodo12.MouseEnter
        Dim myPictureBox As PictureBox = CType(sender, PictureBox)
        MNA_10_Pb_mouse_enter(myPictureBox)
    End Sub

    Private Sub pb_nodo13_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_nodo13.MouseEnter
        Dim myPictureBox As PictureBox = CType(sender, PictureBox)
        MNA_10_Pb_mouse_enter(myPictureBox)
    End Sub

    Private Sub pb_nodo14_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_nodo14.MouseEnter
        Dim myPictureBox As PictureBox = CType(sender, PictureBox)
        MNA_10_Pb_mouse_enter(myPictureBox)
    End Sub

    Private Sub pb_nodo15_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_nodo15.MouseEnter
        Dim myPictureBox As PictureBox = CType(sender, PictureBox)
        MNA_10_Pb_mouse_enter(myPictureBox)
    End Sub

    Private Sub pb_nodo16_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_nodo16.MouseEnter
        Dim myPictureBox As PictureBox = CType(sender, PictureBox)
        MNA_10_Pb_mouse_enter(myPictureBox)
    End Sub

    Private Sub pb_nodo17_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_nodo17.MouseEnter
        Dim myPictureBox As PictureBox = CType(sender, PictureBox)
        MNA_10_Pb_mouse_enter(myPictureBox)
    End Sub

    Private Sub pb_nodo18_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_nodo18.MouseEnter
        Dim myPictureBox As PictureBox = CType(sender, PictureBox)
        MNA_10_Pb_mouse_enter(myPictureBox)
    End Sub

    Private Sub pb_nodo101_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_nodo101.MouseEnter
        Dim myPictureBox As PictureBox = CType(sender, PictureBox)
        MNA_10_Pb_mouse_enter(myPictureBox)
    End Sub

    ''' <summary>
    ''' Each button passes a fixed node number: 1 to 18, or 101. The number must match a branch in
    ''' `MNA_10_lancia_nodi`, or only the error message appears.
    ''' </summary>
    Private Sub bt_nodo1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_nodo1.Click
        MNA_10_lancia_nodi(1)
    End Sub

    Private Sub bt_nodo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_nodo2.Click
        MNA_10_lancia_nodi(2)
    End Sub

    Private Sub bt_nodo3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_nodo3.Click
        MNA_10_lancia_nodi(3)
    End Sub

    Private Sub bt_nodo4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_nodo4.Click
        MNA_10_lancia_nodi(4)
    End Sub

    Private Sub bt_nodo5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_nodo5.Click
        MNA_10_lancia_nodi(5)
    End Sub

    Private Sub bt_nodo6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_nodo6.Click
        MNA_10_lancia_nodi(6)
    End Sub

    Private Sub bt_nodo7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_nodo7.Click
        MNA_10_lancia_nodi(7)
    End Sub

    Private Sub bt_nodo8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_nodo8.Click
        MNA_10_lancia_nodi(8)
    End Sub

    Private Sub bt_nodo9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_nodo9.Click
        MNA_10_lancia_nodi(9)
    End Sub

    Private Sub bt_nodo10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_nodo10.Click
        MNA_10_lancia_nodi(10)
    End Sub

    Private Sub bt_nodo11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_nodo11.Click
        MNA_10_lancia_nodi(11)
    End Sub

    Private Sub bt_nodo12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_nodo12.Click
        MNA_10_lancia_nodi(12)
    End Sub

    Private Sub bt_nodo13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_nodo13.Click
        MNA_10_lancia_nodi(13)
    End Sub

    Private Sub bt_nodo14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_nodo14.Click
        MNA_10_lancia_nodi(14)
    End Sub

    Private Sub bt_nodo15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_nodo15.Click
        MNA_10_lancia_nodi(15)
    End Sub

    Private Sub bt_nodo16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_nodo16.Click
        MNA_10_lancia_nodi(16)
    End Sub

    Private Sub bt_nodo17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_nodo17.Click
        MNA_10_lancia_nodi(17)
    End Sub

    Private Sub bt_nodo18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_nodo18.Click
        MNA_10_lancia_nodi(18)
    End Sub

    Private Sub bt_nodo101_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_nodo101.Click
        MNA_10_lancia_nodi(101)
    End Sub

    ''' <summary>
    ''' Builds one launch string from `idt_tempo_(15, 0)` and `tipo` 0 through
    ''' `vg4_StringaLancioModuli_`, then starts the executable chosen by node number with that
    ''' string as its arguments. `Process.Start` does not wait for the child, so the menu stays
    ''' usable and several node programs can run at once.
    ''' </summary>
    Private Sub MNA_10_lancia_nodi(ByVal num_nodo As Integer)
        Dim infopass, stringa As String
        Dim tipo As Integer

        infopass = idt_tempo_(15, 0)
        tipo = 0 'appalto
        stringa = vg4_StringaLancioModuli_(infopass, "menunodi", tipo)

        ' The executable name is "nd" plus the node number, in the program folder. For example,
        ' `num_nodo` 7 starts `dirpro & "\nd7.exe"`.
        If num_nodo = 1 Then
            System.Diagnostics.Process.Start(ge2_dir.dirpro & "\nd1.exe", stringa)
        ElseIf num_nodo = 2 Then
            System.Diagnostics.Process.Start(ge2_dir.dirpro & "\nd2.exe", stringa)
        ElseIf num_nodo = 3 Then
            System.Diagnostics.Process.Start(ge2_dir.dirpro & "\nd3.exe", stringa)
        ElseIf num_nodo = 4 Then
            System.Diagnostics.Process.Start(ge2_dir.dirpro & "\nd4.exe", stringa)
        ElseIf num_nodo = 5 Then
            System.Diagnostics.Process.Start(ge2_dir.dirpro & "\nd5.exe", stringa)
        ElseIf num_nodo = 6 Then
            System.Diagnostics.Process.Start(ge2_dir.dirpro & "\nd6.exe", stringa)
        ElseIf num_nodo = 7 Then
            System.Diagnostics.Process.Start(ge2_dir.dirpro & "\nd7.exe", stringa)
        ElseIf num_nodo = 8 Then
            System.Diagnostics.Process.Start(ge2_dir.dirpro & "\nd8.exe", stringa)
        ElseIf num_nodo = 9 Then
            System.Diagnostics.Process.Start(ge2_dir.dirpro & "\nd9.exe", stringa)
        ElseIf num_nodo = 10 Then
            System.Diagnostics.Process.Start(ge2_dir.dirpro & "\nd10.exe", stringa)
        ElseIf num_nodo = 11 Then
            System.Diagnostics.Process.Start(ge2_dir.dirpro & "\nd11.exe", stringa)
        ElseIf num_nodo = 12 Then
            System.Diagnostics.Process.Start(ge2_dir.dirpro & "\nd12.exe", stringa)
        ElseIf num_nodo = 13 Then
            System.Diagnostics.Process.Start(ge2_dir.dirpro & "\nd13.exe", stringa)
        ElseIf num_nodo = 14 Then
            System.Diagnostics.Process.Start(ge2_dir.dirpro & "\nd14.exe", stringa)
        ElseIf num_nodo = 15 Then
            System.Diagnostics.Process.Start(ge2_dir.dirpro & "\nd15.exe", stringa)
        ElseIf num_nodo = 16 Then
            System.Diagnostics.Process.Start(ge2_dir.dirpro & "\nd16.exe", stringa)
        ElseIf num_nodo = 17 Then
            System.Diagnostics.Process.Start(ge2_dir.dirpro & "\nd17.exe", stringa)
        ElseIf num_nodo = 18 Then
            System.Diagnostics.Process.Start(ge2_dir.dirpro & "\nd18.exe", stringa)
        ElseIf num_nodo = 101 Then
            ' Node 101 breaks the pattern: its executable is `na101.exe`, not `nd101.exe`. It is
            ' joined with `Path.DirectorySeparatorChar`, which on Windows is the same backslash
            ' the other branches write literally.
            System.Diagnostics.Process.Start(ge2_dir.dirpro & System.IO.Path.DirectorySeparatorChar & "na101.exe", stringa)
        Else
            MsgBox("Errore interno.")
            Return
        End If
    End Sub

    ''' <summary>
    ''' Lists the files in the working folder whose extension belongs to the hovered node's picture.
    ''' `GetFiles` reads only the top level of `dirlav`, not subfolders, and it re-reads the folder
    ''' on every mouse enter, so files created by a node program since the last hover show up.
    ''' </summary>
    Public Sub MNA_10_Pb_mouse_enter(ByVal pb As PictureBox)
        Dim di As New System.IO.DirectoryInfo(ge2_dir.dirlav)
        Dim myfile As System.IO.FileInfo
        Dim files As System.IO.FileInfo() = di.GetFiles()
        Dim estensione As String = ""
        Dim nodo As Integer = 0

        ' The control name picks both the extension and the header number: `pb_nodoN` gives ".ndN"
        ' and N, and `pb_nodo101` gives ".na101" and 101. A name matching no branch leaves
        ' `estensione` empty and `nodo` 0. The header then reads "FILES NODO 0:", and only files
        ' with no extension match, because `FileInfo.Extension` is empty for them.
        If pb.Name = "pb_nodo1" Then
            estensione = ".nd1"
            nodo = 1
        ElseIf pb.Name = "pb_nodo2" Then
            estensione = ".nd2"
            nodo = 2
        ElseIf pb.Name = "pb_nodo3" Then
            estensione = ".nd3"
            nodo = 3
        ElseIf pb.Name = "pb_nodo4" Then
            estensione = ".nd4"
            nodo = 4
        ElseIf pb.Name = "pb_nodo5" Then
            estensione = ".nd5"
            nodo = 5
        ElseIf pb.Name = "pb_nodo6" Then
            estensione = ".nd6"
            nodo = 6
        ElseIf pb.Name = "pb_nodo7" Then
            estensione = ".nd7"
            nodo = 7
        ElseIf pb.Name = "pb_nodo8" Then
            estensione = ".nd8"
            nodo = 8
        ElseIf pb.Name = "pb_nodo9" Then
            estensione = ".nd9"
            nodo = 9
        ElseIf pb.Name = "pb_nodo10" Then
            estensione = ".nd10"
            nodo = 10
        ElseIf pb.Name = "pb_nodo11" Then
            estensione = ".nd11"
            nodo = 11
        ElseIf pb.Name = "pb_nodo12" Then
            estensione = ".nd12"
            nodo = 12
        ElseIf pb.Name = "pb_nodo13" Then
            estensione = ".nd13"
            nodo = 13
        ElseIf pb.Name = "pb_nodo14" Then
            estensione = ".nd14"
            nodo = 14
        ElseIf pb.Name = "pb_nodo15" Then
            estensione = ".nd15"
            nodo = 15
        ElseIf pb.Name = "pb_nodo16" Then
            estensione = ".nd16"
            nodo = 16
        ElseIf pb.Name = "pb_nodo17" Then
            estensione = ".nd17"
            nodo = 17
        ElseIf pb.Name = "pb_nodo18" Then
            estensione = ".nd18"
            nodo = 18
        ElseIf pb.Name = "pb_nodo101" Then
            estensione = ".na101"
            nodo = 101
        End If

        ' The colour is reset on each hover.
        Rtb_elencofile.ForeColor = Color.MediumBlue

        ' Assigning `Text` replaces the previous node's listing rather than appending to it. Each
        ' entry ends with `vbCr`, which the RichTextBox shows as a line break.
        Rtb_elencofile.Text = "FILES NODO " & nodo & ":" & vbCr
        For Each myfile In files
            ' The whole extension must match, not just its start. `FileInfo.Extension` of "a.nd10"
            ' is ".nd10", which is not equal to ".nd1", so node 1 never lists node 10's files.
            If myfile.Extension = estensione Then
                Rtb_elencofile.Text = Rtb_elencofile.Text & myfile.Name & vbCr
            End If
        Next

    End Sub

    ''' <summary>
    ''' Gives each of the 19 node pictures a hover description of its connection type. These
    ''' tooltips appear together with the file list that `MNA_10_Pb_mouse_enter` writes for the same
    ''' picture.
    ''' </summary>
    Public Sub MNA_10_gen_imposta_canarini()

        ToolTip1.SetToolTip(pb_nodo1, "Collegamento trave-trave con squadrette")
        ToolTip1.SetToolTip(pb_nodo2, "Collegamento trave-colonna con squadrette")
        ToolTip1.SetToolTip(pb_nodo3, "Collegamento colonna-plinto (profilo a I)")

        ToolTip1.SetToolTip(pb_nodo4, "Nodo di continuità trave-trave con coprigiunti")

        ToolTip1.SetToolTip(pb_nodo5, "Nodo di travatura reticolare saldato")
        ToolTip1.SetToolTip(pb_nodo6, "Nodo di travatura reticolare bullonato")
        ToolTip1.SetToolTip(pb_nodo7, "Collegamento trave-trave con piastre")

        ToolTip1.SetToolTip(pb_nodo8, "Verifica di una piastra bullonata")

        ToolTip1.SetToolTip(pb_nodo9, "Nodo di colmo trave-trave")
        ToolTip1.SetToolTip(pb_nodo10, "Nodo trave-colonna su flangia colonna")

        ToolTip1.SetToolTip(pb_nodo11, "Nodo trave-colonna su anima colonna")

        ToolTip1.SetToolTip(pb_nodo12, "Collegamento trave passante su colonna")
        ToolTip1.SetToolTip(pb_nodo13, "Collegamento tubolare-plinto (piastra circolare piena)")
        ToolTip1.SetToolTip(pb_nodo14, "Collegamento tubolare-plinto (piastra quadrata forata)")

        ToolTip1.SetToolTip(pb_nodo15, "Collegamento tubo circolare con piastra a 4 ali")

        ToolTip1.SetToolTip(pb_nodo16, "Collegamento colonna-plinto (profilo scatolare)")
        ToolTip1.SetToolTip(pb_nodo17, "Nodo di attacco di un tirante")
        ToolTip1.SetToolTip(pb_nodo18, "Collegamento colonna-capriata bullonato")
        ToolTip1.SetToolTip(pb_nodo101, "Collegamento trave su trave con fazzoletti")

    End Sub

End Class
