using System;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// Base degli elementi delle strutture spaziali: un numero fisso di nodi, un nome e un id.
    /// </summary>
    [Serializable]
    public abstract class Fs3Elemento : ICloneable, IErrAutoDiagnosi, IXmlConvertibile
    {
        private Fs3Nodo[] m_ndi;
        private string m_n;
        private int m_id;

        // Info e restituzioni
        protected internal abstract bool Caricato { get; }
        // Main
        protected internal abstract void CalcolaRigidezza(MatMatrice m);
        protected internal abstract void CalcolaForzeNodali(MatVettore v);
        // Costruttori
        public abstract Fs3Elemento Clone();

        protected Fs3Elemento(int nnd, string n)
        {
            m_n = n;
            m_id = 0;
            m_ndi = new Fs3Nodo[nnd];
        }

        /// <summary>
        /// Copia nome e id; i nodi non sono copiati, per cui la copia ha lo stesso numero di
        /// nodi ma nessuno assegnato.
        /// </summary>
        protected Fs3Elemento(Fs3Elemento e)
        {
            m_ndi = new Fs3Nodo[e.m_ndi.Length];
            m_n = e.m_n;
            m_id = e.m_id;
        }

        // Proprietà
        public int NumeroNodi
        {
            get { return m_ndi.Length; }
        }

        [System.Runtime.CompilerServices.IndexerName("Nodo")]
        public Fs3Nodo this[int i]
        {
            get { return m_ndi[i]; }
            set { m_ndi[i] = value; }
        }

        public string Nome
        {
            get { return m_n; }
            set { m_n = value; }
        }

        public int Id
        {
            get { return m_id; }
            internal set { m_id = value; }
        }

        // Linearizza
        protected internal virtual bool NonLineare
        {
            get { return false; }
        }

        /// <summary>
        /// Avvia l'analisi non lineare.
        /// </summary>
        protected internal virtual void NonLineareAvvia()
        {
        }

        /// <summary>
        /// Aggiorna la posizione sulle leggi del materiale dopo una soluzione lineare.
        /// </summary>
        protected internal virtual void NonLineareAggiorna()
        {
        }

        /// <summary>
        /// Errore di linearizzazione dell'elemento.
        /// </summary>
        protected internal virtual double NonLineareErrore()
        {
            return 0.0;
        }

        // Controlla
        public int Controlla()
        {
            // Ricevitore nuovo, così il conto riguarda solo questo elemento
            return Controlla(new ErrAscoltaEccezione(null, false));
        }

        public virtual int Controlla(IErrAscoltatoreEsteso aee)
        {
            int nerr = aee.NumeroErrori;
            for (int i = 0; i < m_ndi.Length; i++)
            {
                if (m_ndi[i] == null)
                    aee.Errore(string.Format("Elemento Id \"{0}\", Nome \"{1}\": nodo {2} non assegnato.", m_id, m_n, i + 1), Err.LivelloErrore.Errore);
            }
            return aee.NumeroErrori - nerr;
        }

        object ICloneable.Clone()
        {
            return Clone();
        }

        /// <summary>
        /// Uguali se hanno gli stessi nodi (per riferimento e nello stesso ordine), nome e id.
        /// </summary>
        public override bool Equals(object obj)
        {
            Fs3Elemento e = obj as Fs3Elemento;
            if (e == null)
                return false;
            if (m_ndi.Length != e.m_ndi.Length)
                return false;
            for (int i = 0; i < m_ndi.Length; i++)
            {
                if (!object.ReferenceEquals(m_ndi[i], e.m_ndi[i]))
                    return false;
            }
            if (string.CompareOrdinal(m_n ?? string.Empty, e.m_n ?? string.Empty) != 0)
                return false;
            return m_id == e.m_id;
        }

        public override int GetHashCode()
        {
            return m_id;
        }

        // Converti
        public virtual void ConvertiInXml(XmlWriter wrt, string ns_uri)
        {
            wrt.WriteStartElement("Fs3Elemento", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            wrt.WriteAttributeString("n", ns_uri, m_n);
            wrt.WriteAttributeString("id", ns_uri, XmlConvert.ToString(m_id));
            wrt.WriteEndElement();
        }

        public virtual void ConvertiDaXml(XmlReader rdr, string ns_uri)
        {
            if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "Fs3Elemento")
                throw new ErrXmlConvNomeElementoException("Fs3Elemento", rdr.LocalName);
            if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione")
                throw new ErrXmlConvAttributoMancanteException("Fs3Elemento", "versione");
            if (rdr.Value != "1.0")
                throw new ErrXmlConvVersioneException("Fs3Elemento", rdr.Value);
            while (rdr.MoveToNextAttribute())
            {
                switch (rdr.LocalName)
                {
                    case "n":
                        m_n = rdr.Value;
                        break;
                    case "id":
                        m_id = XmlConvert.ToInt32(rdr.Value);
                        break;
                }
            }
            rdr.MoveToElement();
            rdr.Skip();
        }

        public static string NomeElementoXml(string ns_prefix)
        {
            if (string.IsNullOrEmpty(ns_prefix))
                return "Fs3Elemento";
            return ns_prefix + ":Fs3Elemento";
        }
    }
}
