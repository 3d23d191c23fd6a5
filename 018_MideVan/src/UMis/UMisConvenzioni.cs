using System;
using System.Collections.Generic;

namespace MideVan
{
    /// <summary>
    /// Convenzioni di scrittura delle misure: a ogni tipologia di dato (lunghezza, quota,
    /// tensione, ...) associano la grandezza fisica, scritta con il sistema di unità dato.
    /// </summary>
    [Serializable]
    public partial class UMisConvenzioni
    {
        /// <summary>
        /// Tipologie di dato.
        /// </summary>
        public enum Tipologia
        {
            NonDefinito = 0,
            Lunghezza,
            Quota,
            Profondita,
            Area,
            Forza,
            Momento,
            Pressione,
            Tensione,
            PesoDiVolume,
            CaricoLineare,
            Angolo,
            // Altri nomi con cui i programmi indicano le stesse tipologie.
            Unità = NonDefinito,
            LungFondo = Lunghezza, Millimetro = Lunghezza, longRidotta = Lunghezza, Lunghezza_Media = Lunghezza,
            LunghezzaMedia = Lunghezza, Lunghezza1 = Lunghezza, Lunghezze = Lunghezza, LunghezzaCoord = Quota,
            MDis_Profondita = Profondita, SuperficieSez = Area,
            PortataDiBase = Forza, Portata = Forza, Resistenza = Forza, CoppiaXForza = Momento,
            Pression = Pressione, qAdesione = Pressione, Pressione_Piccola = Pressione, PressionePiccola = Pressione,
            Resistenza_laterale_fs = Pressione, Resistenza_alla_punta_qc = Pressione, Pressione_Interstiziale_u2 = Pressione,
            MPre_Tensione = Tensione, TensioneEffInPressione = Tensione,
            PesoSpecifico = PesoDiVolume, PesoDiVol = PesoDiVolume
        }

        private UMisSistema m_sis;
        private Dictionary<Tipologia, UMisGrandezza> m_gr;

        public UMisConvenzioni()
            : this(new UMisSistema())
        {
        }

        public UMisConvenzioni(UMisSistema sis)
        {
            m_sis = sis;
            m_gr = new Dictionary<Tipologia, UMisGrandezza>();
            m_gr[Tipologia.NonDefinito] = UMisGrandezza.Nessuna;
            m_gr[Tipologia.Lunghezza] = UMisGrandezza.Lunghezza;
            m_gr[Tipologia.Quota] = UMisGrandezza.Lunghezza;
            m_gr[Tipologia.Profondita] = UMisGrandezza.Lunghezza;
            m_gr[Tipologia.Area] = UMisGrandezza.Area;
            m_gr[Tipologia.Forza] = UMisGrandezza.Forza;
            m_gr[Tipologia.Momento] = UMisGrandezza.Coppia;
            m_gr[Tipologia.Pressione] = UMisGrandezza.Pressione;
            m_gr[Tipologia.Tensione] = UMisGrandezza.Pressione;
            m_gr[Tipologia.PesoDiVolume] = UMisGrandezza.PesoDiVolume;
            m_gr[Tipologia.CaricoLineare] = UMisGrandezza.CaricoLineare;
            m_gr[Tipologia.Angolo] = UMisGrandezza.AngoloPiano;
        }

        /// <summary>
        /// Le convenzioni predefinite, con il sistema predefinito (un oggetto nuovo a ogni
        /// lettura).
        /// </summary>
        public static UMisConvenzioni Predefinito
        {
            get { return new UMisConvenzioni(); }
        }

        /// <summary>
        /// Sistema di unità con cui si scrivono le grandezze.
        /// </summary>
        public UMisSistema Sistema
        {
            get { return m_sis; }
            set { m_sis = value; }
        }

        /// <summary>
        /// Grandezza fisica della tipologia.
        /// </summary>
        public UMisGrandezza Grandezza(Tipologia tip)
        {
            UMisGrandezza gr;
            return m_gr.TryGetValue(tip, out gr) ? gr : UMisGrandezza.Nessuna;
        }

        public string TestoSimbolo(Tipologia tip, UMis.OpzTestoSimbolo opz)
        {
            return m_sis.TestoSimbolo(Grandezza(tip), opz);
        }

        public string TestoNumero(double v, Tipologia tip, UMis.OpzTestoNumero opz)
        {
            return m_sis.TestoNumero(v, Grandezza(tip), opz);
        }

        public string TestoMisura(double v, Tipologia tip, UMis.OpzTesto opz)
        {
            return m_sis.TestoMisura(v, Grandezza(tip), opz);
        }
    }
}
