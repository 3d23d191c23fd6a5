using System;
using System.Xml;

namespace MideVan {
    /// <summary>
    /// Indici di posizione.
    /// </summary>
    public sealed class StatIndiciPosizione : ICloneable,IXmlConvertibile {
        
        // Attributi
        private double m_min;       // Minimo
        private double m_max;       // Massimo
        private double m_mea;       // Media aritmetica
        private double m_meg;       // Media geometrica
        private double m_mod;       // Moda
        private double m_mdn;       // Mediana

        // Costruttori
        public StatIndiciPosizione() {
            m_min=0.0;
            m_max=0.0;
            m_mea=0.0;
            m_meg=0.0;
            m_mod=0.0;
            m_mdn=0.0;
        }

        public StatIndiciPosizione(StatIndiciPosizione o) { // copy constructor
            m_min=o.m_min;
            m_max=o.m_max;
            m_mea=o.m_mea;
            m_meg=o.m_meg;
            m_mod=o.m_mod;
            m_mdn=o.m_mdn;
        }

        // Proprietà
        public double Minimo {
            get { return m_min; }
            internal set { m_min=value; }
        }
        public double Massimo {
            get { return m_max; }
            internal set { m_max=value; }
        }
        public double MediaAritmetica {
            get { return m_mea; }
            internal set { m_mea=value; }
        }
        public double MediaGeometrica {
            get { return m_meg; }
            internal set { m_meg=value; }
        }
        public double Moda {
            get { return m_mod; }
            internal set { m_mod=value; }
        }
        public double Mediana {
            get { return m_mdn; }
            internal set { m_mdn=value; }
        }

        // Modelli
        /// <summary>
        /// Funzionalit. Crea una copia dell'oggetto corrente.
        /// </summary>
        /// <returns>
        /// La copia dell'istanza dell'oggetto.
        /// </returns>
        object ICloneable.Clone() {
            return Clone();
        }

        /// <summary>
        /// Funzionalit. Crea una copia dell'oggetto corrente.
        /// </summary>
        /// <returns>
        /// La copia dell'istanza dell'oggetto.
        /// </returns>
        public StatIndiciPosizione Clone() {
            return (StatIndiciPosizione)MemberwiseClone();
        }

        /// <summary>
        /// Funzionalit. Determina se oggetti differenti hanno valori uguali.
        /// </summary>
        /// <param name="obj">L'oggetto da confrontare con l'oggetto corrente.</param>
        /// <returns>
        /// TRUE se l'oggetto specificato è uguale all'oggetto corrente; altrimenti, FALSE.
        /// </returns>
        public override bool Equals(object obj) {
            if(obj==null) return false;
            if(!(obj is StatIndiciPosizione)) return false;
            StatIndiciPosizione o=(StatIndiciPosizione)obj;
            if(m_min!=o.m_min) return false;
            if(m_max!=o.m_max) return false;
            if(m_mea!=o.m_mea) return false;
            if(m_meg!=o.m_meg) return false;
            if(m_mod!=o.m_mod) return false;
            if(m_mdn!=o.m_mdn) return false;
            return true;
        }

        /// <summary>
        /// Operatore di eguaglianza.
        /// </summary>
        /// <param name="a">Primo addendo.</param>
        /// <param name="b">Secondo addendo.</param>
        /// <returns>
        /// TRUE se gli oggetti sono uguali.
        /// </returns>
        public static bool operator ==(StatIndiciPosizione a,StatIndiciPosizione b) {
            if(a as Object==null) return b as Object==null;
            return a.Equals((Object)b);
        }

        /// <summary>
        /// Operatore di diversità.
        /// </summary>
        /// <param name="a">Primo addendo.</param>
        /// <param name="b">Secondo addendo.</param>
        /// <returns>
        /// TRUE se gli oggetti sono diversi.
        /// </returns>
        public static bool operator !=(StatIndiciPosizione a,StatIndiciPosizione b) {
            return !(a==b);
        }

        // Conversione in/da xml
        public void ConvertiInXml(XmlWriter wrt,string ns_uri) {
            wrt.WriteStartElement("StatIndiciPosizione",ns_uri);
            wrt.WriteAttributeString("versione",ns_uri,"1.0");
            wrt.WriteAttributeString("min",ns_uri,XmlConvert.ToString(m_min));
            wrt.WriteAttributeString("max",ns_uri,XmlConvert.ToString(m_max));
            wrt.WriteAttributeString("mea",ns_uri,XmlConvert.ToString(m_mea));
            wrt.WriteAttributeString("meg",ns_uri,XmlConvert.ToString(m_meg));
            wrt.WriteAttributeString("mod",ns_uri,XmlConvert.ToString(m_mod));
            wrt.WriteAttributeString("mdn",ns_uri,XmlConvert.ToString(m_mdn));
            wrt.WriteEndElement();
        }

        public void ConvertiDaXml(XmlReader rdr,string ns_uri) {
            if(rdr.NodeType!=XmlNodeType.Element||rdr.LocalName!="StatIndiciPosizione") throw new ErrXmlConvNomeElementoException("StatIndiciPosizione",rdr.LocalName);
            // Loop gestione attributi elemento
            if(!rdr.MoveToFirstAttribute()||rdr.LocalName!="versione") throw new ErrXmlConvAttributoMancanteException("StatIndiciPosizione","versione");
            if(rdr.Value!="1.0") throw new ErrXmlConvVersioneException("StatIndiciPosizione",rdr.Value);
            while(true) {
                switch(rdr.LocalName) {
                    case "min":
                        m_min=XmlConvert.ToDouble(rdr.Value);break;
                    case "max":
                        m_max=XmlConvert.ToDouble(rdr.Value);break;
                    case "mea":
                        m_mea=XmlConvert.ToDouble(rdr.Value);break;
                    case "meg":
                        m_meg=XmlConvert.ToDouble(rdr.Value);break;
                    case "mod":
                        m_mod=XmlConvert.ToDouble(rdr.Value);break;
                    case "mdn":
                        m_mdn=XmlConvert.ToDouble(rdr.Value);break;
                    default:
                        // ignora l'attributo
                        break;
                }
                if(!rdr.MoveToNextAttribute()) break;
            }
            // termina l'elemento
            rdr.Skip();
        }

        public static string NomeElementoXml(string ns_prefix) {
            if(string.IsNullOrEmpty(ns_prefix)) return "StatIndiciPosizione";
            return ns_prefix+":StatIndiciPosizione";
        }
    }

    /// <summary>
    /// Indici di variabilità.
    /// </summary>
    public sealed class StatIndiciVariabilita : ICloneable, IXmlConvertibile {

        // Attributi
        private double m_dev;       // Devianza
        private double m_var;       // Varianza (su n)
        private double m_va1;       // Varianza (su n-1)
        private double m_sqm;       // Scarto quadratico medio (rispetto a n)
        private double m_sq1;       // Scarto quadratico medio (rispetto a n-1)
        private double m_sme;       // Scostamento semplice dalla media
        private double m_smd;       // Scostamento semplice dalla mediana
        private double m_cv;        // Coefficiente di variazione

        // Costruttori
        public StatIndiciVariabilita() {
            m_dev=0.0;
            m_var=0.0;
            m_va1=0.0;
            m_sqm=0.0;
            m_sq1=0.0;
            m_sme=0.0;
            m_smd=0.0;
            m_cv=0.0;
        }

        public StatIndiciVariabilita(StatIndiciVariabilita o) { // copy constructor
            m_dev=o.m_dev;
            m_var=o.m_var;
            m_va1=o.m_va1;
            m_sqm=o.m_sqm;
            m_sq1=o.m_sq1;
            m_sme=o.m_sme;
            m_smd=o.m_smd;
            m_cv=o.m_cv;
        }

        // Proprietà
        public double Devianza {
            get { return m_dev; }
            internal set { m_dev=value; }
        }
        public double VarianzaN {
            get { return m_var; }
            internal set { m_var=value; }
        }
        public double VarianzaN1 {
            get { return m_va1; }
            internal set { m_va1=value; }
        }
        public double ScartoQuadraticoMedioN {
            get { return m_sqm; }
            internal set { m_sqm=value; }
        }
        public double ScartoQuadraticoMedioN1 {
            get { return m_sq1; }
            internal set { m_sq1=value; }
        }
        public double ScostamentoSempliceDallaMedia {
            get { return m_sme; }
            internal set { m_sme=value; }
        }
        public double ScostamentoSempliceDallaMediana {
            get { return m_smd; }
            internal set { m_smd=value; }
        }
        public double CoefficienteDiVariazione {
            get { return m_cv; }
            internal set { m_cv=value; }
        }

        // Modelli
        /// <summary>
        /// Funzionalit. Crea una copia dell'oggetto corrente.
        /// </summary>
        /// <returns>
        /// La copia dell'istanza dell'oggetto.
        /// </returns>
        object ICloneable.Clone() {
            return Clone();
        }

        /// <summary>
        /// Funzionalit. Crea una copia dell'oggetto corrente.
        /// </summary>
        /// <returns>
        /// La copia dell'istanza dell'oggetto.
        /// </returns>
        public StatIndiciVariabilita Clone() {
            return (StatIndiciVariabilita)MemberwiseClone();
        }

        /// <summary>
        /// Funzionalit. Determina se oggetti differenti hanno valori uguali.
        /// </summary>
        /// <param name="obj">L'oggetto da confrontare con l'oggetto corrente.</param>
        /// <returns>
        /// TRUE se l'oggetto specificato è uguale all'oggetto corrente; altrimenti, FALSE.
        /// </returns>
        public override bool Equals(object obj) {
            if(obj==null) return false;
            if(!(obj is StatIndiciVariabilita)) return false;
            StatIndiciVariabilita o=(StatIndiciVariabilita)obj;
            if(m_dev!=o.m_dev) return false;
            if(m_var!=o.m_var) return false;
            if(m_va1!=o.m_va1) return false;
            if(m_sqm!=o.m_sqm) return false;
            if(m_sq1!=o.m_sq1) return false;
            if(m_sme!=o.m_sme) return false;
            if(m_smd!=o.m_smd) return false;
            if(m_cv!=o.m_cv) return false;
            return true;
        }

        /// <summary>
        /// Operatore di eguaglianza.
        /// </summary>
        /// <param name="a">Primo addendo.</param>
        /// <param name="b">Secondo addendo.</param>
        /// <returns>
        /// TRUE se gli oggetti sono uguali.
        /// </returns>
        public static bool operator ==(StatIndiciVariabilita a,StatIndiciVariabilita b) {
            if(a as Object==null) return b as Object==null;
            return a.Equals((Object)b);
        }

        /// <summary>
        /// Operatore di diversità.
        /// </summary>
        /// <param name="a">Primo addendo.</param>
        /// <param name="b">Secondo addendo.</param>
        /// <returns>
        /// TRUE se gli oggetti sono diversi.
        /// </returns>
        public static bool operator !=(StatIndiciVariabilita a,StatIndiciVariabilita b) {
            return !(a==b);
        }

        // Conversione in/da xml
        public void ConvertiInXml(XmlWriter wrt,string ns_uri) {
            wrt.WriteStartElement("StatIndiciVariabilita",ns_uri);
            wrt.WriteAttributeString("versione",ns_uri,"1.0");
            wrt.WriteAttributeString("dev",ns_uri,XmlConvert.ToString(m_dev));
            wrt.WriteAttributeString("var",ns_uri,XmlConvert.ToString(m_var));
            wrt.WriteAttributeString("va1",ns_uri,XmlConvert.ToString(m_va1));
            wrt.WriteAttributeString("sqm",ns_uri,XmlConvert.ToString(m_sqm));
            wrt.WriteAttributeString("sq1",ns_uri,XmlConvert.ToString(m_sq1));
            wrt.WriteAttributeString("sme",ns_uri,XmlConvert.ToString(m_sme));
            wrt.WriteAttributeString("smd",ns_uri,XmlConvert.ToString(m_smd));
            wrt.WriteAttributeString("cv",ns_uri,XmlConvert.ToString(m_cv));
            wrt.WriteEndElement();
        }

        public void ConvertiDaXml(XmlReader rdr,string ns_uri) {
            if(rdr.NodeType!=XmlNodeType.Element||rdr.LocalName!="StatIndiciVariabilita") throw new ErrXmlConvNomeElementoException("StatIndiciVariabilita",rdr.LocalName);
            // Loop gestione attributi elemento
            if(!rdr.MoveToFirstAttribute()||rdr.LocalName!="versione") throw new ErrXmlConvAttributoMancanteException("StatIndiciVariabilita","versione");
            if(rdr.Value!="1.0") throw new ErrXmlConvVersioneException("StatIndiciVariabilita",rdr.Value);
            while(true) {
                switch(rdr.LocalName) {
                    case "dev":
                        m_dev=XmlConvert.ToDouble(rdr.Value);break;
                    case "var":
                        m_var=XmlConvert.ToDouble(rdr.Value);break;
                    case "va1":
                        m_va1=XmlConvert.ToDouble(rdr.Value);break;
                    case "sqm":
                        m_sqm=XmlConvert.ToDouble(rdr.Value);break;
                    case "sq1":
                        m_sq1=XmlConvert.ToDouble(rdr.Value);break;
                    case "sme":
                        m_sme=XmlConvert.ToDouble(rdr.Value);break;
                    case "smd":
                        m_smd=XmlConvert.ToDouble(rdr.Value);break;
                    case "cv":
                        m_cv=XmlConvert.ToDouble(rdr.Value);break;
                    default:
                        // ignora l'attributo
                        break;
                }
                if(!rdr.MoveToNextAttribute()) break;
            }
            // termina l'elemento
            rdr.Skip();
        }

        public static string NomeElementoXml(string ns_prefix) {
            if(string.IsNullOrEmpty(ns_prefix)) return "StatIndiciVariabilita";
            return ns_prefix+":StatIndiciVariabilita";
        }
    }

}
