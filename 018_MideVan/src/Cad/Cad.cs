using System;

namespace MideVan {
    /// <summary>
    /// Modulo Cad: tipi comuni del disegno.
    /// </summary>
    /// <remarks>Nelle enumerazioni i nomi dopo il primo di ogni valore sono sinonimi usati dai chiamanti.</remarks>
    public static partial class Cad {
        /// <summary>
        /// Unità in cui sono espresse le dimensioni di uno stile (spessori, altezze dei testi).
        /// </summary>
        public enum DimensioniStile {
            /// <summary>Millimetri sul foglio stampato.</summary>
            dimFoglio,
            /// <summary>Unità reali del disegno.</summary>
            InMetri,
            /// <summary>Punti tipografici (1/72 di pollice) sul foglio stampato.</summary>
            AssolutoPS,
            Paper = dimFoglio, UnitaFoglio = dimFoglio, InMillimetri = dimFoglio, mm = dimFoglio,
            PuntiSuDisegnoStampato = AssolutoPS, InPunti = AssolutoPS
        }

        /// <summary>
        /// Adattamento di un testo alla sua casella.
        /// </summary>
        public enum MCAdattamento {
            /// <summary>Il testo è ridotto se non entra nella casella.</summary>
            Riduci,
            /// <summary>Il testo è ingrandito fino a riempire la casella.</summary>
            Espandi,
            /// <summary>Il testo è scalato per riempire esattamente la casella.</summary>
            Adatta,
            /// <summary>Il testo mantiene la sua altezza.</summary>
            Libero,
            Ridocasella = Riduci, Scalacasella = Riduci,
            Espandibile = Espandi,
            AdattaTesto = Adatta, Ridimensiona = Adatta, Scala = Adatta, ScalaOrizVert = Adatta, Verticale_Adatta = Adatta,
            XAltezza = Adatta, Font = Adatta,
            SciegliLibero = Libero, AltoVincolato = Libero, DentroSxAltoBasso = Libero
        }

        /// <summary>
        /// Tipo di quota.
        /// </summary>
        public enum TipoQuota {
            Allineata,
            Orizzontale,
            Verticale,
            Circoscritta,
            Lineare = Allineata, MisuraSkew = Allineata
        }

        /// <summary>
        /// Punta delle frecce di quote e vettori.
        /// </summary>
        public enum TipoPuntaFreccia {
            FrecciaPiena,
            Chiusa_30_deg,
            Obliqua,
            Pallino,
            PuntoQuota,
            daDxSoloDuaLinee
        }

        /// <summary>
        /// Disposizione del testo di quote e vettori.
        /// </summary>
        public enum TipoDisposizioneTesto {
            /// <summary>Testo sempre leggibile (mai capovolto).</summary>
            Lettura,
            /// <summary>Testo allineato alla linea.</summary>
            Allineato
        }

        /// <summary>
        /// Tacche delle quote connesse.
        /// </summary>
        public enum TipoTacca {
            Verticale,
            Obliqua
        }

        /// <summary>
        /// Tipo di scala graduata.
        /// </summary>
        public enum TipoScalaGraduata {
            Quantita,
            Lunghezza
        }

        /// <summary>
        /// Opzioni di esportazione in formato DXF.
        /// </summary>
        [Serializable()]
        public sealed class OpzEsportaDxf {
            private Boolean m_er = true;
            /// <summary>
            /// Stabilisce se esportare i retini.
            /// </summary>
            public Boolean EsportaRetini {
                get { return m_er; }
                set { m_er = value; }
            }
        }

        /// <summary>
        /// Opzioni con cui gli elementi sono disegnati.
        /// </summary>
        [Serializable()]
        public sealed class OpzDisegno {
        }
    }
}
