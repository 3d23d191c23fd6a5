Namespace p_gest.gest
    ''' <summary>
    ''' Title, file prefix and folders of the running program. The program gives its title with
    ''' ge3_DefinisciGenerali and its command line ("|diroot=...|lavoro=...|IDC=...|IDM=...|") with
    ''' ge3_DefinisciCartelleDefault; everything else reads them from here.
    ''' </summary>
    Public Module Gestionale

        ''' <summary>
        ''' The folders: diroot is the root of the data (command line "diroot", else the program's
        ''' folder), with the jobs (Lavori), the settings (Impostazioni, prinera.ini), the custom
        ''' archives (Custom) and the temporary files (Temp) under it; dirlav is the folder of the
        ''' job lavoro; dirpro holds the programs, with the manuals and the help beside them.
        ''' </summary>
        Public Class ge1_cartelle
            Public lavoro As String = ""
            Public diroot As String = ""
            Public dirlav As String = ""
            Public dirpro As String = ""
            Public dirTem As String = ""
            Public dirCus As String = ""
            Public dirimp As String = ""
            Public dirMan As String = ""
            Public dirHel As String = ""

            ''' <summary>
            ''' The folder that holds the jobs, one folder each.
            ''' </summary>
            Public Function dirlavori_() As String
                Return diroot & "\Lavori"
            End Function
        End Class

        Public ge2_dir As New ge1_cartelle
        Public ge2_TITOLOPROG As String = ""
        ''' <summary>
        ''' The program's code, used as the first part of its own file names.
        ''' </summary>
        Public ge2_INIFILE As String = ""
        Public ge2_RELEASE As String = ""
        ''' <summary>
        ''' Key id and module ids handed on by the program that started this one (IDC, IDM).
        ''' </summary>
        Public ge5_idce As String = ""
        Public ge5_idmi As String = ""

        Public Function ge3_DefinisciGenerali(ByVal titolo As String, ByVal sigla As String, ByVal release As String) As Integer
            ge2_TITOLOPROG = titolo
            ge2_INIFILE = sigla
            ge2_RELEASE = release
            Return 1
        End Function

        ''' <summary>
        ''' Sets the folders from the command line and reads the key data of it. ritorno is 0 when
        ''' the folders can't be made or the job named on the command line does not exist.
        ''' </summary>
        Public Sub ge3_DefinisciCartelleDefault(ByVal rigacomando As String, Optional ByRef ritorno As Integer = 1)
            Dim dato As String = ""
            ritorno = 1
            ge4_DatiDaRigaComando(rigacomando)
            With ge2_dir
                .dirpro = Application.StartupPath
                .diroot = .dirpro
                If VarBan.VarieBanali.estraistringadatesto_(rigacomando, "diroot", dato, "=", "|") = 1 AndAlso Trim(dato) <> "" Then .diroot = Trim(dato)
                .lavoro = ""
                If VarBan.VarieBanali.estraistringadatesto_(rigacomando, "lavoro", dato, "=", "|") = 1 Then .lavoro = Trim(dato)
                .dirTem = .diroot & "\Temp"
                .dirCus = .diroot & "\Custom"
                .dirimp = .diroot & "\Impostazioni"
                .dirMan = .dirpro & "\Manuali"
                .dirHel = .dirpro & "\Help"
                .dirlav = .dirlavori_() & If(.lavoro = "", "", "\" & .lavoro)
                Try
                    For Each cartella As String In New String() {.diroot, .dirlavori_(), .dirTem, .dirCus, .dirimp}
                        If Not System.IO.Directory.Exists(cartella) Then System.IO.Directory.CreateDirectory(cartella)
                    Next
                Catch ex As Exception
                    ritorno = 0
                    Exit Sub
                End Try
                If Not System.IO.Directory.Exists(.dirlav) Then ritorno = 0
            End With
        End Sub

        Public Sub ge4_DatiDaRigaComando(ByVal rigacomando As String)
            ge5_idce = VarBan.VarieBanali.estraistringadiretto_(rigacomando, "IDC", "")
            ge5_idmi = VarBan.VarieBanali.estraistringadiretto_(rigacomando, "IDM", "")
        End Sub

        ''' <summary>
        ''' The window title: program, release and job (the whole folder with completo), then
        ''' testo.
        ''' </summary>
        Public Function ge3_intestazioneprogramma_(ByVal cartella As String, Optional ByVal testo As String = "", _
                                                   Optional ByVal completo As Boolean = False) As String
            Dim ris As String = ge2_TITOLOPROG
            If ge2_RELEASE <> "" Then ris &= " " & ge2_RELEASE
            If completo Then
                ris &= " - [" & cartella & "]"
            Else
                ris &= " - [" & VarBan.VarieBanali.nomefilesenzapath_(cartella) & "]"
            End If
            If testo <> "" Then ris &= " - " & testo
            Return ris
        End Function

    End Module
End Namespace
