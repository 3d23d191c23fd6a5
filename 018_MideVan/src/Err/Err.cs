using System;
using Microsoft.VisualBasic.CompilerServices;

namespace MideVan
{
    /// <summary>
    /// Modulo degli errori: livelli di gravità, dati di un errore segnalato e testi standard
    /// dei messaggi di errore sui dati.
    /// </summary>
    [StandardModule]
    public static partial class Err
    {
        /// <summary>
        /// Livello di gravità di un errore, dal più lieve al più grave.
        /// </summary>
        public enum LivelloErrore
        {
            Avviso = 0,
            Basso = 1,
            Errore = 2,
            Alto = 3,
            Grave = 4,
            GrossoImpatto = 5,
            Fatale = 6,
            BUG = 7
        }

        /// <summary>
        /// Dati di un errore segnalato: testo, titolo (vuoto per quello del programma) e livello.
        /// Viaggia, per esempio, come UserState di BackgroundWorker.ReportProgress.
        /// </summary>
        [Serializable]
        public class DatiErrore
        {
            private string m_testo;
            private string m_titolo;
            private LivelloErrore m_liv;

            public DatiErrore(string testo, string titolo, LivelloErrore liv)
            {
                m_testo = testo;
                m_titolo = titolo;
                m_liv = liv;
            }

            public string Testo { get { return m_testo; } }
            public string Titolo { get { return m_titolo; } }
            public LivelloErrore Livello { get { return m_liv; } }

            public override string ToString()
            {
                return m_testo;
            }
        }

        // ********************************************************************
        // Testi standard degli errori
        // ********************************************************************

        /// <summary>
        /// Testo dell'errore di indice non valido.
        /// </summary>
        public static string StringaErrIndiceInadatto(int i)
        {
            return string.Format("Indice {0} non valido.", i);
        }

        /// <summary>
        /// Testo dell'errore di numero non valido; il valore è scritto con la sua unità.
        /// </summary>
        public static string StringaErrNumeroInadatto(double v, UMisGrandezza g)
        {
            return string.Format("Valore {0} non valido.", TestoMisura(v, g));
        }

        /// <summary>
        /// Testo dell'errore di numero inferiore al limite minimo.
        /// </summary>
        public static string StringaErrNumeroOltreLimiteInf(double v, double vmin, UMisGrandezza g)
        {
            return string.Format("Valore {0} inferiore al minimo ammesso {1}.", TestoMisura(v, g), TestoMisura(vmin, g));
        }

        /// <summary>
        /// Come il precedente, con il testo msg anteposto al messaggio.
        /// </summary>
        public static string StringaErrNumeroOltreLimiteInf(double v, double vmin, UMisGrandezza g, string msg)
        {
            return Anteponi(msg, StringaErrNumeroOltreLimiteInf(v, vmin, g));
        }

        /// <summary>
        /// Testo dell'errore di numero superiore al limite massimo.
        /// </summary>
        public static string StringaErrNumeroOltreLimiteSup(double v, double vmax, UMisGrandezza g)
        {
            return string.Format("Valore {0} superiore al massimo ammesso {1}.", TestoMisura(v, g), TestoMisura(vmax, g));
        }

        /// <summary>
        /// Come il precedente, con il testo msg anteposto al messaggio.
        /// </summary>
        public static string StringaErrNumeroOltreLimiteSup(double v, double vmax, UMisGrandezza g, string msg)
        {
            return Anteponi(msg, StringaErrNumeroOltreLimiteSup(v, vmax, g));
        }

        /// <summary>
        /// Testo dell'errore di numero esterno all'intervallo [vmin, vmax].
        /// </summary>
        public static string StringaErrNumeroOltreLimiti(double v, double vmin, double vmax, UMisGrandezza g)
        {
            return string.Format("Valore {0} esterno all'intervallo ammesso [{1}; {2}].", TestoMisura(v, g), TestoMisura(vmin, g), TestoMisura(vmax, g));
        }

        /// <summary>
        /// Come il precedente, con il testo msg anteposto al messaggio.
        /// </summary>
        public static string StringaErrNumeroOltreLimiti(double v, double vmin, double vmax, UMisGrandezza g, string msg)
        {
            return Anteponi(msg, StringaErrNumeroOltreLimiti(v, vmin, vmax, g));
        }

        /// <summary>
        /// Testo dell'errore di testo che contiene caratteri vietati.
        /// </summary>
        /// <summary>
        /// Ricevitore che conta gli errori e non li inoltra (uno nuovo a ogni lettura), per i
        /// metodi che non hanno a chi segnalarli.
        /// </summary>
        public static IErrAscoltatoreEsteso PattumieraErroriEsteso
        {
            get { return new ErrAscoltaEccezione(null, false); }
        }

        public static string StringaErrTestoInadatto(string s)
        {
            return string.Format("Testo \"{0}\" non valido.", s);
        }

        // Valore con il simbolo dell'unità del sistema predefinito
        private static string TestoMisura(double v, UMisGrandezza g)
        {
            return UMisSistema.Predefinito.TestoMisura(v, g, UMis.OpzTesto.Predefinito);
        }

        // Antepone il testo del chiamante, se c'è, al messaggio standard
        private static string Anteponi(string msg, string std)
        {
            if (string.IsNullOrEmpty(msg))
                return std;
            return msg.TrimEnd() + " " + std;
        }
    }
}
