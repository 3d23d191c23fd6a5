''' <summary>Interfaccia per **gestire ed interrogare la stratigrafia del sito** da indagini geognostiche sia di tipo **puntuale** che **lineare**.</summary>
''' <keywords>geostratigrafia</keywords>
Public Interface IGeoStratigrafia
    ''' <summary>Restituisce lo **sforzo neutro** in qualsiasi punto.</summary>
    ''' <param name="x">coordinata x.</param>
    ''' <param name="y">coordinata y.</param>
    ''' <param name="z">coordinata z.</param>
    Function TensPressNeut(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double
    ''' <summary>Restituisce lo **sforzo neutro** in qualsiasi punto **tenendo conto dei carichi in testa al volume di terreno considerato**.</summary>
    ''' <param name="x">coordinata x.</param>
    ''' <param name="y">coordinata y.</param>
    ''' <param name="z">coordinata z.</param>
    ''' <param name="cgt">carico totale in testa al volume di terreno.</param>
    ''' <param name="cgf">carico efficace in testa al volume di terreno.</param>
    Function TensPressNeut(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double
    ''' <summary>Restituisce lo **sforzo efficace azimutale in condizione di quiete** in qualsiasi punto.</summary>
    ''' <param name="x">coordinata x.</param>
    ''' <param name="y">coordinata y.</param>
    ''' <param name="z">coordinata z.</param>
    Function TensSigmah0(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double
    ''' <summary>Restituisce lo **sforzo efficace azimutale in condizione di quiete** in qualsiasi punto **tenendo conto dei carichi in testa al volume di terreno considerato**.</summary>
    ''' <param name="x">coordinata x.</param>
    ''' <param name="y">coordinata y.</param>
    ''' <param name="z">coordinata z.</param>
    ''' <param name="cgt">carico totale in testa al volume di terreno.</param>
    ''' <param name="cgf">carico efficace in testa al volume di terreno.</param>
    Function TensSigmah0(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double
    ''' <summary>Restituisce lo **sforzo efficace principale minimo in condizione di quiete** in qualsiasi punto.</summary>
    ''' <param name="x">coordinata x.</param>
    ''' <param name="y">coordinata y.</param>
    ''' <param name="z">coordinata z.</param>
    Function TensSigma1h0(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double
    ''' <summary>Restituisce lo **sforzo efficace principale minimo in condizione di quiete** in qualsiasi punto **tenendo conto dei carichi in testa al volume di terreno considerato**.</summary>
    ''' <param name="x">coordinata x.</param>
    ''' <param name="y">coordinata y.</param>
    ''' <param name="z">coordinata z.</param>
    ''' <param name="cgt">carico totale in testa al volume di terreno.</param>
    ''' <param name="cgf">carico efficace in testa al volume di terreno.</param>
    Function TensSigma1h0(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double
    ''' <summary>Restituisce lo **sforzo efficace assiale in condizione di quiete** in qualsiasi punto.</summary>
    ''' <param name="x">coordinata x.</param>
    ''' <param name="y">coordinata y.</param>
    ''' <param name="z">coordinata z.</param>
    Function TensSigmav0(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double
    ''' <summary>Restituisce lo **sforzo efficace assiale in condizione di quiete** in qualsiasi punto **tenendo conto dei carichi in testa al volume di terreno considerato**.</summary>
    ''' <param name="x">coordinata x.</param>
    ''' <param name="y">coordinata y.</param>
    ''' <param name="z">coordinata z.</param>
    ''' <param name="cgt">carico totale in testa al volume di terreno.</param>
    ''' <param name="cgf">carico efficace in testa al volume di terreno.</param>
    Function TensSigmav0(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double
    ''' <summary>Restituisce lo **sforzo efficace principale massimo in condizione di quiete** in qualsiasi punto.</summary>
    ''' <param name="x">coordinata x.</param>
    ''' <param name="y">coordinata y.</param>
    ''' <param name="z">coordinata z.</param>
    Function TensSigma1v0(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double
    ''' <summary>Restituisce lo **sforzo efficace principale massimo in condizione di quiete** in qualsiasi punto **tenendo conto dei carichi in testa al volume di terreno considerato**.</summary>
    ''' <param name="x">coordinata x.</param>
    ''' <param name="y">coordinata y.</param>
    ''' <param name="z">coordinata z.</param>
    ''' <param name="cgt">carico totale in testa al volume di terreno.</param>
    ''' <param name="cgf">carico efficace in testa al volume di terreno.</param>
    Function TensSigma1v0(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double
    ''' <summary>Restituisce il **terreno** alla quota passata.</summary>
    ''' <param name="x">coordinata x.</param>
    ''' <param name="y">coordinata y.</param>
    ''' <param name="z">coordinata z.</param>
    Function TerrenoPunto(ByVal x As Double, ByVal y As Double, ByVal z As Double) As GeoTerreno
    ''' <summary>Restituisce il **fluido** alla quota passata.</summary>
    ''' <param name="x">coordinata x.</param>
    ''' <param name="y">coordinata y.</param>
    ''' <param name="z">coordinata z.</param>
    Function FluidoPunto(ByVal x As Double, ByVal y As Double, ByVal z As Double) As GeoFluido
    ''' <summary>Restituisce un'esemplare di **sondaggio verticale** nelle coordinate piane passate.</summary>
    ''' <param name="x">coordinata x.</param>
    ''' <param name="y">coordinata y.</param>
    Function SondaggioVerticale(ByVal x As Double, ByVal y As Double) As IGeoSondaggioVerticale
End Interface
''' <summary>Interfaccia per **gestire ed interrogare la stratigrafia di un sondaggio verticale**.</summary>
Public Interface IGeoSondaggioVerticale
    Inherits IGeoSondaggio
    ''' <summary>Restituisce lo **sforzo neutro** nella coordinata z.</summary>
    Function TensPressNeut(ByVal z As Double) As Double
    ''' <summary>Restituisce lo **sforzo neutro** nella coordinata z con **applicati i carichi in testa al volume di terreno**.</summary>
    Function TensPressNeut(ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double
    ''' <summary>Restituisce lo **sforzo efficace azimutale in condizione di quiete** nella coordinata z.</summary>
    Function TensSigmah(ByVal z As Double) As Double
    ''' <summary>Restituisce lo **sforzo efficace azimutale in condizione di quiete** nella coordinata z con **applicati i carichi in testa al volume di terreno**.</summary>
    Function TensSigmah(ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double
    ''' <summary>Restituisce lo **sforzo efficace principale minimo in condizione di quiete** nella coordinata z.</summary>
    Function TensSigma1h(ByVal z As Double) As Double
    ''' <summary>Restituisce lo **sforzo efficace principale minimo in condizione di quiete** nella coordinata z con **applicati i carichi in testa al volume di terreno**.</summary>
    Function TensSigma1h(ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double
    ''' <summary>Restituisce lo **sforzo efficace assiale in condizione di quiete** nella coordinata z.</summary>
    Function TensSigmav(ByVal z As Double) As Double
    ''' <summary>Restituisce lo **sforzo efficace assiale in condizione di quiete** nella coordinata z con **applicati i carichi in testa al volume di terreno**.</summary>
    Function TensSigmav(ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double
    ''' <summary>Restituisce lo **sforzo efficace principale massimo in condizione di quiete** nella coordinata z.</summary>
    Function TensSigma1v(ByVal z As Double) As Double
    ''' <summary>Restituisce lo **sforzo efficace principale massimo in condizione di quiete** nella coordinata z con **applicati i carichi in testa al volume di terreno**.</summary>
    Function TensSigma1v(ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double
    ''' <summary>Restituisce nella variabile passata per riferimento (sv) lo **sforzo litostatico**, in quella (pn) lo **sforzo neutro**, in quella due (ite e ifa) i valori degli **indici** della matrice delle litologie relativi alla quota z (ovvero le soglie superiore z0 e inferiore z1 tra cui la z è compresa).</summary>
    Sub DatiQuotaZ(ByVal z As MatCoordLim, ByRef sv As Double, ByRef pn As Double, ByRef ite As Integer, ByRef ifa As Integer)
    ''' <summary>Come la precedente ma considerando **cgt** e/o **cgf** carichi esterni (**totali** in testa al sondaggio inteso come volume di terreno e al suo interno **efficaci** dopo tale quota) ed effettuando perciò le corrispondenti detrazioni dallo **sforzo litostatico totale** e contributi sullo **sforzo litostatico efficace**.</summary>
    Sub DatiQuotaZ(ByVal z As MatCoordLim, ByVal cgt As Double, ByVal cgf As Double, ByRef sv As Double, ByRef pn As Double, ByRef ite As Integer, ByRef ifa As Integer)
    ''' <summary>Restituisce la coordinata Z più elevata (maggiore del p.c.) tra tutte le tracce di falda (o quella del p.c.).</summary>
    Function ZMax() As Double
    ''' <summary>Restituisce la coordinata Z meno elevata dei limiti inferiori degli strati.</summary>
    Function ZMin() As Double
    ''' <summary>Restituisce il piano campagna (cfr.proprietà ZCampagna) meno elevato della sommità tra gli strati.</summary>
    Function ZCampagna() As Double
    ''' <summary>Restituisce nelle variabili passate per ferimento z0 e z1 la quota superiore e quella inferiore , rispettivamente, limiti dello strato di indice i.</summary>
    ''' <param name="i">L'indice dello strato (#casuale).</param>
    ''' <param name="z0">Il limite superiore dello strato (parametro di uscita).</param>
    ''' <param name="z1">Il limite inferiore dello strato (parametro di uscita).</param>
    Sub ZStratoInd(ByVal i As Integer, ByRef z0 As Double, ByRef z1 As Double)
    ''' <summary>Restituisce nelle variabili passate per ferimento z0 e z1 le quote tra cui interpolare per ottenere la quota della falda di indice i.</summary>
    ''' <param name="i">L'indice della falda idrica (#casuale).</param>
    ''' <param name="z0">Il limite superiore dell&#39;intervallo di interpolazione cui è associata il dato di monte (falde ascendenti) o di valle (falde discendenti).</param>
    ''' <param name="z1">Il limite inferiore dell&#39;intervallo di interpolazione cui è associata il dato di monte (falde discendenti) o di valle (falde ascendenti).</param>
    Sub ZFaldaInd(ByVal i As Integer, ByRef z0 As Double, ByRef z1 As Double)
End Interface
