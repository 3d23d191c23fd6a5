using System;
using System.Globalization;

namespace MideVan
{
    /// <summary>
    /// Unità di misura: opzioni di scrittura di numeri, simboli e misure (numero seguito dal
    /// simbolo dell'unità).
    /// </summary>
    public static partial class UMis
    {
        /// <summary>
        /// Opzioni di scrittura di un numero.
        /// </summary>
        [Serializable]
        public partial class OpzTestoNumero
        {
            /// <summary>
            /// Criterio di arrotondamento del numero scritto.
            /// </summary>
            public enum MetodoArrotondamento
            {
                /// <summary>Nessun arrotondamento: il numero come è.</summary>
                Nessuno = 0, Libero = 0,
                /// <summary>Numero fisso di cifre decimali (Decimali).</summary>
                Decimali = 1, CifreDecimali = 1, ClassicoNDecimali = 1, X_aDecimale = 1, ultimo_decimale = 1,
                Base = 1, Normale = 1, Matematico = 1, A_NMatematico = 1, Round = 1, ArrRound = 1, Rotondo = 1,
                Arrotondamento = 1, Simmetrico = 1, Commerciale = 1, Strofinamento = 1, Tombola = 1,
                /// <summary>Numero fisso di cifre significative (CifreSignificative).</summary>
                CifreSignificative = 2, NSignificativeZt = 2, precisione = 2,
                /// <summary>Arrotondato alla potenza di dieci OrdineBase (-2: al centesimo).</summary>
                OrdineBase = 3, oArr = 3,
                /// <summary>Come OrdineBase, senza gli zeri finali dei decimali.</summary>
                Ottimizzato = 4, OttimizzazioneBirrario = 4, Intelligente = 4, Partenza = 4,
                /// <summary>Arrotondato all'intero.</summary>
                Intero = 5,
                /// <summary>Troncato a Decimali cifre decimali.</summary>
                Tronca = 6, TroncaNumero = 6, ATroncoFisso = 6, ArrTroncaStampa = 6, ArrotondaDifetto = 6,
                /// <summary>Arrotondato per eccesso (lontano dallo zero) a Decimali cifre decimali.</summary>
                PerEccesso = 7, precisoPerEccesso = 7, Per_Eccesso = 7
            }

            private MetodoArrotondamento m_met;
            private int m_cif;

            public OpzTestoNumero()
                : this(MetodoArrotondamento.Decimali, 2)
            {
            }

            public OpzTestoNumero(MetodoArrotondamento met, int cif)
            {
                m_met = met;
                Cifre = cif;
            }

            public MetodoArrotondamento Metodo
            {
                get { return m_met; }
                set { m_met = value; }
            }

            /// <summary>
            /// Numero di cifre decimali o significative, secondo il metodo.
            /// </summary>
            public int Cifre
            {
                get { return m_met == MetodoArrotondamento.CifreSignificative ? m_sig : m_cif; }
                set { if (m_met == MetodoArrotondamento.CifreSignificative) m_sig = value; else m_cif = value; }
            }

            /// <summary>
            /// Scrive il numero secondo le opzioni, con la cultura corrente.
            /// </summary>
            public string Testo(double v)
            {
                if (double.IsNaN(v) || double.IsInfinity(v))
                    return v.ToString(CultureInfo.CurrentCulture);
                int nd = Math.Max(0, m_cif);
                double f = Math.Pow(10.0, Math.Min(nd, 15));
                switch (m_met)
                {
                    case MetodoArrotondamento.Nessuno:
                        return v.ToString("G15", CultureInfo.CurrentCulture);
                    case MetodoArrotondamento.CifreSignificative:
                        // Le cifre decimali sono quelle che restano dopo le cifre intere del numero:
                        // 1234.5 con 2 cifre significative dà 1200, 0.012345 dà 0.012.
                        v = Mat.ArrotondaACifraSignificativa(v, m_sig);
                        nd = 0;
                        if (v != 0)
                            nd = Math.Max(0, Math.Max(m_sig, 1) - 1 - (int)Math.Floor(Math.Log10(Math.Abs(v))));
                        break;
                    case MetodoArrotondamento.OrdineBase:
                    case MetodoArrotondamento.Ottimizzato:
                        // Con OrdineBase -2, 1.2345 diventa 1.23 (Ottimizzato: 1.20 diventa 1.2).
                        double p = Math.Pow(10.0, m_ord);
                        v = Math.Round(v / p, MidpointRounding.AwayFromZero) * p;
                        nd = Math.Max(0, -m_ord);
                        break;
                    case MetodoArrotondamento.Intero:
                        v = Math.Round(v, MidpointRounding.AwayFromZero);
                        nd = 0;
                        break;
                    case MetodoArrotondamento.Tronca:
                        v = Math.Truncate(v * f) / f;
                        break;
                    case MetodoArrotondamento.PerEccesso:
                        v = Math.Sign(v) * Math.Ceiling(Math.Abs(v) * f) / f;
                        break;
                }
                string s = v.ToString("F" + Math.Min(nd, 15).ToString(CultureInfo.InvariantCulture), CultureInfo.CurrentCulture);
                if (m_met == MetodoArrotondamento.Ottimizzato && nd > 0)
                    s = s.TrimEnd('0').TrimEnd(CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator.ToCharArray());
                return s;
            }
        }

        /// <summary>
        /// Opzioni di scrittura del simbolo di un'unità di misura.
        /// </summary>
        [Serializable]
        public partial class OpzTestoSimbolo
        {
            /// <summary>
            /// Parentesi che racchiudono il simbolo.
            /// </summary>
            public enum TipoParentesi
            {
                Nessuna = 0,
                Tonde = 1,
                Quadre = 2
            }

            private TipoParentesi m_par;

            public OpzTestoSimbolo()
                : this(TipoParentesi.Nessuna)
            {
            }

            public OpzTestoSimbolo(TipoParentesi par)
            {
                m_par = par;
            }

            /// <summary>
            /// Scrive il simbolo secondo le opzioni.
            /// </summary>
            public string Testo(string simbolo)
            {
                switch (m_par)
                {
                    case TipoParentesi.Tonde:
                        return "(" + simbolo + ")";
                    case TipoParentesi.Quadre:
                        return "[" + simbolo + "]";
                    default:
                        return simbolo;
                }
            }
        }

        /// <summary>
        /// Opzioni di scrittura di una misura: numero, simbolo e separatore tra i due.
        /// </summary>
        [Serializable]
        public partial class OpzTesto
        {
            private OpzTestoNumero m_num;
            private OpzTestoSimbolo m_sim;
            private string m_sep;

            public OpzTesto()
                : this(new OpzTestoNumero(), new OpzTestoSimbolo())
            {
            }

            public OpzTesto(OpzTestoNumero num, OpzTestoSimbolo sim)
            {
                m_num = num;
                m_sim = sim;
                m_sep = " ";
            }

            /// <summary>
            /// Opzioni predefinite: due decimali, simbolo senza parentesi separato da uno
            /// spazio. Ogni lettura crea un oggetto nuovo, che il chiamante può modificare.
            /// </summary>
            public static OpzTesto Predefinito
            {
                get { return new OpzTesto(); }
            }

            public OpzTestoNumero OpzioniNumero
            {
                get { return m_num; }
                set { m_num = value; }
            }

            public OpzTestoSimbolo OpzioniSimbolo
            {
                get { return m_sim; }
                set { m_sim = value; }
            }

            public string Separatore
            {
                get { return m_sep; }
                set { m_sep = value; }
            }

            /// <summary>
            /// Scrive il numero seguito dal simbolo; senza simbolo scrive il solo numero.
            /// </summary>
            public string Testo(double v, string simbolo)
            {
                string s = m_num.Testo(v);
                if (string.IsNullOrEmpty(simbolo))
                    return s;
                return s + m_sep + m_sim.Testo(simbolo);
            }
        }
    }
}
