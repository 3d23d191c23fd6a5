using System;
using System.Collections.Generic;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// Elenco: voci (paragrafi) scritte una dopo l'altra nell'ordine di inserimento; il segno
    /// della voce fa parte del suo testo.
    /// </summary>
    public sealed class RelELista : IRelElemento, IRelInsElementi
    {
        private List<RelEParagrafo> m_voci;

        /// <summary>
        /// Crea un elenco vuoto, da accodare poi ad un insieme.
        /// </summary>
        public RelELista()
        {
            m_voci = new List<RelEParagrafo>();
        }

        /// <summary>
        /// Crea un elenco vuoto e lo accoda all'insieme dato.
        /// </summary>
        public RelELista(IRelInsElementi rl)
            : this()
        {
            rl.Aggiungi(this);
        }

        /// <summary>
        /// Restituisce il numero di voci.
        /// </summary>
        public int Numero
        {
            get { return m_voci.Count; }
        }

        /// <summary>
        /// Accoda una voce; una voce è un paragrafo (new RelEParagrafo(elenco)).
        /// </summary>
        public void Aggiungi(IRelElemento e)
        {
            RelEParagrafo p = e as RelEParagrafo;
            if (p == null)
            {
                throw new ArgumentException("Una voce di un elenco è un paragrafo.", "e");
            }
            m_voci.Add(p);
        }

        public void Esegui(IRelScrittore s, RelOpzRelazione opr, RelOpzScrittore ops)
        {
            foreach (RelEParagrafo p in m_voci)
            {
                p.Esegui(s, opr, ops);
            }
        }

        object ICloneable.Clone()
        {
            RelELista ret = (RelELista)MemberwiseClone();
            ret.m_voci = new List<RelEParagrafo>();
            foreach (RelEParagrafo p in m_voci)
            {
                ret.m_voci.Add(p.Clone());
            }
            return ret;
        }

        public void ConvertiInXml(XmlWriter wrt, string ns_uri)
        {
            wrt.WriteStartElement("RelELista", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            foreach (RelEParagrafo p in m_voci)
            {
                p.ConvertiInXml(wrt, ns_uri);
            }
            wrt.WriteEndElement();
        }

        public void ConvertiDaXml(XmlReader rdr, string ns_uri)
        {
            Rel.XmlControlla(rdr, "RelELista");
            m_voci.Clear();
            Rel.XmlLeggiFigli(rdr, r =>
            {
                RelEParagrafo p = new RelEParagrafo();
                p.ConvertiDaXml(r, ns_uri);
                m_voci.Add(p);
            });
        }
    }
}
