using System;
using System.Drawing;

namespace MideVan {
    /// <summary>
    /// Blocco di elementi grafici a cui si aggiungono segmenti e poligoni (per esempio i simboli
    /// composti, come le frecce dei carichi); ogni disegno lo è.
    /// </summary>
    public interface ICadBlocco {
        void AggiungiSegmento(G2dPunto p0, G2dPunto p1, string idati = "", Color colore = default(Color), int stile = -1);

        void AggiungiPoligono(G2dPoligono pol, string idati = "", Color colore = default(Color), int stileTratto = -1, int stileRetino = -1);
    }

    /// <summary>
    /// Disegno a cui si aggiungono elementi grafici. Gli elementi vanno nel livello attivo;
    /// idati è la stringa di informazioni associata all'elemento; colore vuoto e stile -1
    /// indicano il colore e lo stile attivi.
    /// </summary>
    public interface ICadDisegno : ICadBlocco {
        /// <summary>
        /// Stili del disegno.
        /// </summary>
        CadInsStili Stili { get; }

        /// <summary>
        /// Livelli del disegno.
        /// </summary>
        CadInsLivelli Livelli { get; }

        /// <summary>
        /// Imposta la scala del disegno (unità reali per millimetro di foglio) e l'origine.
        /// </summary>
        void ImpostaScala(double scala, double x0, double y0);

        /// <summary>
        /// Lunghezza reale corrispondente alla lunghezza l sul foglio [mm].
        /// </summary>
        double LunghezzaRealeDaFoglio(double l);

        /// <summary>
        /// Lunghezza reale corrispondente alla lunghezza l espressa nelle dimensioni di stile dim.
        /// </summary>
        double LunghezzaRealeDaStile(double l, Cad.DimensioniStile dim);

        void SvuotaLivelloAttivo();

        void SvuotaLivelliEStili();

        void AggiungiPolilinea(G2dPolilinea pl, string idati = "", Color colore = default(Color), int stile = -1);

        void AggiungiCerchio(G2dPunto c, double r, string idati = "", Color colore = default(Color), int stileTratto = -1, int stileRetino = -1);

        /// <summary>
        /// Arco da p0 a p1 passante per pm.
        /// </summary>
        void AggiungiArco(G2dPunto p0, G2dPunto pm, G2dPunto p1, string idati = "", Color colore = default(Color), int stile = -1);

        /// <summary>
        /// Testo nel punto p, ruotato dell'angolo [rad].
        /// </summary>
        void AggiungiTesto(G2dPunto p, string testo, double angolo = 0.0, G2d.Allineamento all = default(G2d.Allineamento),
            string idati = "", Color colore = default(Color), int stile = -1);

        /// <summary>
        /// Testo nella casella di vertice p, base b e altezza h.
        /// </summary>
        void AggiungiCasellaTesto(G2dPunto p, double b, double h, string testo, double angolo, G2d.Allineamento all,
            Cad.MCAdattamento ada, G2d.MarginiRett mar, string idati = "", Color colore = default(Color), int stile = -1);

        /// <summary>
        /// Quota della distanza tra p0 e p1, con la linea di quota per pq; il testo è la misura.
        /// </summary>
        void AggiungiQuota(G2dPunto p0, G2dPunto p1, G2dPunto pq, Cad.TipoQuota tipo, G2d.Allineamento all,
            string idati = "", Color colore = default(Color), int stile = -1);

        /// <summary>
        /// Quota della distanza tra p0 e p1, con la linea di quota per pq e il testo dato.
        /// </summary>
        void AggiungiQuota(G2dPunto p0, G2dPunto p1, G2dPunto pq, Cad.TipoQuota tipo, string testo, G2d.Allineamento all,
            string idati = "", Color colore = default(Color), int stile = -1);

        /// <summary>
        /// Vettore v applicato in p: con la coda in p se coda è True, con la punta altrimenti.
        /// </summary>
        void AggiungiVettore(G2dPunto p, G2dVettore v, bool coda, string testo, G2d.Allineamento all,
            string idati = "", Color colore = default(Color), int stile = -1);

        /// <summary>
        /// Aggiunge un elemento grafico: un CadElemento, classe del progetto Visual Basic del
        /// disegno, che questa libreria non vede.
        /// </summary>
        void AggiungiElemento(object ele);

        /// <summary>
        /// Immagine del disegno larga lar pixel (l'altezza segue le proporzioni del disegno).
        /// </summary>
        Bitmap ImmagineBitmap(int lar);

        /// <summary>
        /// Scrive il disegno nel file DXF nf.
        /// </summary>
        void EsportaDxf(string nf, Cad.OpzEsportaDxf opz);
    }
}
