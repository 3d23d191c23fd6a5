Option Strict On
Option Explicit On
Imports System.Xml

''<title>Classe astratta [MOD] per il calcolo della portata di pali</title>
''<description>Classe astratta [MOD] per il calcolo della portata di pali
''</description>
<Serializable()> _
Public MustInherit Class GeoPaloMetQb
Implements ICloneable, IErrAutoDiagnosi, IXmlConvertibile
''<summary>Costruttore senza parametri</summary>
Public Sub New()
  MyBase.New()
End Sub
''<summary>Costruttore di copia</summary>
''<param name="m">l'oggetto da copiare</param>
Public Sub New(ByVal m As GeoPaloMetQb)
  ' The class holds no fields, so nothing is copied from m.
  MyBase.New()
End Sub
''<summary>Calcola la portata laterale media in fase di Qb, ad una data quota, [AD]</summary>
''<param name="dp">i dati del palo</param>
''<param name="ida">l'indice della coppia di relazioni</param>
''<param name="fsic">i coefficienti di sicurezza</param>
''<param name="orel">le opzioni per l'output</param>
''<param name="eer">l'ascoltatore degli errori</param>
''<returns>un valore <c>True</c> se l'esito è positivo</returns>
''<remarks>Il palo non è, eventualmente, immorsato nella punta, e si calcola la portata laterale media a quota {base} o {punta}.
''Bisogna gestire le eccezioni perché possono verificarsi condizioni errate con conseguenti brutte uscite.</remarks>
Protected MustOverride Function CalcolaPl(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
''<summary>Calcola la portata verticale di base [AD]</summary>
''<param name="dp">i dati del palo</param>
''<param name="fsic">i coefficienti di sicurezza</param>
''<param name="orel">le opzioni per l'output</param>
''<param name="eer">l'ascoltatore degli errori</param>
''<returns>un valore <c>True</c> se l'esito è positivo</returns>
Public MustOverride Function CalcolaQb(ByVal dp As GeoDatiPalo, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
''<summary>Calcola la portata laterale media per un allargamento anulare in fase Qaac, ad una data quota, [AD]</summary>
''<param name="dp">i dati del palo</param>
''<param name="ida">l'indice della coppia di relazioni</param>
''<param name="iaac">l'indice dell'allargamento anulare</param>
''<param name="fsic">i coefficienti di sicurezza</param>
''<param name="orel">le opzioni per l'output</param>
''<param name="eer">l'ascoltatore degli errori</param>
''<returns>un valore <c>True</c> se l'esito è positivo</returns>
''<remarks>Il palo non è, eventualmente, immorsato nella punta, e non vi sono allargamenti anulari 
''e si calcola la portata laterale media a quota {base} o {punta}.
''Bisogna gestire le eccezioni perché possono verificarsi condizioni errate con conseguenti brutte uscite.</remarks>
Protected MustOverride Function CalcolaPlaac(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal iaac As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
''<summary>Calcola la portata di un allargamento anulare in compressione [AD]</summary>
''<param name="dp">i dati del palo</param>
''<param name="iaac">l'indice dell'allargamento anulare</param>
''<param name="fsic">i coefficienti di sicurezza</param>
''<param name="orel">le opzioni per l'output</param>
''<param name="eer">l'ascoltatore degli errori</param>
''<returns>un valore <c>True</c> se l'esito è positivo</returns>
Public MustOverride Function CalcolaQaac(ByVal dp As GeoDatiPalo, ByVal iaac As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
''<summary>Imposta la nomeclatura dei parametri [AD]</summary>
''<param name="dp">i dati del palo</param>
''<param name="ist">la fase di calcolo {Geo.MCalStadio}</param>
''<param name="liv">il livello delle opzioni di calcolo (<see cref="Util.Scala5Valori"/>)</param>
Public MustOverride Overloads Sub Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal liv As Util.Scala5Valori)
''<summary>Restituisce il nome del metodo di calcolo [AD]</summary>
''<param name="ns"><c>True</c> se nome breve</param>
''<returns>il nome</returns>
Public MustOverride Overloads Function Nome(ByVal ns As Boolean) As String
''<summary>Restituisce la descrizione del metodo di calcolo [AD]</summary>
''<param name="ino"><c>True</c> se solo nota informativa</param>
''<returns>la descrizione</returns>
Public MustOverride Overloads Function Descrizione(ByVal ino As Boolean) As String
''<summary>Controlla i parametri [AD]</summary>
''<param name="aee">l'oggetto che "ascolta" gli errori rilevati (<see cref="IErrAscoltatoreEsteso"/>)</param>
''<returns>il numero di errori trovati</returns>
Public MustOverride Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer Implements IErrAutoDiagnosi.Controlla
''<summary>Clona l'oggetto [AD]</summary>
''<returns>una copia dell'oggetto</returns>
''<remarks>Non clona gli eventuali parametri NP0 e NP1</remarks>
Public MustOverride Function Clone() As GeoPaloMetQb
''<summary>Calcola la portata laterale media per un palo in fase Qb, ad una data quota</summary>
''<param name="dp">i dati del palo</param>
''<param name="ida">l'indice della coppia di relazioni</param>
''<param name="fsic">i coefficienti di sicurezza</param>
''<param name="orel">le opzioni per l'output</param>
''<returns>un valore <c>True</c> se l'esito è positivo</returns>
''<remarks>Il palo non è, eventualmente, immorsato nella punta, e si calcola la portata laterale media a quota {base} o {punta}.
''Non bisogna gestire le eccezioni perché non possono verificarsi condizioni errate. Qualora si verificassero: uscita brutta :)</remarks>
Protected Function CalcolaPl(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione) As Boolean
  ' Errors sent to the listener are discarded through Err.PattumieraErroriEsteso. Only the
  ' returned boolean tells the caller about a failure.
  Return Me.CalcolaPl(dp, ida, fsic, orel, Err.PattumieraErroriEsteso)
End Function
''<summary>Calcola la portata verticale di base [AD]</summary>
''<param name="dp">i dati del palo</param>
''<param name="fsic">i coefficienti di sicurezza</param>
''<param name="orel">le opzioni per l'output</param>
''<returns>un valore <c>True</c> se l'esito è positivo</returns>
Public Function CalcolaQb(ByVal dp As GeoDatiPalo, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione) As Boolean
  ' The listener is Err.PattumieraErroriEsteso here too, so reported messages are dropped and
  ' only the boolean remains.
  Return Me.CalcolaQb(dp, fsic, orel, Err.PattumieraErroriEsteso)
End Function
''<summary>Calcola la portata laterale media per un palo in fase Qb, ad una data quota</summary>
''<param name="dp">i dati del palo</param>
''<param name="fsic">i coefficienti di sicurezza</param>
''<returns>un valore <c>True</c> se l'esito è positivo</returns>
''<remarks>Il palo non è, eventualmente, immorsato nella punta, e si calcola la portata laterale media a quota {base} o {punta}.
''Non bisogna gestire le eccezioni perché non possono verificarsi condizioni errate. Qualora si verificassero: uscita brutta :)</remarks>
Protected Function CalcolaSDMobil(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal fsic As GeoPalo.OpzCalcolo) As Boolean
  ' Messages are dropped as in the other overloads without a listener. Derived overrides of the
  ' listener version are still the ones run.
  Return Me.CalcolaSDMobil(dp, ida, fsic, Err.PattumieraErroriEsteso)
End Function
''<summary>Calcola la portata laterale media per un allargamento anulare in fase Qaac, ad una data quota, [AD]</summary>
''<param name="dp">i dati del palo</param>
''<param name="ida">l'indice della coppia di relazioni</param>
''<param name="iaac">l'indice dell'allargamento anulare</param>
''<param name="fsic">i coefficienti di sicurezza</param>
''<param name="orel">le opzioni per l'output</param>
''<returns>un valore <c>True</c> se l'esito è positivo</returns>
''<remarks>Il palo non è, eventualmente, immorsato nella punta, e non vi sono allargamenti anulari 
''e si calcola la portata laterale media a quota {base} o {punta}.
''Bisogna gestire le eccezioni perché possono verificarsi condizioni errate con conseguenti brutte uscite.</remarks>
Protected Function CalcolaPlaac(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal iaac As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione) As Boolean
  Return Me.CalcolaPlaac(dp, ida, iaac, fsic, orel, Err.PattumieraErroriEsteso)
End Function
''<summary>Calcola la portata di un allargamento anulare in compressione [AD]</summary>
''<param name="dp">i dati del palo</param>
''<param name="iaac">l'indice dell'allargamento anulare</param>
''<param name="fsic">i coefficienti di sicurezza</param>
''<param name="orel">le opzioni per l'output</param>
''<returns>un valore <c>True</c> se l'esito è positivo</returns>
Public Function CalcolaQaac(ByVal dp As GeoDatiPalo, ByVal iaac As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione) As Boolean
  Return Me.CalcolaQaac(dp, iaac, fsic, orel, Err.PattumieraErroriEsteso)
End Function
''<summary>Calcola la portata laterale media per un allargamento anulare in fase Qaac, ad una data quota</summary>
''<param name="dp">i dati del palo</param>
''<param name="ida">l'indice della coppia di relazioni</param>
''<param name="iaac">l'indice dell'allargamento anulare</param>
''<param name="fsic">i coefficienti di sicurezza</param>
''<returns>un valore <c>True</c> se l'esito è positivo</returns>
''<remarks>Il palo non è, eventualmente, immorsato nella punta, e non vi sono allargamenti anulari 
''e si calcola la portata laterale media a quota {base} o {punta}.
''Non bisogna gestire le eccezioni perché non possono verificarsi condizioni errate. Qualora si verificassero: uscita brutta :)</remarks>
Protected Function CalcolaSDaacMobil(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal iaac As Integer, ByVal fsic As GeoPalo.OpzCalcolo) As Boolean
  ' Dispatches to the overridable version, with messages dropped through
  ' Err.PattumieraErroriEsteso.
  Return Me.CalcolaSDaacMobil(dp, ida, iaac, fsic, Err.PattumieraErroriEsteso)
End Function
''<summary>Verifica se è indicato determinare le portate in una data fase</summary>
''<param name="dp">i dati del palo da calcolare</param>
''<param name="ist">la fase di calcolo</param>
''<param name="cdd">c'è un diaframma sotto al palo?</param>
''<returns>{Geo.MCalIndicazione}</returns>
Public Function Indicato(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal cdd As Boolean) As Geo.MCalIndicazione
  ' This overload passes Nothing for rl, so any override must accept a Nothing rl.
  Return Me.Indicato(dp, ist, cdd, Nothing)
End Function
''<summary>Calcola la portata laterale media per un palo in fase Qb, ad una data quota</summary>
''<param name="dp">i dati del palo</param>
''<param name="ida">l'indice della coppia di relazioni</param>
''<param name="fsic">i coefficienti di sicurezza</param>
''<param name="eer">l'ascoltatore degli errori</param>
''<returns>un valore <c>True</c> se l'esito è positivo</returns>
Protected Overridable Function CalcolaSDMobil(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal eer As IErrAscoltatoreEsteso) As Boolean
  ' The value stays 0 when there is no layer at base level, or when its type or category matches
  ' none of the cases below.
  Dim sdmob As Double
  sdmob = 0
  If dp.PaQc1 >= 0 AndAlso dp.QcStrato(dp.PaQc1) IsNot Nothing _
  Then
    Select Case dp.QcStrato(dp.PaQc1).Tipo
      Case Geo.TipoTerreno.Terreno
        Select Case dp.QcStrato(dp.PaQc1).ClasseTerreno.Categoria
          Case GeoClasseTerreno.SUCategoria.TerraAGranaGrossa
            sdmob = fsic.SDbMobilGra(dp.Palo.Tipo)
          Case GeoClasseTerreno.SUCategoria.TerraAGranaFine, GeoClasseTerreno.SUCategoria.TerraAltamenteOrganica
            sdmob = fsic.SDbMobilCoe(dp.Palo.Tipo)
        End Select
      Case Geo.TipoTerreno.Roccia
        sdmob = fsic.SDbMobilRoc(dp.Palo.Tipo)
    End Select
  End If
  ' Every individual curve gets the same mobilization value. The slot at index CuNumero is
  ' filled later, by the averaging in CalcolaQbConAreaBase2.
  For k As Integer = 0 To dp.Portate.QbDati(ida).CuNumero - 1
    dp.Portate.QbDati(ida).SDc(k) = sdmob
  Next
  Return True
End Function
''<summary>Calcola la portata laterale media per un allargamento anulare in fase Qb, ad una data quota</summary>
''<param name="dp">i dati del palo</param>
''<param name="ida">l'indice della coppia di relazioni</param>
''<param name="iaac">l'indice dell'allargamento anulare</param>
''<param name="fsic">i coefficienti di sicurezza</param>
''<param name="eer">l'ascoltatore degli errori</param>
''<returns>un valore <c>True</c> se l'esito è positivo</returns>
Protected Overridable Function CalcolaSDaacMobil(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal iaac As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal eer As IErrAscoltatoreEsteso) As Boolean
  Dim sdmob As Double
  sdmob = 0
  ' Same rule as CalcolaSDMobil, but using the layer at the widening's level, QaacQc(iaac). The
  ' result goes only into QaacDati(iaac, ida).
  If dp.QaacQc(iaac) >= 0 AndAlso dp.QcStrato(dp.QaacQc(iaac)) IsNot Nothing _
  Then
    Select Case dp.QcStrato(dp.QaacQc(iaac)).Tipo
      Case Geo.TipoTerreno.Terreno
        Select Case dp.QcStrato(dp.QaacQc(iaac)).ClasseTerreno.Categoria
          Case GeoClasseTerreno.SUCategoria.TerraAGranaGrossa
            sdmob = fsic.SDbMobilGra(dp.Palo.Tipo)
          Case GeoClasseTerreno.SUCategoria.TerraAGranaFine, GeoClasseTerreno.SUCategoria.TerraAltamenteOrganica
            sdmob = fsic.SDbMobilCoe(dp.Palo.Tipo)
        End Select
      Case Geo.TipoTerreno.Roccia
        sdmob = fsic.SDbMobilRoc(dp.Palo.Tipo)
    End Select
  End If
  For k As Integer = 0 To dp.Portate.QaacDati(iaac, ida).CuNumero - 1
    dp.Portate.QaacDati(iaac, ida).SDc(k) = sdmob
  Next
  Return True
End Function
''<summary>Verifica se è indicato determinare le portate in una data fase</summary>
''<param name="dp">i dati del palo da calcolare</param>
''<param name="ist">la fase di calcolo</param>
''<param name="cdd">c'è un diaframma sotto al palo?</param>
''<param name="rl">gestore delle relazioni di inserimento dei risultati</param>
''<returns>{Geo.MCalIndicazione}</returns>
''<remarks>Parametro <c>rl</c> non utilizzato nella classe base</remarks>
Public Overridable Function Indicato(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal cdd As Boolean, ByVal rl As IRelInsElementi) As Geo.MCalIndicazione
  ' Base default: no phase is indicated unless a derived class overrides this.
  Return Geo.MCalIndicazione.NonIndicato
End Function
''<summary>Controlla che sia possibile calcolare la portata verticale di un palo in fase Qb</summary>
''<param name="dp">i dati del palo da calcolare</param>
''<param name="ida">l'indice della coppia di relazioni</param>
''<param name="mnc">il metodo per il numero di curve: 0=unica curva; 1=valore più piccolo tra valori minimi di coesione-angolo di resistenza al taglio; 2=in base alla resistenza al taglio non drenata;  3=in base allo SPT, 4=in base al CPT, 5=in base alla compressione monoassiale</param>
''<param name="orel">le opzioni per l'output</param>
''<param name="eer">l'ascoltatore degli errori</param>
''<returns>un valore <c>True</c> se è possibile il calcolo</returns>
Protected Function ControllaDatiPerQb(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal mnc As Integer, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
  ' OrElse short-circuits, so a negative PaQc1 never reaches QcStrato as an index.
  If dp.PaQc1 < 0 OrElse dp.QcStrato(dp.PaQc1) Is Nothing _
  Then
    GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "terreno non presente alla quota di base del palo", orel, eer)
    Return False
  End If
  If dp.PaQcZInfQb0 < 0 OrElse dp.PaQcZInfQb1 < 0 _
  Then
    GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "terreno non presente nella zona di influenza della portata di base del palo", orel, eer)
    Return False
  End If
  ' Every layer across the influence zone, both ends included, must exist. A single gap fails
  ' the whole check.
  For k As Integer = dp.PaQcZInfQb0 To dp.PaQcZInfQb1
    If dp.QcStrato(k) Is Nothing _
    Then
      GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "terreno non presente nella zona di influenza della portata di base del palo", orel, eer)
      Return False
    End If
  Next
  With dp.QcStrato(dp.PaQc1)
    Dim numc As Integer
    numc = 0
    ' Any mnc outside 0 to 5 leaves numc at 0, and the test below rejects that.
    Select Case mnc
      Case 0
        numc = 1
      Case 1
        numc = Math.Min(.CoeNumero, .FiNumero)
      Case 2
        numc = .SuNumero
      Case 3
        numc = dp.ProvaSPTNumero
      Case 4
        numc = dp.ProvaCPTNumero
      Case 5
        numc = .QuNumero
    End Select
    ' The number of curves already allocated in QbDati for this relation pair must equal exactly
    ' the number the chosen method gives now.
    If numc <= 0 OrElse dp.Portate.QbDati(ida).CuNumero <> numc _
    Then
      GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "numero di curve di calcolo errato", orel, eer)
      Return False
    End If
  End With
  Return True
End Function
''<summary>Controlla che sia possibile calcolare la portata di un allargamento anulare in fase Qaac</summary>
''<param name="dp">i dati del palo da calcolare</param>
''<param name="ida">l'indice della coppia di relazioni</param>
''<param name="iaac">l'indice dell'allargamento anulare</param>
''<param name="mnc">il metodo per il numero di curve: 0=unica curva; 1=valore più piccolo tra valori minimi di coesione-angolo di resistenza al taglio; 2=in base alla resistenza al taglio non drenata;  3=in base allo SPT, 4=in base al CPT, 5=in base alla compressione monoassiale</param>
''<param name="orel">le opzioni per l'output</param>
''<param name="eer">l'ascoltatore degli errori</param>
''<returns>un valore <c>True</c> se è possibile il calcolo</returns>
Protected Function ControllaDatiPerQaac(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal iaac As Integer, ByVal mnc As Integer, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
  ' Same checks as ControllaDatiPerQb, applied to the layer and influence zone of widening iaac.
  If dp.QaacQc(iaac) < 0 OrElse dp.QcStrato(dp.QaacQc(iaac)) Is Nothing _
  Then
    GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "terreno non presente alla quota dell'allargamento anulare", orel, eer)
    Return False
  End If
  If dp.QaacQcQb0(iaac) < 0 OrElse dp.QaacQcQb1(iaac) < 0 _
  Then
    GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "terreno non presente nella zona di influenza dell'allargamento anulare", orel, eer)
    Return False
  End If
  For k As Integer = dp.QaacQcQb0(iaac) To dp.QaacQcQb1(iaac)
    If dp.QcStrato(k) Is Nothing _
    Then
      GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "terreno non presente nella zona di influenza dell'allargamento anulare", orel, eer)
      Return False
    End If
  Next
  With dp.QcStrato(dp.QaacQc(iaac))
    Dim numc As Integer
    numc = 0
    Select Case mnc
      Case 0
        numc = 1
      Case 1
        numc = Math.Min(.CoeNumero, .FiNumero)
      Case 2
        numc = .SuNumero
      Case 3
        numc = dp.ProvaSPTNumero
      Case 4
        numc = dp.ProvaCPTNumero
      Case 5
        numc = .QuNumero
    End Select
    ' The curve count allocated for this widening must match the method's count exactly.
    If numc <= 0 OrElse dp.Portate.QaacDati(iaac, ida).CuNumero <> numc _
    Then
      GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "numero di curve di calcolo errato", orel, eer)
      Return False
    End If
  End With
  Return True
End Function
''<summary>Calcola la portata verticale di base definendo le portate individuali, tramite aree di base dipendenti dallo spostamento</summary>
''<param name="dp">i dati del palo tramite cui definire i dati da calcolare</param>
''<param name="mc">il metodo di calcolo</param>
''<param name="mnc">il metodo per il numero di curve: 0=unica curva; 1=valore più piccolo tra valori minimi di coesione-angolo di resistenza al taglio; 2=in base alla resistenza al taglio non drenata;  3=in base allo SPT, 4=in base al CPT, 5=in base alla compressione monoassiale</param>
''<param name="orel">le opzioni per l'output</param>
''<param name="eer">l'ascoltatore degli errori</param>
''<returns>l'indice della coppia di relazioni inserita</returns>
''<remarks>Il palo non è, eventualmente, immorsato nella punta, non vi sono allargamenti anulari 
''e si calcola la portata verticale di base a quota {base}.
''Bisogna gestire le eccezioni perché possono verificarsi condizioni errate con conseguenti brutte uscite.</remarks>
Protected Function CalcolaQbConAreaBase1(ByVal dp As GeoDatiPalo, ByVal mc As Geo.MCalPaloQb, ByVal mnc As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Integer
  'Analizza gli strati e stabilisce il numero di curve (metodo {mnc}):
  ' -lungo la zona di influenza per il calcolo alla quota di base,
  ' -più quello alla quota di base).
  Dim indicePaloQb As Integer
  Dim indiceParIniz As Integer
  Dim indiceParFin As Integer
  Dim indiceStratoBase As Integer
  ' The method heading is written before any check, so a failure below still leaves this
  ' paragraph in the report.
  If orel IsNot Nothing Then
    Dim rpm As New RelEParagrafo(orel.Relazione)
    With rpm
      .Inserisci("Metodo ")
      GeoPalo.AggiungiTestoMetodo(Me.Nome(True), rpm, True)
      .Inserisci(" per il calcolo della portata di base.")
    End With
  End If
  ' The three indices are read again at the end, for the report text about the embedding layer.
  If Not dp.StIndiciPaloBase(indiceParIniz, indiceParFin, indiceStratoBase) _
  Then
    ' la base del palo non è immorsata in uno strato di terreno.
    If orel IsNot Nothing _
    Then
      With New RelEParagrafo(orel.Relazione)
        .Inserisci("La base del palo non è immorsata in uno strato di terreno.")
      End With
    End If
    Return -1
  End If
  Dim qcZIK0 As Integer
  Dim qcZIK1 As Integer
  qcZIK0 = dp.PaQcZInfQb0
  qcZIK1 = dp.PaQcZInfQb1
  ' A zone with its start index above its end index is rejected, as well as a missing one.
  If qcZIK0 < 0 OrElse qcZIK1 < 0 OrElse qcZIK0 > qcZIK1 _
  Then
    '"La zona di influenza della portata di base del palo non è definita correttamente.".
    If orel IsNot Nothing _
    Then
      With New RelEParagrafo(orel.Relazione)
        .Inserisci("La zona di influenza della portata di base del palo non è definita correttamente.")
      End With
    End If
    Return -1
  End If
  ' A With on a Nothing reference does not fail by itself. The null test inside must stay before
  ' any member of the With target is read.
  With dp.QcStrato(indiceStratoBase)
    If dp.QcStrato(indiceStratoBase) Is Nothing _
    Then
      GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "terreno non presente alla quota di base", orel, eer)
      Return -1
    End If
    For k As Integer = qcZIK0 To qcZIK1
      If dp.QcStrato(k) Is Nothing _
      Then
        GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "terreno non presente nella zona di influenza della portata di base", orel, eer)
        Return -1
      End If
    Next
    Dim numc As Integer
    numc = 0
    Select Case mnc
      Case 0
        numc = 1
      Case 1
        ' The base layer sets the curve count as the smaller of its cohesion and friction-angle
        ' counts. Every layer in the influence zone needs at least that many of each. For
        ' example, a base with 3 cohesions and 2 angles gives 2 curves: a zone layer with 2 and
        ' 4 passes, while one with 1 and 5 fails.
        numc = Math.Min(.CoeNumero, .FiNumero)
        If numc <= 0 Then
          If orel IsNot Nothing Then
            With New RelEParagrafo(orel.Relazione)
              .Inserisci("Non sono definite coppie di valori coesione efficace-angolo di resistenza al taglio, necessarie per il calcolo.")
            End With
          End If
          Return -1
        Else
          For kk As Integer = qcZIK0 To qcZIK1
            Dim nk As Integer
            Dim nf As Integer
            nk = dp.QcStrato(kk).CoeNumero
            nf = dp.QcStrato(kk).FiNumero
            If nk < numc OrElse nf < numc _
            Then
              If orel IsNot Nothing Then
                With New RelEParagrafo(orel.Relazione)
                  If nk <= 0 OrElse nf <= 0 _
                  Then
                    .Inserisci("Non sono definite coppie di valori coesione efficace-angolo di resistenza al taglio, necessarie per il calcolo.")
                  Else
                    .Inserisci("Il numero di coppie di valori coesione efficace-angolo di resistenza al taglio definite non corrisponde con quello necessario per il calcolo.")
                  End If
                End With
              End If
              Return -1
            End If
          Next
        End If
      Case 2
        ' The base layer's count of undrained shear strengths sets the curve count, and each
        ' zone layer must have at least that many.
        numc = .SuNumero
        If numc <= 0 Then
          If orel IsNot Nothing Then
            With New RelEParagrafo(orel.Relazione)
              .Inserisci("Non sono definiti valori di resistenza al taglio non drenata, necessari per il calcolo.")
            End With
          End If
          Return -1
        Else
          For kk As Integer = qcZIK0 To qcZIK1
            Dim nsu As Integer
            nsu = dp.QcStrato(kk).SuNumero
            If nsu < numc _
            Then
              If orel IsNot Nothing Then
                With New RelEParagrafo(orel.Relazione)
                  If nsu <= 0 _
                  Then
                    .Inserisci("Non sono definiti valori di resistenza al taglio non drenata, necessari per il calcolo.")
                  Else
                    .Inserisci("Il numero di valori di resistenza al taglio non drenata definiti non corrisponde con quello necessario per il calcolo.")
                  End If
                End With
              End If
              Return -1
            End If
          Next
        End If
      ' SPT and CPT counts belong to the pile data as a whole, not to a layer, so no per-layer
      ' check of the zone follows.
      Case 3
        numc = dp.ProvaSPTNumero
        If numc <= 0 Then
          If orel IsNot Nothing Then
            With New RelEParagrafo(orel.Relazione)
              .Inserisci("Non sono definite prove SPT, necessarie per il calcolo.")
            End With
          End If
          Return -1
        End If
      Case 4
        numc = dp.ProvaCPTNumero
        If numc <= 0 Then
          If orel IsNot Nothing Then
            With New RelEParagrafo(orel.Relazione)
              .Inserisci("Non sono definite prove CPT, necessarie per il calcolo.")
            End With
          End If
          Return -1
        End If
      Case 5
        ' The base layer's count of uniaxial compressive strengths sets the curve count, and
        ' each zone layer must have at least that many.
        numc = .QuNumero
        If numc <= 0 Then
          If orel IsNot Nothing Then
            With New RelEParagrafo(orel.Relazione)
              .Inserisci("Non sono definiti valori di resistenza a compressione monoassiale, necessari per il calcolo.")
            End With
          End If
          Return -1
        Else
          For kk As Integer = qcZIK0 To qcZIK1
            Dim nqu As Integer
            nqu = dp.QcStrato(kk).QuNumero
            If nqu < numc _
            Then
              If orel IsNot Nothing Then
                With New RelEParagrafo(orel.Relazione)
                  If nqu <= 0 _
                  Then
                    .Inserisci("Non sono definiti valori di resistenza a compressione monoassiale, necessari per il calcolo.")
                  Else
                    .Inserisci("Il numero di valori di resistenza a compressione monoassiale definiti non corrisponde con quello necessario per il calcolo.")
                  End If
                End With
              End If
              Return -1
            End If
          Next
        End If
    End Select
    ' The mode depends only on whether more than one curve is present.
    Dim istm As Integer
    istm = 0 'Geo.MCalPaloQb.Indefinito
    If numc > 1 Then istm = 1 'Geo.MCalPaloQb.PortataTotale
    ' The index from QbAggiungi is passed back unchanged. Capacities are zeroed only when it is
    ' not negative, so the caller must test for a negative result.
    indicePaloQb = dp.Portate.QbAggiungi(mc, numc, istm, False)
    If indicePaloQb >= 0 Then dp.Portate.QbDati(indicePaloQb).AzzeraPortate()
    If orel IsNot Nothing Then
      Dim otr As UMis.OpzTesto
      otr = UMis.OpzTesto.Predefinito
      With New RelEParagrafo(orel.Relazione)
        .Inserisci("Lo strato in cui si immorsa la base del palo si estende da quota ")
        .Inserisci(dp.QcZ(indiceParIniz).Coordinata, UMisConvenzioni.Tipologia.Quota, orel.UMConvenzioni, otr)
        .Inserisci(" a quota ")
        .Inserisci(dp.QcZ(indiceParFin).Coordinata, UMisConvenzioni.Tipologia.Quota, orel.UMConvenzioni, otr)
        .Inserisci(". Segue il calcolo alla quota di base del palo, ")
        .Inserisci(dp.QcZ(indiceStratoBase).Coordinata, UMisConvenzioni.Tipologia.Quota, orel.UMConvenzioni, otr)
        .Inserisci(".")
      End With
    End If
    ' Every failure above returns -1. Otherwise the result is the index from QbAggiungi.
    Return indicePaloQb
  End With
End Function
''<summary>Calcola la portata verticale di base mediante una singola area di base</summary>
''<param name="dp">i dati del palo tramite cui definire i dati da calcolare</param>
''<param name="ida">l'indice della coppia di relazioni</param>
''<param name="fsic">i coefficienti di sicurezza</param>
''<param name="orel">le opzioni per l'output</param>
''<param name="eer">l'ascoltatore degli errori</param>
''<returns>un valore <c>True</c> se l'esito è positivo</returns>
''<remarks>Il palo non è, eventualmente, immorsato nella punta, non vi sono allargamenti anulari 
''e si calcola la portata verticale di base a quota {base}.
''Bisogna gestire le eccezioni perché possono verificarsi condizioni errate con conseguenti brutte uscite.</remarks>
Protected Function CalcolaQbConAreaBase2(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
  Dim qModSch As Integer
  Dim aba0 As Double
  ' Both steps must run before the averaging below, because the mean reads Qb(k) and SDc(k) as
  ' they stand after these calls. Their errors go to eer.
  If Not Me.CalcolaPl(dp, ida, fsic, orel, eer) _
  Then
    Return False
  End If
  If Not Me.CalcolaSDMobil(dp, ida, fsic, eer) _
  Then
    Return False
  End If
  If dp.Portate.QbDati(ida).CuNumero > 0 AndAlso dp.Portate.QbDati(ida).CdNumero > 0 Then
    'Calcola valor medio
    qModSch = dp.Portate.QbDati(ida).CuNumero
    dp.Portate.QbDati(ida).Qb(qModSch) = 0
    For k As Integer = 0 To dp.Portate.QbDati(ida).CuNumero - 1
      dp.Portate.QbDati(ida).Qb(qModSch) = dp.Portate.QbDati(ida).Qb(qModSch) + dp.Portate.QbDati(ida).Qb(k)
    Next
    dp.Portate.QbDati(ida).Qb(qModSch) = dp.Portate.QbDati(ida).Qb(qModSch) / dp.Portate.QbDati(ida).CuNumero
    dp.Portate.QbDati(ida).SDc(qModSch) = 0
    For k As Integer = 0 To dp.Portate.QbDati(ida).CuNumero - 1
      dp.Portate.QbDati(ida).SDc(qModSch) = dp.Portate.QbDati(ida).SDc(qModSch) + dp.Portate.QbDati(ida).SDc(k)
    Next
    dp.Portate.QbDati(ida).SDc(qModSch) = dp.Portate.QbDati(ida).SDc(qModSch) / dp.Portate.QbDati(ida).CuNumero
  End If
  aba0 = dp.QcDiamPaloQb
  ' Full circular base area, pi times d squared over 4. A diameter of 0.8 gives about 0.503 in
  ' the matching squared unit.
  aba0 = aba0 * aba0 * Math.PI / 4
  ' The loop covers the individual curves plus the CdNumero extra slots, so the mean at index
  ' CuNumero is also multiplied by the area. With CuNumero 3 and CdNumero 1, indices 0 to 3 are
  ' scaled.
  For k As Integer = 0 To dp.Portate.QbDati(ida).CuNumero + dp.Portate.QbDati(ida).CdNumero - 1
    dp.Portate.QbDati(ida).Qbc(k) = dp.Portate.QbDati(ida).Qb(k) * aba0
  Next
  If orel IsNot Nothing Then
    Dim otr As UMis.OpzTesto
    otr = UMis.OpzTesto.Predefinito
    With New RelEParagrafo(orel.Relazione)
      .Inserisci("L'area di base vale ")
      .Inserisci(aba0, UMisConvenzioni.Tipologia.SuperficieSez, orel.UMConvenzioni, otr)
      .Inserisci(".")
    End With
  End If
  Return True
End Function
''<summary>Calcola la portata verticale di base mediante procedure generali</summary>
''<param name="dp">i dati del palo tramite cui definire i dati da calcolare</param>
''<param name="ida">l'indice della coppia di relazioni</param>
''<param name="fsic">i coefficienti di sicurezza</param>
''<param name="orel">le opzioni per l'output</param>
''<param name="eer">l'ascoltatore degli errori</param>
''<returns>un valore <c>True</c> se l'esito è positivo</returns>
''<remarks>Il palo non è, eventualmente, immorsato nella punta, non vi sono allargamenti anulari 
''e si calcola la portata verticale di base a quota {base}.
''Bisogna gestire le eccezioni perché possono verificarsi condizioni errate con conseguenti brutte uscite.</remarks>
Protected Function CalcolaQbConAreaBase3(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
  Dim DsRag As Double
  Dim DsGra As Double
  Dim ctX As Double
  Dim csDs As Integer
  ' These three values are reset before any early return. A failed call then leaves index -1 and
  ' neutral factors of 1, not values from an earlier run.
  dp.Portate.QbDati(ida).IndiceCuC = -1
  dp.Portate.QbDati(ida).CoeffCuCProve = 1
  dp.Portate.QbDati(ida).CoeffCuCPalo = 1
  If dp.Portate.QbDati(ida).CuNumero <= 0 _
  Then
    GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "Non è stato eseguito il calcolo", orel, eer)
    Return False
  End If
  ' With more than one curve the mean slot must exist, because the choice below is made between
  ' the minimum and the mean. A single curve needs no mean.
  If dp.Portate.QbDati(ida).CuNumero > 1 AndAlso dp.Portate.QbDati(ida).CdNumero <= 0 _
  Then
    GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "Non sono stati calcolati i valori medi", orel, eer)
    Return False
  End If
  If fsic.UsaFsProve Then
    If fsic.FsProve.NumeroCoppie <= 0 Then
      GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "Coefficienti di sicurezza non definiti", orel, eer)
      Return False
    End If
    If dp.Portate.QbDati(ida).CuNumero = 1 Then
      fsic.FsProve.CalcolaCsi(1, DsGra, DsRag)
    Else
      fsic.FsProve.CalcolaCsi(dp.Portate.QbDati(ida).CuNumero, DsGra, DsRag)
    End If
    GeoPalo.CercaIndiceQb(dp, ida, DsGra, DsRag, csDs, ctX)
    dp.Portate.QbDati(ida).IndiceCuC = csDs
    dp.Portate.QbDati(ida).CoeffCuCProve = ctX
  Else
    DsGra = 1
    DsRag = 1
    GeoPalo.CercaIndiceQb(dp, ida, DsGra, DsRag, csDs, ctX)
    dp.Portate.QbDati(ida).IndiceCuC = csDs
    dp.Portate.QbDati(ida).CoeffCuCProve = ctX
  End If
  ' When UsaFsPalo is off, CoeffCuCPalo keeps the 1 set at the start.
  If fsic.UsaFsPalo Then
    dp.Portate.QbDati(ida).CoeffCuCPalo = fsic.FsPalo(dp.Palo.Tipo)
  End If
  If orel IsNot Nothing Then
    Dim otr As UMis.OpzTesto
    Dim qba As Double
    Dim sde As Double
    otr = UMis.OpzTesto.Predefinito
    Dim rp As New RelEParagrafo(orel.Relazione)
    With rp
      If fsic.UsaFsProve Then
        If dp.Portate.QbDati(ida).CuNumero = 1 Then
          .Inserisci("La portata di base calcolata vale ")
          .Inserisci(dp.Portate.QbDati(ida).Qbc(0), UMisConvenzioni.Tipologia.Portata, orel.UMConvenzioni, otr)
          ' With a single curve, a factor is printed only when both factors differ from 1. Only
          ' the larger of the two is shown, labelled min or med.
          If DsGra <> 1 AndAlso DsRag <> 1 Then
            .Inserisci(". Si applica ")
            .Inserisci("x", RelStileTes.RelCarTipo.Greco)
            If DsGra > DsRag Then
              .Inserisci("min", RelStileTes.RelPosTesto.Pedice)
              .Inserisci(String.Format("={0:N2}", DsGra))
            Else
              .Inserisci("med", RelStileTes.RelPosTesto.Pedice)
              .Inserisci(String.Format("={0:N2}", DsRag))
            End If
          End If
        Else
          .Inserisci("Le portate di base calcolate sono ")
          For vk As Integer = 0 To dp.Portate.QbDati(ida).CuNumero - 1
            If vk > 0 Then .Inserisci(", ")
            .Inserisci(dp.Portate.QbDati(ida).Qbc(vk), UMisConvenzioni.Tipologia.Portata, orel.UMConvenzioni, otr.OpzioniNumero)
          Next
          .Inserisci(". Si sceglie il valore minore tra la portata minima e la portata media, applicando ")
          .Inserisci("x", RelStileTes.RelCarTipo.Greco)
          .Inserisci("min", RelStileTes.RelPosTesto.Pedice)
          .Inserisci(String.Format("={0:N2}", DsGra))
          .Inserisci(" e ")
          .Inserisci("x", RelStileTes.RelCarTipo.Greco)
          .Inserisci("med", RelStileTes.RelPosTesto.Pedice)
          .Inserisci(String.Format("={0:N2}", DsRag))
        End If
      End If
      If fsic.UsaFsPalo Then
        .Inserisci(". Si applica ")
        .Inserisci("g", RelStileTes.RelCarTipo.Greco)
        .Inserisci("b", RelStileTes.RelPosTesto.Pedice)
        .Inserisci(String.Format("={0:N2}", fsic.FsPalo(dp.Palo.Tipo)))
        .Inserisci(". ")
      End If
      ' Qbc, SDc and CoeffCuC are read here without an index, so this text must stay after
      ' IndiceCuC, CoeffCuCProve and CoeffCuCPalo are assigned above.
      .Inserisci("Portata di calcolo: ")
      qba = dp.Portate.QbDati(ida).Qbc / dp.Portate.QbDati(ida).CoeffCuC
      sde = dp.Portate.QbDati(ida).SDc
      GeoPalo.AggiungiTestoQb(qba, sde, orel.UMConvenzioni, rp, False, True)
    End With
  End If
  Return True
End Function
''<summary>Calcola la portata di un allargamento anulare in compressione in fase Qaac</summary>
''<param name="dp">i dati del palo tramite cui definire i dati da calcolare</param>
''<param name="iaac">l'indice dell'allargamento anulare</param>
''<param name="mc">il metodo di calcolo</param>
''<param name="mnc">il metodo per il numero di curve: 0=unica curva; 1=valore più piccolo tra valori minimi di coesione-angolo di resistenza al taglio; 2=in base alla resistenza al taglio non drenata;  3=in base allo SPT, 4=in base al CPT, 5=in base alla compressione monoassiale</param>
''<param name="orel">le opzioni per l'output</param>
''<param name="eer">l'ascoltatore degli errori</param>
''<returns>l'indice della coppia di relazioni inserita</returns>
''<remarks>Il palo non è, eventualmente, immorsato nella punta, non vi sono allargamenti anulari
''e si calcola la portata alla quota dell'allargamento anualre.
''Bisogna gestire le eccezioni perché possono verificarsi condizioni errate con conseguenti brutte uscite.</remarks>
Protected Function CalcolaQaacConAreaBase1(ByVal dp As GeoDatiPalo, ByVal iaac As Integer, ByVal mc As Geo.MCalPaloQb, ByVal mnc As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Integer
  'Analizza gli strati e stabilisce il numero di curve (metodo {mnc}):
  ' -lungo la zona di influenza per il calcolo alla quota della portata di un allargamento anulare,
  ' -più quello alla quota del calcolo.
  Dim indicePaloQb As Integer
  Dim indiceParIniz As Integer
  Dim indiceParFin As Integer
  Dim indiceStratoBase As Integer
  ' The heading is written before the checks, so a failure below still leaves it in the report.
  If orel IsNot Nothing Then
    Dim rpm As New RelEParagrafo(orel.Relazione)
    With rpm
      .Inserisci("Metodo ")
      GeoPalo.AggiungiTestoMetodo(Me.Nome(True), rpm, True)
      .Inserisci(" per il calcolo della portata di un allargamento anulare in compressione.")
    End With
  End If
  ' Without an embedding layer for widening iaac, nothing is allocated and -1 is returned.
  If Not dp.StIndiciPaloAlAnc(iaac, indiceParIniz, indiceParFin, indiceStratoBase) _
  Then
    ' l'AA non è immorsato in uno strato di terreno. Non può essere calcolata la portata.
    If orel IsNot Nothing Then
      With New RelEParagrafo(orel.Relazione)
        .Inserisci("L'allargamento anulare non è immorsato in uno strato di terreno.")
      End With
    End If
    Return -1
  End If
  Dim qcZIK0 As Integer
  Dim qcZIK1 As Integer
  qcZIK0 = dp.QaacQcQb0(iaac)
  qcZIK1 = dp.QaacQcQb1(iaac)
  ' A reversed zone, start above end, is rejected, as well as a missing one.
  If qcZIK0 < 0 OrElse qcZIK1 < 0 OrElse qcZIK0 > qcZIK1 _
  Then
    '"La zona di influenza dell'allargamento anulare non è definita correttamente.".
    If orel IsNot Nothing _
    Then
      With New RelEParagrafo(orel.Relazione)
        .Inserisci("La zona di influenza di un allargamento anulare non è definita correttamente.")
      End With
    End If
    Return -1
  End If
  ' The null test inside must stay before any member of the With target is read, as in
  ' CalcolaQbConAreaBase1.
  With dp.QcStrato(indiceStratoBase)
    If dp.QcStrato(indiceStratoBase) Is Nothing _
    Then
      GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "terreno non presente alla quota dell'allargamento anulare", orel, eer)
      Return -1
    End If
    For k As Integer = qcZIK0 To qcZIK1
      If dp.QcStrato(k) Is Nothing _
      Then
        GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "terreno non presente nella zona di influenza dell'allargamento anulare", orel, eer)
        Return -1
      End If
    Next
    Dim numc As Integer
    numc = 0
    Select Case mnc
      Case 0
        numc = 1
      Case 1
        numc = Math.Min(.CoeNumero, .FiNumero)
        If numc <= 0 Then
          If orel IsNot Nothing Then
            With New RelEParagrafo(orel.Relazione)
              .Inserisci("Non sono definite coppie di valori coesione efficace-angolo di resistenza al taglio, necessarie per il calcolo.")
            End With
          End If
          Return -1
        Else
          For kk As Integer = qcZIK0 To qcZIK1
            Dim nk As Integer
            Dim nf As Integer
            nk = dp.QcStrato(kk).CoeNumero
            nf = dp.QcStrato(kk).FiNumero
            If nk < numc OrElse nf < numc _
            Then
              If orel IsNot Nothing Then
                With New RelEParagrafo(orel.Relazione)
                  If nk <= 0 OrElse nf <= 0 _
                  Then
                    .Inserisci("Non sono definite coppie di valori coesione efficace-angolo di resistenza al taglio, necessarie per il calcolo.")
                  Else
                    .Inserisci("Il numero di coppie di valori coesione efficace-angolo di resistenza al taglio definite non corrisponde con quello necessario per il calcolo.")
                  End If
                End With
              End If
              Return -1
            End If
          Next
        End If
      Case 2
        numc = .SuNumero
        If numc <= 0 Then
          If orel IsNot Nothing Then
            With New RelEParagrafo(orel.Relazione)
              .Inserisci("Non sono definiti valori di resistenza al taglio non drenata, necessari per il calcolo.")
            End With
          End If
          Return -1
        Else
          For kk As Integer = qcZIK0 To qcZIK1
            Dim nsu As Integer
            nsu = dp.QcStrato(kk).SuNumero
            If nsu < numc _
            Then
              If orel IsNot Nothing Then
                With New RelEParagrafo(orel.Relazione)
                  If nsu <= 0 _
                  Then
                    .Inserisci("Non sono definiti valori di resistenza al taglio non drenata, necessari per il calcolo.")
                  Else
                    .Inserisci("Il numero di valori di resistenza al taglio non drenata definiti non corrisponde con quello necessario per il calcolo.")
                  End If
                End With
              End If
              Return -1
            End If
          Next
        End If
      Case 3
        numc = dp.ProvaSPTNumero
        If numc <= 0 Then
          If orel IsNot Nothing Then
            With New RelEParagrafo(orel.Relazione)
              .Inserisci("Non sono definite prove SPT, necessarie per il calcolo.")
            End With
          End If
          Return -1
        End If
      Case 4
        numc = dp.ProvaCPTNumero
        If numc <= 0 Then
          If orel IsNot Nothing Then
            With New RelEParagrafo(orel.Relazione)
              .Inserisci("Non sono definite prove CPT, necessarie per il calcolo.")
            End With
          End If
          Return -1
        End If
      Case 5
        numc = .QuNumero
        If numc <= 0 Then
          If orel IsNot Nothing Then
            With New RelEParagrafo(orel.Relazione)
              .Inserisci("Non sono definiti valori di resistenza a compressione monoassiale, necessari per il calcolo.")
            End With
          End If
          Return -1
        Else
          For kk As Integer = qcZIK0 To qcZIK1
            Dim nqu As Integer
            nqu = dp.QcStrato(kk).QuNumero
            If nqu < numc _
            Then
              If orel IsNot Nothing Then
                With New RelEParagrafo(orel.Relazione)
                  If nqu <= 0 _
                  Then
                    .Inserisci("Non sono definiti valori di resistenza a compressione monoassiale, necessari per il calcolo.")
                  Else
                    .Inserisci("Il numero di valori di resistenza a compressione monoassiale definiti non corrisponde con quello necessario per il calcolo.")
                  End If
                End With
              End If
              Return -1
            End If
          Next
        End If
    End Select
    Dim istm As Integer
    istm = 0 'Geo.MCalPaloQb.Indefinito
    If numc > 1 Then istm = 1 'Geo.MCalPaloQb.PortataTotale
    ' Entries are kept per widening: QaacAggiungi takes iaac, and the result indexes
    ' QaacDati(iaac, ...).
    indicePaloQb = dp.Portate.QaacAggiungi(iaac, mc, numc, istm, False)
    If indicePaloQb >= 0 Then dp.Portate.QaacDati(iaac, indicePaloQb).AzzeraPortate()
    If orel IsNot Nothing Then
      Dim otr As UMis.OpzTesto
      otr = UMis.OpzTesto.Predefinito
      With New RelEParagrafo(orel.Relazione)
        .Inserisci("Lo strato in cui si immorsa l'allargamento anulare si estende da quota ")
        .Inserisci(dp.QcZ(indiceParIniz).Coordinata, UMisConvenzioni.Tipologia.Quota, orel.UMConvenzioni, otr)
        .Inserisci(" a quota ")
        .Inserisci(dp.QcZ(indiceParFin).Coordinata, UMisConvenzioni.Tipologia.Quota, orel.UMConvenzioni, otr)
        .Inserisci(". Segue il calcolo alla quota dell'allargamento anulare, ")
        .Inserisci(dp.QcZ(indiceStratoBase).Coordinata, UMisConvenzioni.Tipologia.Quota, orel.UMConvenzioni, otr)
        .Inserisci(".")
      End With
    End If
    Return indicePaloQb
  End With
End Function
''<summary>Calcola la portata di un allargamento anulare in compressione, definendo le portate e le aree di influenza in fase Qaac</summary>
''<param name="dp">i dati del palo tramite cui definire i dati da calcolare</param>
''<param name="iaac">l'indice dell'allargamento anulare</param>
''<param name="ida">l'indice della coppia di relazioni</param>
''<param name="fsic">i coefficienti di sicurezza</param>
''<param name="orel">le opzioni per l'output</param>
''<param name="eer">l'ascoltatore degli errori</param>
''<returns>un valore <c>True</c> se l'esito è positivo</returns>
''<remarks>Il palo non è, eventualmente, immorsato nella punta, non vi sono allargamenti anulari 
''e si calcola la portata verticale di base a quota {base}.
''Bisogna gestire le eccezioni perché possono verificarsi condizioni errate con conseguenti brutte uscite.</remarks>
Protected Function CalcolaQaacConAreaBase2(ByVal dp As GeoDatiPalo, ByVal iaac As Integer, ByVal ida As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
  Dim qModSch As Integer
  Dim aba0 As Double
  ' Same order as in CalcolaQbConAreaBase2: both steps run before the averaging.
  If Not Me.CalcolaPlaac(dp, ida, iaac, fsic, orel, eer) _
  Then
    Return False
  End If
  If Not Me.CalcolaSDaacMobil(dp, ida, iaac, fsic, eer) _
  Then
    Return False
  End If
  ' Same averaging rule as for the base. The mean of the widening's curves is stored at index
  ' CuNumero, and only when CdNumero is positive.
  If dp.Portate.QaacDati(iaac, ida).CuNumero > 0 AndAlso dp.Portate.QaacDati(iaac, ida).CdNumero > 0 Then
    'Calcola valor medio
    qModSch = dp.Portate.QaacDati(iaac, ida).CuNumero
    dp.Portate.QaacDati(iaac, ida).Qb(qModSch) = 0
    For k As Integer = 0 To dp.Portate.QaacDati(iaac, ida).CuNumero - 1
      dp.Portate.QaacDati(iaac, ida).Qb(qModSch) = dp.Portate.QaacDati(iaac, ida).Qb(qModSch) + dp.Portate.QaacDati(iaac, ida).Qb(k)
    Next
    dp.Portate.QaacDati(iaac, ida).Qb(qModSch) = dp.Portate.QaacDati(iaac, ida).Qb(qModSch) / dp.Portate.QaacDati(iaac, ida).CuNumero
    dp.Portate.QaacDati(iaac, ida).SDc(qModSch) = 0
    For k As Integer = 0 To dp.Portate.QaacDati(iaac, ida).CuNumero - 1
      dp.Portate.QaacDati(iaac, ida).SDc(qModSch) = dp.Portate.QaacDati(iaac, ida).SDc(qModSch) + dp.Portate.QaacDati(iaac, ida).SDc(k)
    Next
    dp.Portate.QaacDati(iaac, ida).SDc(qModSch) = dp.Portate.QaacDati(iaac, ida).SDc(qModSch) / dp.Portate.QaacDati(iaac, ida).CuNumero
  End If
  ' The widening takes its stored net area directly, not a diameter. The scaling below therefore
  ' uses the ring area, not a full circle.
  aba0 = dp.QaacAb(iaac)
  For k As Integer = 0 To dp.Portate.QaacDati(iaac, ida).CuNumero + dp.Portate.QaacDati(iaac, ida).CdNumero - 1
    dp.Portate.QaacDati(iaac, ida).Qbc(k) = dp.Portate.QaacDati(iaac, ida).Qb(k) * aba0
  Next
  If orel IsNot Nothing Then
    Dim otr As UMis.OpzTesto
    otr = UMis.OpzTesto.Predefinito
    With New RelEParagrafo(orel.Relazione)
      .Inserisci("L'area netta dell'allargamento anulare vale ")
      .Inserisci(aba0, UMisConvenzioni.Tipologia.SuperficieSez, orel.UMConvenzioni, otr)
      .Inserisci(".")
    End With
  End If
  Return True
End Function
''<summary>Calcola la portata di un allargamento anulare in compressione, definendo le aree di influenza e le portate in modo generale in fase Qaac</summary>
''<param name="dp">i dati del palo tramite cui definire i dati da calcolare</param>
''<param name="iaac">l'indice dell'allargamento anulare</param>
''<param name="ida">l'indice della coppia di relazioni</param>
''<param name="fsic">i coefficienti di sicurezza</param>
''<param name="orel">le opzioni per l'output</param>
''<param name="eer">l'ascoltatore degli errori</param>
''<returns>un valore <c>True</c> se l'esito è positivo</returns>
''<remarks>Il palo non è, eventualmente, immorsato nella punta, non vi sono allargamenti anulari 
''e si calcola la portata verticale di base a quota {base}.
''Bisogna gestire le eccezioni perché possono verificarsi condizioni errate con conseguenti brutte uscite.</remarks>
Protected Function CalcolaQaacConAreaBase3(ByVal dp As GeoDatiPalo, ByVal iaac As Integer, ByVal ida As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
  Dim DsRag As Double
  Dim DsGra As Double
  Dim ctX As Double
  Dim csDs As Integer
  ' Reset before any early return, as for the base, so a failure leaves index -1 and factors of
  ' 1.
  dp.Portate.QaacDati(iaac, ida).IndiceCuC = -1
  dp.Portate.QaacDati(iaac, ida).CoeffCuCProve = 1
  dp.Portate.QaacDati(iaac, ida).CoeffCuCPalo = 1
  If dp.Portate.QaacDati(iaac, ida).CuNumero <= 0 _
  Then
    GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "Non è stato eseguito il calcolo", orel, eer)
    Return False
  End If
  If dp.Portate.QaacDati(iaac, ida).CuNumero > 1 AndAlso dp.Portate.QaacDati(iaac, ida).CdNumero <= 0 _
  Then
    GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "Non sono stati calcolati i valori medi", orel, eer)
    Return False
  End If
  If fsic.UsaFsProve Then
    If fsic.FsProve.NumeroCoppie <= 0 Then
      GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "Coefficienti di sicurezza non definiti", orel, eer)
      Return False
    End If
    If dp.Portate.QaacDati(iaac, ida).CuNumero = 1 Then
      fsic.FsProve.CalcolaCsi(1, DsGra, DsRag)
    Else
      fsic.FsProve.CalcolaCsi(dp.Portate.QaacDati(iaac, ida).CuNumero, DsGra, DsRag)
    End If
    GeoPalo.CercaIndiceQaac(dp, iaac, ida, DsGra, DsRag, csDs, ctX)
    dp.Portate.QaacDati(iaac, ida).IndiceCuC = csDs
    dp.Portate.QaacDati(iaac, ida).CoeffCuCProve = ctX
  Else
    DsGra = 1
    DsRag = 1
    GeoPalo.CercaIndiceQaac(dp, iaac, ida, DsGra, DsRag, csDs, ctX)
    dp.Portate.QaacDati(iaac, ida).IndiceCuC = csDs
    dp.Portate.QaacDati(iaac, ida).CoeffCuCProve = ctX
  End If
  If fsic.UsaFsPalo Then
    dp.Portate.QaacDati(iaac, ida).CoeffCuCPalo = fsic.FsPalo(dp.Palo.Tipo)
  End If
  If orel IsNot Nothing Then
    Dim otr As UMis.OpzTesto
    Dim qba As Double
    Dim sde As Double
    otr = UMis.OpzTesto.Predefinito
    Dim rp As New RelEParagrafo(orel.Relazione)
    With rp
      If fsic.UsaFsProve Then
        If dp.Portate.QaacDati(iaac, ida).CuNumero = 1 Then
          .Inserisci("La portata dell'allargamento anulare calcolata vale ")
          .Inserisci(dp.Portate.QaacDati(iaac, ida).Qbc(0), UMisConvenzioni.Tipologia.Portata, orel.UMConvenzioni, otr)
          If DsGra <> 1 AndAlso DsRag <> 1 Then
            .Inserisci(". Si applica ")
            .Inserisci("x", RelStileTes.RelCarTipo.Greco)
            If DsGra > DsRag Then
              .Inserisci("min", RelStileTes.RelPosTesto.Pedice)
              .Inserisci(String.Format("={0:N2}", DsGra))
            Else
              .Inserisci("med", RelStileTes.RelPosTesto.Pedice)
              .Inserisci(String.Format("={0:N2}", DsRag))
            End If
          End If
        Else
          .Inserisci("Le portate di base calcolate sono ")
          For vk As Integer = 0 To dp.Portate.QaacDati(iaac, ida).CuNumero - 1
            If vk > 0 Then .Inserisci(", ")
            .Inserisci(dp.Portate.QaacDati(iaac, ida).Qbc(vk), UMisConvenzioni.Tipologia.Portata, orel.UMConvenzioni, otr.OpzioniNumero)
          Next
          .Inserisci(". Si sceglie il valore minore tra la portata minima e la portata media, applicando ")
          .Inserisci("x", RelStileTes.RelCarTipo.Greco)
          .Inserisci("min", RelStileTes.RelPosTesto.Pedice)
          .Inserisci(String.Format("={0:N2}", DsGra))
          .Inserisci(" e ")
          .Inserisci("x", RelStileTes.RelCarTipo.Greco)
          .Inserisci("med", RelStileTes.RelPosTesto.Pedice)
          .Inserisci(String.Format("={0:N2}", DsRag))
        End If
      End If
      If fsic.UsaFsPalo Then
        .Inserisci(". Si applica ")
        .Inserisci("g", RelStileTes.RelCarTipo.Greco)
        .Inserisci("b", RelStileTes.RelPosTesto.Pedice)
        .Inserisci(String.Format("={0:N2}", fsic.FsPalo(dp.Palo.Tipo)))
        .Inserisci(". ")
      End If
      ' As for the base, this text must stay after the index and both coefficients of
      ' QaacDati(iaac, ida) are assigned.
      .Inserisci("Portata di calcolo: ")
      qba = dp.Portate.QaacDati(iaac, ida).Qbc / dp.Portate.QaacDati(iaac, ida).CoeffCuC
      sde = dp.Portate.QaacDati(iaac, ida).SDc
      GeoPalo.AggiungiTestoQb(qba, sde, orel.UMConvenzioni, rp, False, True)
    End With
  End If
  Return True
End Function
''<summary>Controlla i parametri</summary>
''<returns>il numero di errori trovati</returns>
''<remarks>Il controllo viene fatto generando eccezioni; vengono diagnosticati eventuali errori, senza segnalarli.</remarks>
Public Function Controlla() As Integer Implements IErrAutoDiagnosi.Controlla
  ' Checks through the listener overload, using an ErrAscoltaEccezione listener, and returns its
  ' error count.
  Dim aee As New ErrAscoltaEccezione(Nothing, False)
  Return Me.Controlla(aee)
End Function
#Region "IClonable"
''' <summary>
''' The explicit ICloneable implementation forwards to the typed Clone, so both paths return the
''' same derived copy.
''' </summary>
Private Function Clona() As Object Implements System.ICloneable.Clone
  Return Me.Clone()
End Function
#End Region
#Region "IErrAutoDiagnosi"
''' <summary>
''' Any non-null GeoPaloMetQb equals any other, whatever its derived type, because nothing beyond
''' the type test is compared here.
''' </summary>
Public Overrides Function Equals(ByVal obj As Object) As Boolean
  If obj Is Nothing Then
    Return False
  End If
  If TypeOf obj Is GeoPaloMetQb = False Then
    Return False
  End If
  Return True
End Function
''' <summary>
''' A Nothing left operand equals only a Nothing right operand.
''' </summary>
Public Overloads Shared Operator =(ByVal a As GeoPaloMetQb, ByVal b As GeoPaloMetQb) As Boolean
  If a Is Nothing Then
    Return b Is Nothing
  End If
  Return a.Equals(b)
End Operator
Public Overloads Shared Operator <>(ByVal a As GeoPaloMetQb, ByVal b As GeoPaloMetQb) As Boolean
  Return Not (a = b)
End Operator
#End Region
#Region "IXmlConvertibile"
''' <summary>
''' Writes an element that carries only the version attribute.
''' </summary>
Public Overridable Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
  wrt.WriteStartElement("GeoPaloMetQb", ns_uri)
  ' The attribute is written in the ns_uri namespace, but the reader checks only its local name
  ' and value.
  wrt.WriteAttributeString("versione", ns_uri, "1.0")
  wrt.WriteEndElement()
End Sub
Public Overridable Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
  If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "GeoPaloMetQb" _
  Then
    Throw New ErrXmlConvNomeElementoException("GeoPaloMetQb", rdr.LocalName)
  End If
  ' The version must be the first attribute. Any other attribute before it raises the
  ' missing-attribute exception.
  If Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione" _
  Then
    Throw New ErrXmlConvAttributoMancanteException("GeoPaloMetQb", "versione")
  End If
  If rdr.Value <> "1.0" Then
    Throw New ErrXmlConvVersioneException("GeoPaloMetQb", rdr.Value)
  End If
  ' Nothing beyond the version attribute is read here.
  rdr.Skip()
End Sub
''<summary>
''Restituisce il nome dell'elemento XML associato
''</summary>
''<param name="ns_prefix">opzionale, specifica il prefisso del namespace per l'elemento XML (senza i due punti)</param>
''<returns>il nome, completo di prefisso</returns>
Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
  ' A null or empty prefix gives the bare name, with no colon.
  If String.IsNullOrEmpty(ns_prefix) Then
    Return "GeoPaloMetQb"
  Else
    Return ns_prefix & ":" & "GeoPaloMetQb"
  End If
End Function
#End Region
End Class
