''' <summary>
''' Definizioni comuni della cornice dei programmi (EstDatiProgramma).
''' </summary>
Public Module Est

    ''' <summary>
    ''' Protezione con cui il programma si avvia: EstDatiProgramma.AvvioProgramma la applica con
    ''' l'esito della verifica della chiave sulla riga di comando
    ''' (MideVan03.Chiave.VerificaProtezione).
    ''' </summary>
    Public Enum LivelloProtezione
        ''' <summary>Nessuna protezione: il programma parte completo anche senza chiave.</summary>
        Nessuna = 0
        ''' <summary>Programma libero: parte completo anche senza chiave.</summary>
        Libero = 1
        ''' <summary>Senza una chiave valida il programma parte in versione dimostrativa.</summary>
        Demo = 2
        ''' <summary>Senza una chiave valida il programma non parte.</summary>
        Standard = 3
        ''' <summary>Riservato ai clienti: senza una chiave valida il programma non parte.</summary>
        Cliente = 4
        ''' <summary>Protezione di base: senza una chiave valida il programma non parte.</summary>
        b = 5
    End Enum

    ''' <summary>
    ''' Tipi dei file di dati riconosciuti dal nome del programma che li ha salvati (attributo
    ''' nome_programma dell'elemento radice MideVanDati).
    ''' </summary>
    Public Enum TipoFileSalvataggio
        NonRiconosciuto = 0
        ''' <summary>Fondazione superficiale di IS IperFond ("IS_IperFond").</summary>
        ISIperFond = 1
        ''' <summary>Cedimenti di IS CedoGran ("IS_CedoGran").</summary>
        ISCedoGran = 2
    End Enum

    ''' <summary>
    ''' Tipo del file di dati nf; NonRiconosciuto per un file che non si legge o che non è un file
    ''' di dati di un programma noto.
    ''' </summary>
    Public Function FSlDeterminaTipoFile(ByVal nf As String) As TipoFileSalvataggio
        Try
            Dim imp As New Xml.XmlReaderSettings
            imp.IgnoreComments = True
            imp.IgnoreWhitespace = True
            Using rdr As Xml.XmlReader = Xml.XmlReader.Create(nf, imp)
                rdr.MoveToContent()
                If rdr.LocalName <> "MideVanDati" OrElse rdr.NamespaceURI <> App.XmlNsURIOmnia Then Return TipoFileSalvataggio.NonRiconosciuto
                Select Case rdr.GetAttribute("nome_programma", App.XmlNsURIOmnia)
                    Case "IS_IperFond" : Return TipoFileSalvataggio.ISIperFond
                    Case "IS_CedoGran" : Return TipoFileSalvataggio.ISCedoGran
                End Select
            End Using
        Catch ex As Exception
        End Try
        Return TipoFileSalvataggio.NonRiconosciuto
    End Function

    ''' <summary>Nome del tipo di file, per gli elenchi.</summary>
    Public Function FSlNomeTipoFile(ByVal tf As TipoFileSalvataggio) As String
        Select Case tf
            Case TipoFileSalvataggio.ISIperFond : Return "IS IperFond"
            Case TipoFileSalvataggio.ISCedoGran : Return "IS CedoGran"
            Case Else : Return "File non riconosciuto"
        End Select
    End Function

End Module
