Namespace Global.IS_MideVanBase

    ''' <summary>
    ''' Scrittore di relazioni a flusso: il programma apre la relazione, poi apre e chiude
    ''' paragrafi, titoli, tabelle (righe e celle) ed elenchi puntati e vi inserisce testi e
    ''' immagini nell'ordine in cui devono comparire; infine chiude la relazione.
    ''' </summary>
    Public Interface IScrittore

        ''' <summary>Allineamento di paragrafi, tabelle e celle.</summary>
        Enum Allineamento
            Centrato
            Giustificato
        End Enum

        ''' <summary>Livello di un titolo.</summary>
        Enum LivelloTitolo
            Livello1 = 1
            Livello2 = 2
            Livello3 = 3
        End Enum

        ''' <summary>Stile del carattere di un testo.</summary>
        Enum StileTesto
            Normale = 0
            Grassetto = 1
        End Enum

        ''' <summary>
        ''' Aspetto di un testo: colore (Color.Empty: quello del contesto), stile e nome del
        ''' carattere (vuoto: quello del contesto; "Symbol" scrive le lettere greche).
        ''' </summary>
        Class TipoTesto
            Public Property Colore As Color = Color.Empty
            Public Property Stile As StileTesto = StileTesto.Normale
            Public Property NomeFont As String = String.Empty

            ''' <summary>Torna all'aspetto del contesto.</summary>
            Public Sub Resetta()
                Colore = Color.Empty
                Stile = StileTesto.Normale
                NomeFont = String.Empty
            End Sub
        End Class

        ''' <summary>Apre la relazione con il titolo del documento.</summary>
        Sub RelazioneApri(ByVal titolo As String)
        ''' <summary>Chiude la relazione e il file.</summary>
        Sub RelazioneChiudi()
        ''' <summary>
        ''' Percorso del file della relazione, senza estensione se estensione è falso (per
        ''' dare nome ai file delle immagini accanto alla relazione).
        ''' </summary>
        Function NomeFile(Optional ByVal estensione As Boolean = False) As String

        Sub ParagrafoApri(Optional ByVal al As Allineamento = Allineamento.Giustificato)
        Sub ParagrafoChiudi()
        Sub TitoloApri(ByVal liv As LivelloTitolo)
        Sub TitoloChiudi()
        Sub InserisciTesto(ByVal testo As String, Optional ByVal tipo As TipoTesto = Nothing)
        ''' <summary>Inserisce un testo con il carattere dato.</summary>
        Sub InserisciTesto(ByVal testo As String, ByVal nomefont As String)
        Sub InserisciImmagine(ByVal nomefile As String)

        ''' <summary>Apre una tabella con il bordo (in pixel) e la larghezza (in % della pagina) dati.</summary>
        Sub TabellaApri(ByVal bordo As Integer, ByVal larghezza As Integer, ByVal al As Allineamento)
        Sub TabellaChiudi()
        Sub TabellaApriRiga()
        Sub TabellaChiudiRiga()
        Sub TabellaApriCella(Optional ByVal al As Allineamento = Allineamento.Centrato)
        ''' <summary>Apre una cella che occupa il numero di colonne dato.</summary>
        Sub TabellaApriCella(ByVal colonne As Integer, ByVal al As Allineamento)
        Sub TabellaChiudiCella()

        Sub ElencoPuntatoApri()
        Sub ElencoPuntatoChiudi()
        Sub ElencoPuntatoApriElemento()
        Sub ElencoPuntatoChiudiElemento()

    End Interface

End Namespace
