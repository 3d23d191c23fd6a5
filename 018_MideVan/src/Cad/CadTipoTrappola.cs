using System;

namespace MideVan {
    /// <summary>
    /// Tipi di trappola (aggancio del puntatore) del disegno.
    /// </summary>
    /// <remarks>
    /// Ele: elementi del disegno; Griglia: nodi della griglia; Ortogonale: direzioni orizzontale e
    /// verticale; Cos: linee di costruzione; Pro: prolungamenti. I nomi dopo il primo di ogni
    /// valore sono sinonimi usati dai chiamanti.
    /// </remarks>
    public enum CadTipoTrappola {
        EleIntersezione,
        ElePerpendicolare,
        EleVicino,
        ElePuntiMedi,
        EleNodi,
        Griglia,
        GrigliaIntEle,
        GrigliaIntCos,
        GrigliaIntPro,
        Ortogonale,
        OrtogonaleIntEle,
        OrtogonaleIntGri,
        CosNodi,
        CosVicino,
        CosIntersezione,
        CosPerpendicolare,
        ProIntersezione,
        ProPerpendicolare,
        Intersezione = EleIntersezione, PuntoInt2Segm = EleIntersezione, Tangente = EleIntersezione,
        Perpendicolare = ElePerpendicolare, Perpendenicolare = ElePerpendicolare, Normale = ElePerpendicolare,
        Vicino = EleVicino,
        PuntoMedio = ElePuntiMedi, MezzoSegmento = ElePuntiMedi,
        Nodo = EleNodi, NodoGeometria = EleNodi, PuntoNodo = EleNodi,
        PuntoGriglia = Griglia, GrigliaX = GrigliaIntEle, GrigliaY = GrigliaIntCos, GrigliaIntersezione = GrigliaIntPro,
        Angolare = Ortogonale, VerticalOrizzontale = Ortogonale,
        Dinamica = ProIntersezione, SegmentoDinamica = ProPerpendicolare
    }
}
