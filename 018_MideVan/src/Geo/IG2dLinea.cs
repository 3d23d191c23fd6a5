using System;

namespace MideVan
{
    /// <summary>
    /// Linea piana definita da una sequenza di punti caratteristici.
    /// </summary>
    public interface IG2dLinea : ICloneable
    {
        /// <summary>
        /// Numero dei punti caratteristici.
        /// </summary>
        int PcNum { get; }

        /// <summary>
        /// Punto caratteristico i-esimo.
        /// </summary>
        G2dPunto this[int i] { get; set; }

        double Lunghezza();

        /// <summary>
        /// True se la linea interseca il segmento p0p1.
        /// </summary>
        bool Interseca(G2dPunto p0, G2dPunto p1);

        /// <summary>
        /// Intersezioni con il segmento p0p1, aggiunte a ip; restituisce il loro numero.
        /// </summary>
        int Interseca(G2dPunto p0, G2dPunto p1, G2dInsPunti ip);

        /// <summary>
        /// Intersezioni con la retta (pr, vr), o con il raggio da pr se rag è True, aggiunte a ip;
        /// restituisce il loro numero.
        /// </summary>
        int Interseca(G2dPunto pr, G2dVettore vr, G2dInsPunti ip, bool rag);
    }

    /// <summary>
    /// Regione piana limitata.
    /// </summary>
    public interface IG2dArea
    {
        double Area();

        double Perimetro();
    }

    /// <summary>
    /// Linea chiusa che delimita un'area.
    /// </summary>
    public interface IG2dLineaChiusa : IG2dLinea, IG2dArea
    {
    }
}
