Imports System.IO

''' <summary>
''' Dati dell'utente della licenza, usati per le richieste di assistenza.
''' </summary>
Public Class DatiUtente
    Public NomeUtente As String = String.Empty
    Public EMailUtente As String = String.Empty
    Public IdChiave As String = String.Empty
    ''' <summary>Server SMTP da cui partono i messaggi dell'utente.</summary>
    Public SmtpServer As String = String.Empty
End Class

''' <summary>
''' Servizi della cornice dei programmi che riguardano l'utente.
''' </summary>
Public Module EstPrinera

    ''' <summary>Nome del file dei dati dell'utente nella cartella delle impostazioni.</summary>
    Public Const FILE_DATI_UTENTE As String = "datiutente.txt"

    ''' <summary>
    ''' Legge i dati dell'utente dal file datiutente.txt della cartella delle impostazioni
    ''' (dirimp): un record per riga, "NomeUtente = ...", "EMailUtente = ...", "IdChiave = ...",
    ''' "SmtpServer = ...". Falso, con un messaggio all'ascoltatore, se il file manca o non si legge.
    ''' </summary>
    Public Function LeggiDatiUtente(ByVal dut As DatiUtente, ByVal dirimp As String, ByVal titprg As String, ByVal ascoltatore As IMsgAscoltatore) As Boolean
        Dim nf As String = Path.Combine(dirimp, FILE_DATI_UTENTE)
        Dim righe() As String
        Try
            righe = File.ReadAllLines(nf)
        Catch ex As Exception
            If ascoltatore IsNot Nothing Then ascoltatore.Messaggio("Impossibile leggere i dati dell'utente (" & nf & "): " & ex.Message, titprg, Msg.TipoMessaggio.Errore)
            Return False
        End Try
        Dim v As String = String.Empty
        Dim ind() As Integer = New Integer() {}
        For Each r As String In righe
            If MideVan03.FunzioniBanali.RecordFileDati(r, "NomeUtente", v, ind) Then
                dut.NomeUtente = v.Trim
            ElseIf MideVan03.FunzioniBanali.RecordFileDati(r, "EMailUtente", v, ind) Then
                dut.EMailUtente = v.Trim
            ElseIf MideVan03.FunzioniBanali.RecordFileDati(r, "IdChiave", v, ind) Then
                dut.IdChiave = v.Trim
            ElseIf MideVan03.FunzioniBanali.RecordFileDati(r, "SmtpServer", v, ind) Then
                dut.SmtpServer = v.Trim
            End If
        Next
        Return True
    End Function

End Module
