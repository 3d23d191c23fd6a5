''' <summary>
''' Reads the load cases of the analysis from the working folder (file casi.str): a first line with
''' the number of cases and the NTC approach (1 or 2, 0 when not given), then three lines a case:
''' its name (a number) and its number of sextets, its description, its extra information as
''' "|TIPOVER=SLU|contenuto=(G1)(Q1)|".
''' </summary>
Public Class LegCas
    Private TITOLOMSG As String = "LEGGI CASI"

    Public nrocas_cas As Integer
    Public approccio_cas As Integer
    Public nomcas_cas() As Integer
    Public nroses_cas() As Integer
    Public descas_cas() As String
    Public infagg_cas() As String

    Public Sub New()
        ReDim nomcas_cas(-1)
        ReDim nroses_cas(-1)
        ReDim descas_cas(-1)
        ReDim infagg_cas(-1)
    End Sub

    ''' <summary>
    ''' On return, ritorno is 1 on success and 0 on failure; nomfil = "" reads casi.str.
    ''' </summary>
    Public Sub legcas(ByVal dirlav As String, Optional ByVal nomfil As String = "", Optional ByRef ritorno As Integer = 1, _
                      Optional ByVal visualizzaerrore As Integer = 1)
        Dim riga As String
        Dim i As Integer
        ritorno = 1
        If nomfil = "" Then nomfil = "casi.str"
        Try
            Using fileCas As New System.IO.StreamReader(dirlav & "\" & nomfil)
                riga = fileCas.ReadLine()
                nrocas_cas = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                approccio_cas = CInt(Val(VarBan.VarieBanali.Valore_(riga, " ")))
                ReDim nomcas_cas(nrocas_cas - 1)
                ReDim nroses_cas(nrocas_cas - 1)
                ReDim descas_cas(nrocas_cas - 1)
                ReDim infagg_cas(nrocas_cas - 1)
                For i = 0 To nrocas_cas - 1
                    riga = fileCas.ReadLine()
                    nomcas_cas(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    nroses_cas(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    descas_cas(i) = Trim(fileCas.ReadLine())
                    infagg_cas(i) = Trim(fileCas.ReadLine())
                Next i
            End Using
        Catch ex As Exception
            If visualizzaerrore = 1 Then MsgBox("Errore in lettura del file " & nomfil.ToUpper & vbCr & "Try: " & ex.Message, MsgBoxStyle.Exclamation, TITOLOMSG)
            nrocas_cas = 0
            ritorno = 0
        End Try
    End Sub

    ''' <summary>
    ''' 1 when the case is an ultimate limit state (TIPOVER=SLU, SLU_GER, ...) that holds a seismic
    ''' action, (SISMAXP), (SISMAYP) and the like, in its contents.
    ''' </summary>
    Public Function casoSluSismico_(ByVal puncas As Integer) As Integer
        If Not LCase(VarBan.VarieBanali.estraistringadiretto_(infagg_cas(puncas), "TIPOVER", "", 0, 0)).StartsWith("slu") Then Return 0
        If InStr(UCase(VarBan.VarieBanali.estraistringadiretto_(infagg_cas(puncas), "contenuto", "", 0, 0)), "(SISMA") > 0 Then Return 1
        Return 0
    End Function

End Class
