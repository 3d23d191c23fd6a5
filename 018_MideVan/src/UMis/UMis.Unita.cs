using System;
using System.Collections.Generic;

namespace MideVan
{
    /// <summary>
    /// Dimensioni fisiche, unità di misura di ciascuna e conversioni tra unità.
    /// Le unità di una dimensione sono indicizzate: l'indice 0 è l'unità in cui il programma
    /// tiene i valori (cm, daN, daN/cm², daN/cm³, cm/s, gradi, s, ...), gli indici da 1 in poi
    /// sono le unità che si possono scegliere (le enumerazioni Unita* ne danno i nomi). Lo stesso
    /// indice è quello che le convenzioni (UMisConvenzioni.IndiceTipologia) e i controlli di
    /// immissione usano: questi mostrano il valore nell'unità del loro indice.
    /// </summary>
    public static partial class UMis
    {
        /// <summary>
        /// Dimensione fisica di una grandezza. Più nomi indicano la stessa dimensione.
        /// </summary>
        public enum Dimensione
        {
            Nessuna = 0,
            a_Nessuna = 0,
            NoDimensione = 0,
            Adimensionale = 0,
            Uno = 0,
            AngoloPiano = 1,
            Angolo = 1,
            LengthL = 1,
            Lunghezza = 2,
            c_Cinematica = 2,
            Area = 3,
            Volume = 4,
            Massa = 5,
            Forza = 6,
            Coppia = 7,
            CoppiaXForza = 7,
            /// <summary>Forza per unità di lunghezza (carico lineare).</summary>
            Forza_Lunghezza = 8,
            MassaLineare = 8,
            Pressione = 9,
            PesoDiVolume = 10,
            PesoDiVol = 10,
            p_PesoVolMassa = 10,
            Velocita = 11,
            m_Velocita = 11,
            Accelerazione = 12,
            Tempo = 13,
            l_Tempo = 13,
            InversoPressione = 14
        }

        /// <summary>
        /// Tipo di una grandezza (indicazione che accompagna la dimensione, senza effetto sulle
        /// unità). Più nomi indicano lo stesso tipo.
        /// </summary>
        public enum TipoDimensione
        {
            Nessuna = 0,
            Nessuno = 0,
            Normale = 0,
            Standard = 0,
            Nominale = 0,
            Generico = 0,
            Free = 0,
            Reale = 0,
            Grandezza = 0,
            Relativa = 1,
            Geometrica = 2,
            Distanza = 2,
            mm_Lunghezza = 2,
            Prodotto = 3,
            GrandezzaDerivata = 3,
            Tsistema = 3,
            Piccolo = 4,
            Infinito = 5
        }

        /// <summary>Unità di lunghezza (indici delle unità della dimensione Lunghezza).</summary>
        public enum UnitaLunghezza
        {
            Metro = 1, Metri = 1, MetroDecimale = 1, MetriDecimali = 1, m = 1,
            Centimetro = 2, Centimetri = 2, CentimetroDecimale = 2, cm = 2,
            Millimetro = 3, Millimetri = 3, mm = 3
        }

        /// <summary>Unità di superficie.</summary>
        public enum UnitaSuperficie
        {
            MetroQuadro = 1, CentimetroQuadro = 2, MillimetroQuadro = 3
        }

        /// <summary>Unità di pressione e di tensione.</summary>
        public enum UnitaPressione
        {
            kPa = 1, MPa = 2, daN_cmq = 3, kg_cmq = 4, kgcm2 = 4, N_mmq = 5, daN_mmq = 6
        }

        /// <summary>Unità di peso di volume.</summary>
        public enum UnitaPesoDiVolume
        {
            kN_mc = 1, kNmq = 1, daN_mc = 2, N_mc = 3, kg_mc = 4, t_mc = 5, gcmq = 6, daN_cmc = 7
        }

        /// <summary>Unità di velocità.</summary>
        public enum UnitaVelocita
        {
            mm_s = 1, m_s = 2, mPerSec = 2, mDivS = 2, kmDivS = 3
        }

        /// <summary>Unità di accelerazione.</summary>
        public enum UnitaAccelerazione
        {
            mOverSec2 = 1, g = 2
        }

        /// <summary>Unità di carico lineare (forza per unità di lunghezza).</summary>
        public enum UnitaCaricoLineare
        {
            kN_metro = 1, daN_metro = 2, N_metro = 3, Chilogrammi_metro = 4, grammi_metro = 5
        }

        private struct Unita
        {
            public readonly string Simbolo;
            public readonly double Fattore;

            public Unita(string simbolo, double fattore)
            {
                Simbolo = simbolo;
                Fattore = fattore;
            }
        }

        private const double G = 9.80665;

        // Per ogni dimensione: simbolo e valore dell'unità in m, kN, kPa, s; l'unità 0 è quella del
        // programma.
        private static readonly Dictionary<Dimensione, Unita[]> s_uni = new Dictionary<Dimensione, Unita[]>
        {
            { Dimensione.Nessuna, new[] { new Unita("", 1.0) } },
            { Dimensione.AngoloPiano, new[] { new Unita("°", 1.0), new Unita("°", 1.0), new Unita("rad", 180.0 / Math.PI) } },
            { Dimensione.Lunghezza, new[] { new Unita("cm", 0.01), new Unita("m", 1.0), new Unita("cm", 0.01), new Unita("mm", 0.001) } },
            { Dimensione.Area, new[] { new Unita("cm²", 1e-4), new Unita("m²", 1.0), new Unita("cm²", 1e-4), new Unita("mm²", 1e-6) } },
            { Dimensione.Volume, new[] { new Unita("cm³", 1e-6), new Unita("m³", 1.0), new Unita("cm³", 1e-6) } },
            { Dimensione.Massa, new[] { new Unita("kg", 1e-3), new Unita("t", 1.0), new Unita("kg", 1e-3) } },
            { Dimensione.Forza, new[] { new Unita("daN", 0.01), new Unita("kN", 1.0), new Unita("daN", 0.01), new Unita("N", 0.001), new Unita("kgf", G / 1000.0), new Unita("tf", G) } },
            { Dimensione.Coppia, new[] { new Unita("daNcm", 1e-4), new Unita("kNm", 1.0), new Unita("daNm", 0.01), new Unita("Nm", 0.001), new Unita("kgfm", G / 1000.0), new Unita("tfm", G) } },
            { Dimensione.Forza_Lunghezza, new[] { new Unita("daN/cm", 1.0), new Unita("kN/m", 1.0), new Unita("daN/m", 0.01), new Unita("N/m", 0.001), new Unita("kgf/m", G / 1000.0), new Unita("gf/m", G / 1e6) } },
            { Dimensione.Pressione, new[] { new Unita("daN/cm²", 100.0), new Unita("kPa", 1.0), new Unita("MPa", 1000.0), new Unita("daN/cm²", 100.0), new Unita("kgf/cm²", G * 10.0), new Unita("N/mm²", 1000.0), new Unita("daN/mm²", 10000.0) } },
            { Dimensione.PesoDiVolume, new[] { new Unita("daN/cm³", 1e4), new Unita("kN/m³", 1.0), new Unita("daN/m³", 0.01), new Unita("N/m³", 0.001), new Unita("kgf/m³", G / 1000.0), new Unita("tf/m³", G), new Unita("gf/cm³", G), new Unita("daN/cm³", 1e4) } },
            { Dimensione.Velocita, new[] { new Unita("cm/s", 0.01), new Unita("mm/s", 0.001), new Unita("m/s", 1.0), new Unita("km/s", 1000.0) } },
            { Dimensione.Accelerazione, new[] { new Unita("m/s²", 1.0), new Unita("m/s²", 1.0), new Unita("g", G) } },
            { Dimensione.Tempo, new[] { new Unita("s", 1.0), new Unita("s", 1.0), new Unita("min", 60.0), new Unita("h", 3600.0) } },
            { Dimensione.InversoPressione, new[] { new Unita("1/kPa", 1.0), new Unita("1/kPa", 1.0), new Unita("1/MPa", 0.001) } }
        };

        private static Unita UnitaDi(Dimensione dim, int indice)
        {
            Unita[] u;
            if (!s_uni.TryGetValue(dim, out u))
                return new Unita("", 1.0);
            return (indice >= 0 && indice < u.Length) ? u[indice] : u[0];
        }

        /// <summary>
        /// Simbolo dell'unità di indice dato tra le unità della grandezza (un indice che la
        /// grandezza non ha dà l'unità del programma).
        /// </summary>
        public static string SimboloUnita(UMisGrandezza gr, int indice)
        {
            return UnitaDi(gr == null ? Dimensione.Nessuna : gr.Dimensione, indice).Simbolo;
        }

        /// <summary>
        /// Indice della prima unità scelta (da 1 in poi) della dimensione con il simbolo dato;
        /// 0 se non c'è.
        /// </summary>
        public static int IndiceUnita(Dimensione dim, string simbolo)
        {
            Unita[] u;
            if (s_uni.TryGetValue(dim, out u))
                for (int i = 1; i < u.Length; i++)
                    if (u[i].Simbolo == simbolo)
                        return i;
            return 0;
        }

        /// <summary>
        /// Indice dell'unità scelta (da 1 in poi) più piccola della dimensione; 0 se non ce n'è.
        /// </summary>
        public static int IndiceUnitaMinima(Dimensione dim)
        {
            Unita[] u;
            int im = 0;
            if (s_uni.TryGetValue(dim, out u))
                for (int i = 1; i < u.Length; i++)
                    if (im == 0 || u[i].Fattore < u[im].Fattore)
                        im = i;
            return im;
        }

        /// <summary>
        /// Converte v dall'unità di indice da all'unità di indice a della dimensione (tra unità
        /// uguali il valore resta com'è).
        /// </summary>
        public static double Converti(double v, Dimensione dim, int da, int a)
        {
            double fda = UnitaDi(dim, da).Fattore, fa = UnitaDi(dim, a).Fattore;
            return fda == fa ? v : v * fda / fa;
        }

        public static double ConvertiLunghezza(double v, UnitaLunghezza da, UnitaLunghezza a)
        {
            return Converti(v, Dimensione.Lunghezza, (int)da, (int)a);
        }

        public static double ConvertiSuperficie(double v, UnitaSuperficie da, UnitaSuperficie a)
        {
            return Converti(v, Dimensione.Area, (int)da, (int)a);
        }

        public static double ConvertiPressione(double v, UnitaPressione da, UnitaPressione a)
        {
            return Converti(v, Dimensione.Pressione, (int)da, (int)a);
        }

        public static double ConvertiPesoDiVolume(double v, UnitaPesoDiVolume da, UnitaPesoDiVolume a)
        {
            return Converti(v, Dimensione.PesoDiVolume, (int)da, (int)a);
        }

        public static double ConvertiVelocita(double v, UnitaVelocita da, UnitaVelocita a)
        {
            return Converti(v, Dimensione.Velocita, (int)da, (int)a);
        }

        public static double ConvertiAccelerazione(double v, UnitaAccelerazione da, UnitaAccelerazione a)
        {
            return Converti(v, Dimensione.Accelerazione, (int)da, (int)a);
        }

        public static double ConvertiCaricoLineare(double v, UnitaCaricoLineare da, UnitaCaricoLineare a)
        {
            return Converti(v, Dimensione.Forza_Lunghezza, (int)da, (int)a);
        }

        public partial class OpzTestoNumero
        {
            /// <summary>Indicatori di scrittura (nessuno in uso).</summary>
            [Flags]
            public enum Bandiere
            {
                Nessuna = 0
            }

            private int m_sig = 6;
            private int m_ord = -1;
            private Bandiere m_ban;

            /// <summary>
            /// Opzioni complete: metodo, cifre decimali, cifre significative, ordine di
            /// grandezza della cifra a cui si arrotonda (-2: centesimi) e indicatori.
            /// </summary>
            public OpzTestoNumero(MetodoArrotondamento met, short decimali, short cifre, int ordineBase, Bandiere bandiere)
                : this(met, decimali, cifre, ordineBase)
            {
                m_ban = bandiere;
            }

            public OpzTestoNumero(MetodoArrotondamento met, short decimali, short cifre, int ordineBase)
            {
                m_met = met;
                m_cif = decimali;
                m_sig = cifre;
                m_ord = ordineBase;
            }

            public MetodoArrotondamento Arrotondamento
            {
                get { return m_met; }
                set { m_met = value; }
            }

            public int Decimali
            {
                get { return m_cif; }
                set { m_cif = value; }
            }

            public int CifreSignificative
            {
                get { return m_sig; }
                set { m_sig = value; }
            }

            /// <summary>
            /// Esponente della potenza di dieci a cui si arrotonda con i metodi OrdineBase e
            /// Ottimizzato (-2: al centesimo).
            /// </summary>
            public int OrdineBase
            {
                get { return m_ord; }
                set { m_ord = value; }
            }
        }
    }

    public partial class UMisConvenzioni
    {
        /// <summary>
        /// Indice, tra le unità della grandezza della tipologia, dell'unità in cui le
        /// convenzioni la scrivono (l'unità del sistema).
        /// </summary>
        public int IndiceTipologia(Tipologia tip)
        {
            UMisGrandezza gr = Grandezza(tip);
            return UMis.IndiceUnita(gr.Dimensione, m_sis.Simbolo(gr));
        }

        /// <summary>Come IndiceTipologia.</summary>
        public int get_IndiceTipologia(Tipologia tip)
        {
            return IndiceTipologia(tip);
        }

        /// <summary>
        /// Indice dell'unità in cui le convenzioni scrivono la dimensione data: le grandezze di
        /// tipo Piccolo (per esempio il d50 di un terreno) nell'unità più piccola della
        /// dimensione, le altre nell'unità del sistema.
        /// </summary>
        public int IndiceTipologia(UMis.Dimensione dim, UMis.TipoDimensione tipo)
        {
            if (tipo == UMis.TipoDimensione.Piccolo)
                return UMis.IndiceUnitaMinima(dim);
            return UMis.IndiceUnita(dim, m_sis.Simbolo(new UMisGrandezza(string.Empty, dim, tipo, 1.0)));
        }

        /// <summary>Unità delle tensioni.</summary>
        public UMis.UnitaPressione UMTensioni
        {
            get { return (UMis.UnitaPressione)IndiceTipologia(Tipologia.Tensione); }
        }

        /// <summary>Unità dei pesi di volume.</summary>
        public UMis.UnitaPesoDiVolume UMPesiDiVolume
        {
            get { return (UMis.UnitaPesoDiVolume)IndiceTipologia(Tipologia.PesoDiVolume); }
        }
    }
}
