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

End Module
