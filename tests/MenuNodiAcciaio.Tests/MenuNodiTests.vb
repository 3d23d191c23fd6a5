Imports MenuNodiAcciaio
Imports Xunit
Imports gest = p_gest.gest

''' <summary>
''' The joint menu as its Load leaves it behind the launch-code check: the folders of a data root
''' that the test writes and the key data of the menu's own command line.
''' </summary>
Public Class MenuNodiTests
    Implements IDisposable

    ''' <summary>
    ''' The root is a per-test temp folder with a GUID name. The job folder "capannone" is created
    ''' under Lavori.
    ''' </summary>
    Private ReadOnly m_root As String = IO.Path.Combine(IO.Path.GetTempPath(), "menunodi_" & Guid.NewGuid.ToString("N"))

    Public Sub New()
        IO.Directory.CreateDirectory(IO.Path.Combine(m_root, "Lavori", "capannone"))
        gest.Gestionale.ge3_DefinisciGenerali("NODI ACCIAIO", "MNA", "15")
        ' The IDC and IDM values set here from the menu's command line reappear in the launch line
        ' that the node button builds.
        gest.Gestionale.ge4_DatiDaRigaComando("|IDC=000000000001|IDM=_16_101_|")
        gest.Gestionale.ge2_dir.diroot = m_root
        gest.Gestionale.ge2_dir.lavoro = "capannone"
        gest.Gestionale.ge2_dir.dirlav = IO.Path.Combine(m_root, "Lavori", "capannone")
        gest.Gestionale.ge2_dir.dirpro = IO.Path.Combine(m_root, "programmi")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        IO.Directory.Delete(m_root, True)
    End Sub

    <Fact>
    Public Sub CodiceDiLancioMancanteOScaduto_Rifiutato()
        ' Both strings give 0 from the check. The first has no IDT key, and the second has
        ' IDT=000000.
        Assert.Equal(0, p_gest.codTempo.idt_controllo_(15, 16, "|IDC=000000000001|IDM=_16_|RCO=15|"))
        Assert.Equal(0, p_gest.codTempo.idt_controllo_(15, 16, "|IDC=000000000001|IDM=_16_|RCO=15|IDT=000000|"))
    End Sub

    <Fact>
    Public Sub PulsanteNodo101_LanciaNa101ConIlCodiceNelLavoro()
        ' na101.exe stands in as a script that writes the command line it receives
        IO.Directory.CreateDirectory(gest.Gestionale.ge2_dir.dirpro)
        Dim exe As String = IO.Path.Combine(gest.Gestionale.ge2_dir.dirpro, "na101.exe")
        Dim uscita As String = IO.Path.Combine(m_root, "lancio.txt")
        ' The fake na101.exe is a shell script that writes all its arguments to lancio.txt. chmod
        ' +x makes it runnable, so the test needs a Unix shell.
        IO.File.WriteAllText(exe, "#!/bin/sh" & vbLf & "printf '%s' ""$*"" > '" & uscita & "'" & vbLf)
        Process.Start("chmod", "+x """ & exe & """").WaitForExit()

        ' Time codes are taken before and after the click. The IDT in the launch line must equal
        ' one of them, which covers the code changing during the click.
        Dim prima As String = p_gest.codTempo.idt_tempo_(15, 0)
        Using f As New MNA_00_principale
            f.GetType().GetMethod("bt_nodo101_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, New Object() {f, EventArgs.Empty})
        End Using
        Dim dopo As String = p_gest.codTempo.idt_tempo_(15, 0)
        ' The launched process runs on its own, so the test polls up to 100 × 50 ms until
        ' lancio.txt exists and is not empty.
        For i As Integer = 1 To 100
            If IO.File.Exists(uscita) AndAlso New IO.FileInfo(uscita).Length > 0 Then Exit For
            Threading.Thread.Sleep(50)
        Next

        Dim riga As String = IO.File.ReadAllText(uscita)
        ' The line carries the keys in this order: folders, IDC, RCO, IDM, then IDT, ending with
        ' dachi.
        Assert.StartsWith("|diroot=" & m_root & "|lavoro=capannone|IDC=000000000001|RCO=15|IDM=_16_101_|IDT=", riga)
        Assert.EndsWith("|dachi=menunodi|", riga)
        Assert.Contains(VarBan.VarieBanali.estraistringadiretto_(riga, "IDT"), {prima, dopo})

        ' na101 prepares its folders from that line and finds the job's model, as its Load does.
        Dim r As Integer
        IO.File.WriteAllText(IO.Path.Combine(m_root, "Lavori", "capannone", "struttur.str"), "")
        ' The received line is given back to DefinisciCartelleDefault as na101 would receive it.
        ' The resulting dirlav must contain the struttur.str written just above.
        gest.Gestionale.ge3_DefinisciCartelleDefault(riga, r)
        Assert.Equal(1, r)
        Assert.True(IO.File.Exists(gest.Gestionale.ge2_dir.dirlav & "\struttur.str"))
    End Sub

    <Fact>
    Public Sub PassaggioSulNodo_ElencaISuoiFile()
        ' The four files have different extensions, so each node's list can be checked for what it
        ' leaves out.
        For Each nome As String In {"telaio.nd1", "colmo.nd10", "trave.na101", "note.txt"}
            IO.File.WriteAllText(IO.Path.Combine(gest.Gestionale.ge2_dir.dirlav, nome), "")
        Next
        Using f As New MNA_00_principale
            f.MNA_10_Pb_mouse_enter(f.pb_nodo1)
            ' Only telaio.nd1 is listed for node 1 and colmo.nd10 is not, so the extension is
            ' matched whole. LF is replaced with CR so the comparison does not depend on the rich
            ' text box's line breaks.
            Assert.Equal("FILES NODO 1:" & vbCr & "telaio.nd1" & vbCr, f.Rtb_elencofile.Text.Replace(vbLf, vbCr))
            f.MNA_10_Pb_mouse_enter(f.pb_nodo101)
            Assert.Contains("trave.na101", f.Rtb_elencofile.Text)
            Assert.DoesNotContain("telaio", f.Rtb_elencofile.Text)
        End Using
    End Sub

End Class
