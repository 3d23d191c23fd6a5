''' <summary>
''' Modo in cui gli elementi trovati da una ricerca si combinano con la selezione (o con i nodi
''' attivi) già presente. I nomi dopo il primo di ogni valore sono sinonimi usati dai chiamanti.
''' </summary>
Public Enum MCSelezione
  ''' <summary>Gli elementi trovati sostituiscono la selezione.</summary>
  UnoSolo = 0
  ''' <summary>Gli elementi trovati si aggiungono alla selezione.</summary>
  Unione = 1
  ''' <summary>Restano selezionati gli elementi già selezionati e trovati.</summary>
  Intersezione = 2
  ''' <summary>Gli elementi trovati escono dalla selezione.</summary>
  Esclusione = 3
  enclosed = Unione
  UNode = Unione
  intersection = Intersezione
  exclude = Esclusione
End Enum
