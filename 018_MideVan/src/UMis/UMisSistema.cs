using System;
using System.Collections.Generic;

namespace MideVan
{
    /// <summary>
    /// Sistema di unità di misura: per ogni grandezza il simbolo dell'unità e il fattore che la
    /// lega all'unità in cui il programma tiene i valori (m, kN, kPa, gradi sessagesimali, s).
    /// Un valore v è scritto come v / fattore.
    /// </summary>
    [Serializable]
    public partial class UMisSistema
    {
        private Dictionary<UMisGrandezza, string> m_sim;
        private Dictionary<UMisGrandezza, double> m_fat;

        /// <summary>
        /// Crea il sistema predefinito, che scrive i valori nelle unità del programma.
        /// </summary>
        public UMisSistema()
        {
            m_sim = new Dictionary<UMisGrandezza, string>();
            m_fat = new Dictionary<UMisGrandezza, double>();
            Imposta(UMisGrandezza.Nessuna, string.Empty, 1.0);
            Imposta(UMisGrandezza.Lunghezza, "m", 1.0);
            Imposta(UMisGrandezza.Area, "m²", 1.0);
            Imposta(UMisGrandezza.Volume, "m³", 1.0);
            Imposta(UMisGrandezza.AngoloPiano, "°", 1.0);
            Imposta(UMisGrandezza.Tempo, "s", 1.0);
            Imposta(UMisGrandezza.Massa, "t", 1.0);
            Imposta(UMisGrandezza.Forza, "kN", 1.0);
            Imposta(UMisGrandezza.Coppia, "kNm", 1.0);
            Imposta(UMisGrandezza.CaricoLineare, "kN/m", 1.0);
            Imposta(UMisGrandezza.Pressione, "kPa", 1.0);
            Imposta(UMisGrandezza.InversoPressione, "1/kPa", 1.0);
            Imposta(UMisGrandezza.PesoDiVolume, "kN/m³", 1.0);
            Imposta(UMisGrandezza.Velocita, "m/s", 1.0);
            Imposta(UMisGrandezza.Accelerazione, "m/s²", 1.0);
        }

        /// <summary>
        /// Il sistema predefinito (un oggetto nuovo a ogni lettura).
        /// </summary>
        public static UMisSistema Predefinito
        {
            get { return new UMisSistema(); }
        }

        /// <summary>
        /// Imposta l'unità della grandezza: simbolo e valore dell'unità nelle unità del
        /// programma (per esempio "MPa" e 1000 per le pressioni).
        /// </summary>
        public void Imposta(UMisGrandezza gr, string simbolo, double fattore)
        {
            m_sim[gr] = simbolo;
            m_fat[gr] = fattore;
        }

        /// <summary>
        /// Simbolo dell'unità della grandezza.
        /// </summary>
        public string Simbolo(UMisGrandezza gr)
        {
            string s;
            return m_sim.TryGetValue(gr, out s) ? s : string.Empty;
        }

        /// <summary>
        /// Valore v, nelle unità del programma, espresso nell'unità della grandezza.
        /// </summary>
        public double Converti(double v, UMisGrandezza gr)
        {
            double f;
            if (!m_fat.TryGetValue(gr, out f) || f == 0.0)
                return v;
            return v / f;
        }

        public string TestoSimbolo(UMisGrandezza gr, UMis.OpzTestoSimbolo opz)
        {
            return opz.Testo(Simbolo(gr));
        }

        public string TestoNumero(double v, UMisGrandezza gr, UMis.OpzTestoNumero opz)
        {
            return opz.Testo(Converti(v, gr));
        }

        public string TestoMisura(double v, UMisGrandezza gr, UMis.OpzTesto opz)
        {
            return opz.Testo(Converti(v, gr), Simbolo(gr));
        }
    }
}
