/*
 * Holds a program's options as a tree of branches and folders plus one flat dictionary keyed by
 * type and index, into which every parameter is registered when a folder adds it, so values are
 * reached through the typed indexers (ParDouble[3], ParBoolean[1]) independently of where they sit
 * in the tree. Assigning Valore converts the input to the parameter's type and then checks its
 * limits, throwing when they fail. Clone rebuilds the tree through CopiaRamo and then copies
 * current values with Copia. Salva writes one Par element per parameter as invariant-culture text,
 * and Leggi reads them back, skipping entries it cannot match or accept.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.Runtime.CompilerServices;
using System.Xml;

namespace MideVan
{
    /// <summary>Tipo del valore di un parametro.</summary>
    public enum PrmTipo
    {
        Boolean,
        Integer,
        Double,
        String,
        IndiceStringa,
        Color
    }

    /// <summary>
    /// Un parametro di un insieme di parametri: tipo e indice (unico per tipo in tutto
    /// l'insieme), descrizione, valore predefinito e limiti del valore.
    /// </summary>
    public sealed class PrmPar
    {
        /// <summary>
        /// Starts at the default and changes only through Valore (converted and checked),
        /// ImpostaSenzaControllo or Reimposta (neither checked).
        /// </summary>
        private object m_valore;

        /// <summary>
        /// Internal: parameters are built only by the PrmParCartella Aggiungi* methods, which also
        /// register them. The default is stored as given and is not checked against Minimo, Massimo
        /// or Scelte.
        /// </summary>
        internal PrmPar(PrmTipo tipo, int indice, string descrizione, UMis.Dimensione dim, object predefinito,
                        double? minimo, double? massimo, string[] scelte)
        {
            Tipo = tipo;
            Indice = indice;
            Descrizione = descrizione;
            Dimensione = dim;
            Predefinito = predefinito;
            Minimo = minimo;
            Massimo = massimo;
            Scelte = scelte;
            m_valore = predefinito;
        }

        public PrmTipo Tipo { get; private set; }
        public int Indice { get; private set; }
        public string Descrizione { get; private set; }
        public UMis.Dimensione Dimensione { get; private set; }
        public object Predefinito { get; private set; }
        /// <summary>Limite inferiore del valore (della lunghezza, per un testo), se c'è.</summary>
        public double? Minimo { get; private set; }
        /// <summary>Limite superiore del valore (della lunghezza, per un testo), se c'è.</summary>
        public double? Massimo { get; private set; }
        /// <summary>Testi fra cui sceglie un parametro IndiceStringa.</summary>
        public string[] Scelte { get; private set; }

        /// <summary>Valore del parametro; un valore fuori dai limiti solleva ArgumentException.</summary>
        public object Valore
        {
            get { return m_valore; }
            set
            {
                // Conversion runs before the check, so for an Integer a text "3" or a double 2.7
                // becomes the Int32 value 3. Text that cannot be converted throws from Convert
                // before Convalida is reached.
                object v = Converti(value);
                // When the check fails, the exception is thrown before assignment, so the previous
                // value stays.
                string err = Convalida(v);
                if (err != null)
                    throw new ArgumentException(err);
                m_valore = v;
            }
        }

        /// <summary>Il testo dell'errore se il valore non va bene, null altrimenti.</summary>
        public string Convalida(object v)
        {
            double x;
            switch (Tipo)
            {
                case PrmTipo.Integer:
                case PrmTipo.Double:
                    // For Integer and Double the number itself is compared. For example, with
                    // Minimo 1, a value of 0 returns "...non può essere minore di 1."
                    x = Convert.ToDouble(v, CultureInfo.InvariantCulture);
                    break;
                case PrmTipo.String:
                    // For String the length is compared, with null counting as length 0. With
                    // limits 1..8, "" fails and "abcdefgh" passes.
                    x = ((string)v ?? string.Empty).Length;
                    break;
                case PrmTipo.IndiceStringa:
                    // The cast is an unboxing, so v must already be a boxed int, as Converti
                    // produces; any other boxed type throws InvalidCastException.
                    int i = (int)v;
                    // An index is only checked against the bounds of Scelte; Minimo and Massimo
                    // are ignored. With three choices, 0..2 pass, and every index fails when
                    // Scelte is null.
                    if (Scelte == null || i < 0 || i >= Scelte.Length)
                        return string.Format("Scelta non valida ({0}).", i);
                    return null;
                // Boolean and Color have no limits, so any converted value is accepted.
                default:
                    return null;
            }
            // Both limits are inclusive: a value equal to Minimo or Massimo passes.
            if (Minimo.HasValue && x < Minimo.Value)
                return string.Format("{0}: il valore non può essere minore di {1}.", Descrizione, Minimo.Value);
            if (Massimo.HasValue && x > Massimo.Value)
                return string.Format("{0}: il valore non può essere maggiore di {1}.", Descrizione, Massimo.Value);
            return null;
        }

        /// <summary>
        /// Turns any input into the form stored for the type: bool, Int32 (doubles rounded to
        /// nearest, ties to even), double, an unboxed Color, or a string. Only String reaches the
        /// default branch, where null becomes the empty string.
        /// </summary>
        internal object Converti(object v)
        {
            switch (Tipo)
            {
                case PrmTipo.Boolean:
                    return Convert.ToBoolean(v, CultureInfo.InvariantCulture);
                case PrmTipo.Integer:
                case PrmTipo.IndiceStringa:
                    return Convert.ToInt32(v, CultureInfo.InvariantCulture);
                case PrmTipo.Double:
                    return Convert.ToDouble(v, CultureInfo.InvariantCulture);
                case PrmTipo.Color:
                    return (Color)v;
                default:
                    return v == null ? string.Empty : v.ToString();
            }
        }

        /// <summary>
        /// Produces the text Salva writes. DaTesto is its inverse and must stay in step with it for
        /// each type.
        /// </summary>
        internal string Testo()
        {
            if (Tipo == PrmTipo.Color)
                return ((Color)m_valore).ToArgb().ToString(CultureInfo.InvariantCulture);
            // Invariant culture keeps the decimal point as '.', and a Boolean is written as "True"
            // or "False", which bool.Parse accepts.
            return Convert.ToString(m_valore, CultureInfo.InvariantCulture);
        }

        /// <summary>
        /// Parses text written by Testo. Malformed text throws FormatException or
        /// OverflowException, which Leggi catches.
        /// </summary>
        internal object DaTesto(string s)
        {
            switch (Tipo)
            {
                case PrmTipo.Boolean:
                    return bool.Parse(s);
                case PrmTipo.Integer:
                case PrmTipo.IndiceStringa:
                    return int.Parse(s, CultureInfo.InvariantCulture);
                case PrmTipo.Double:
                    return double.Parse(s, CultureInfo.InvariantCulture);
                case PrmTipo.Color:
                    // FromArgb with a single int restores the alpha channel along with red, green
                    // and blue.
                    return Color.FromArgb(int.Parse(s, CultureInfo.InvariantCulture));
                default:
                    return s;
            }
        }

        internal void Reimposta()
        {
            // Bypasses Convalida. The default is restored even if it lies outside the limits.
            m_valore = Predefinito;
        }

        /// <summary>
        /// Stores the value with neither conversion nor checking. Copia relies on this because a
        /// matching key means the same type, so the source value already has the stored form.
        /// </summary>
        internal void ImpostaSenzaControllo(object v)
        {
            m_valore = v;
        }
    }

    /// <summary>
    /// Valori dei parametri di un tipo, per indice: ParDouble(3) in Visual Basic.
    /// </summary>
    public sealed class PrmParValori<T>
    {
        private readonly PrmParametri m_prm;
        private readonly PrmTipo m_tipo;

        internal PrmParValori(PrmParametri prm, PrmTipo tipo)
        {
            m_prm = prm;
            m_tipo = tipo;
        }

        /// <summary>
        /// The getter unboxes, so T must match the stored form of the type (bool, int, double,
        /// string, int or Color). The setter goes through Valore and is therefore checked. An
        /// unknown index throws ArgumentOutOfRangeException from Parametro.
        /// </summary>
        public T this[int indice]
        {
            get { return (T)m_prm.Parametro(m_tipo, indice).Valore; }
            set { m_prm.Parametro(m_tipo, indice).Valore = value; }
        }
    }

    /// <summary>Cartella di parametri di un ramo.</summary>
    public sealed class PrmParCartella
    {
        private readonly PrmParametri m_prm;
        /// <summary>
        /// Keeps the folder's parameters in insertion order for display. Lookup by index goes
        /// through the dictionary of the whole set instead.
        /// </summary>
        private readonly List<PrmPar> m_par = new List<PrmPar>();

        internal PrmParCartella(PrmParametri prm, string nome)
        {
            m_prm = prm;
            Nome = nome;
        }

        public string Nome { get; private set; }
        public IList<PrmPar> Parametri { get { return m_par.AsReadOnly(); } }

        private void Aggiungi(PrmPar p)
        {
            // Registration comes first: if the type and index already exist it throws, and the
            // folder list is left unchanged.
            m_prm.Registra(p);
            m_par.Add(p);
        }

        public void AggiungiParBoolean(int indice, string descrizione, bool predefinito)
        {
            Aggiungi(new PrmPar(PrmTipo.Boolean, indice, descrizione, default(UMis.Dimensione), predefinito, null, null, null));
        }
        public void AggiungiParColor(int indice, string descrizione, Color predefinito)
        {
            Aggiungi(new PrmPar(PrmTipo.Color, indice, descrizione, default(UMis.Dimensione), predefinito, null, null, null));
        }
        public void AggiungiParString(int indice, string descrizione, string predefinito)
        {
            Aggiungi(new PrmPar(PrmTipo.String, indice, descrizione, default(UMis.Dimensione), predefinito, null, null, null));
        }
        /// <summary>
        /// The length limits are stored in Minimo and Massimo and are checked by Convalida against
        /// the string length.
        /// </summary>
        public void AggiungiParStringConvalidaLunMinMax(int indice, string descrizione, string predefinito, int lunmin, int lunmax)
        {
            Aggiungi(new PrmPar(PrmTipo.String, indice, descrizione, default(UMis.Dimensione), predefinito, lunmin, lunmax, null));
        }
        /// <summary>
        /// The default index is not checked against scelte. The array itself is stored, not a copy.
        /// </summary>
        public void AggiungiParIndiceStringa(int indice, string descrizione, string[] scelte, int predefinito)
        {
            Aggiungi(new PrmPar(PrmTipo.IndiceStringa, indice, descrizione, default(UMis.Dimensione), predefinito, null, null, scelte));
        }
        public void AggiungiParInteger(int indice, string descrizione, UMis.Dimensione dim, int predefinito)
        {
            Aggiungi(new PrmPar(PrmTipo.Integer, indice, descrizione, dim, predefinito, null, null, null));
        }
        /// <summary>
        /// Only a lower bound is set; Massimo stays null, so any larger value passes.
        /// </summary>
        public void AggiungiParIntegerConvalidaMin(int indice, string descrizione, UMis.Dimensione dim, int predefinito, int minimo)
        {
            Aggiungi(new PrmPar(PrmTipo.Integer, indice, descrizione, dim, predefinito, minimo, null, null));
        }
        public void AggiungiParIntegerConvalidaMinMax(int indice, string descrizione, UMis.Dimensione dim, int predefinito, int minimo, int massimo)
        {
            Aggiungi(new PrmPar(PrmTipo.Integer, indice, descrizione, dim, predefinito, minimo, massimo, null));
        }
        public void AggiungiParDouble(int indice, string descrizione, UMis.Dimensione dim, double predefinito)
        {
            Aggiungi(new PrmPar(PrmTipo.Double, indice, descrizione, dim, predefinito, null, null, null));
        }
        public void AggiungiParDoubleConvalidaMin(int indice, string descrizione, UMis.Dimensione dim, double predefinito, double minimo)
        {
            Aggiungi(new PrmPar(PrmTipo.Double, indice, descrizione, dim, predefinito, minimo, null, null));
        }
        public void AggiungiParDoubleConvalidaMinMax(int indice, string descrizione, UMis.Dimensione dim, double predefinito, double minimo, double massimo)
        {
            Aggiungi(new PrmPar(PrmTipo.Double, indice, descrizione, dim, predefinito, minimo, massimo, null));
        }
    }

    /// <summary>Ramo dell'albero dei parametri: altri rami e cartelle.</summary>
    public sealed class PrmParRamo
    {
        private readonly PrmParametri m_prm;
        /// <summary>
        /// Every branch carries the same root m_prm, so folders at any depth register into one
        /// dictionary. Names are not checked for uniqueness.
        /// </summary>
        private readonly List<PrmParRamo> m_rami = new List<PrmParRamo>();
        private readonly List<PrmParCartella> m_cartelle = new List<PrmParCartella>();

        internal PrmParRamo(PrmParametri prm, string nome)
        {
            m_prm = prm;
            Nome = nome;
        }

        public string Nome { get; private set; }
        public IList<PrmParRamo> Rami { get { return m_rami.AsReadOnly(); } }
        public IList<PrmParCartella> Cartelle { get { return m_cartelle.AsReadOnly(); } }

        public PrmParRamo AggiungiRamo(string nome)
        {
            // A new branch shares the root set, so folders added under it register in the same
            // dictionary.
            PrmParRamo r = new PrmParRamo(m_prm, nome);
            m_rami.Add(r);
            return r;
        }

        public PrmParCartella AggiungiCartella(string nome)
        {
            PrmParCartella c = new PrmParCartella(m_prm, nome);
            m_cartelle.Add(c);
            return c;
        }
    }

    /// <summary>
    /// Insieme di parametri (opzioni di un programma): un albero di rami e cartelle, e i valori
    /// di ogni tipo per indice (ParBoolean, ParInteger, ParDouble, ParString, ParIndiceStringa,
    /// ParColor). Si salva e si rilegge come file XML.
    /// </summary>
    public sealed class PrmParametri : ICloneable
    {
        private List<PrmParRamo> m_rami = new List<PrmParRamo>();
        /// <summary>
        /// The key pairs type and index, so Integer 1 and Double 1 are distinct parameters, while
        /// two Double 1 entries are rejected.
        /// </summary>
        private Dictionary<KeyValuePair<PrmTipo, int>, PrmPar> m_par = new Dictionary<KeyValuePair<PrmTipo, int>, PrmPar>();

        public PrmParametri(string nome)
        {
            Nome = nome;
            // The six indexers are bound to this instance, so they must be created before any
            // value is read through them.
            CreaValori();
        }

        private void CreaValori()
        {
            ParBoolean = new PrmParValori<bool>(this, PrmTipo.Boolean);
            ParInteger = new PrmParValori<int>(this, PrmTipo.Integer);
            ParDouble = new PrmParValori<double>(this, PrmTipo.Double);
            ParString = new PrmParValori<string>(this, PrmTipo.String);
            ParIndiceStringa = new PrmParValori<int>(this, PrmTipo.IndiceStringa);
            ParColor = new PrmParValori<Color>(this, PrmTipo.Color);
        }

        public string Nome { get; private set; }
        public IList<PrmParRamo> Rami { get { return m_rami.AsReadOnly(); } }

        public PrmParValori<bool> ParBoolean { get; private set; }
        public PrmParValori<int> ParInteger { get; private set; }
        public PrmParValori<double> ParDouble { get; private set; }
        public PrmParValori<string> ParString { get; private set; }
        public PrmParValori<int> ParIndiceStringa { get; private set; }
        public PrmParValori<Color> ParColor { get; private set; }

        public PrmParRamo AggiungiRamo(string nome)
        {
            PrmParRamo r = new PrmParRamo(this, nome);
            m_rami.Add(r);
            return r;
        }

        internal void Registra(PrmPar p)
        {
            KeyValuePair<PrmTipo, int> k = new KeyValuePair<PrmTipo, int>(p.Tipo, p.Indice);
            // A duplicate type and index throws ArgumentException, and the existing parameter is
            // kept.
            if (m_par.ContainsKey(k))
                throw new ArgumentException(string.Format("Parametro {0} {1} già presente.", p.Tipo, p.Indice));
            m_par.Add(k, p);
        }

        internal PrmPar Parametro(PrmTipo tipo, int indice)
        {
            PrmPar p;
            // An unknown type and index throws rather than returning null, so typed indexer access
            // fails loudly.
            if (!m_par.TryGetValue(new KeyValuePair<PrmTipo, int>(tipo, indice), out p))
                throw new ArgumentOutOfRangeException("indice", string.Format("Parametro {0} {1} inesistente.", tipo, indice));
            return p;
        }

        /// <summary>Riporta ogni parametro al suo valore predefinito.</summary>
        public void Reimposta()
        {
            // Resets every registered parameter without checking, whichever folder holds it.
            foreach (PrmPar p in m_par.Values)
                p.Reimposta();
        }

        /// <summary>Copia i valori dei parametri di da che hanno tipo e indice di uno di questi.</summary>
        public void Copia(PrmParametri da)
        {
            // Only keys present in both sets are copied; extra parameters on either side are
            // ignored. Values are not checked against this set's limits, so a value valid under
            // the source's limits is kept even if it lies outside these.
            foreach (KeyValuePair<KeyValuePair<PrmTipo, int>, PrmPar> kv in da.m_par)
            {
                PrmPar p;
                if (m_par.TryGetValue(kv.Key, out p))
                    p.ImpostaSenzaControllo(kv.Value.Valore);
            }
        }

        /// <summary>Copia dell'albero con i valori correnti.</summary>
        public PrmParametri Clone()
        {
            // The new tree is built first, so every parameter in the clone is registered with its
            // default value. Copia then overwrites those defaults with the current values.
            PrmParametri c = new PrmParametri(Nome);
            foreach (PrmParRamo r in m_rami)
                CopiaRamo(r, c.AggiungiRamo(r.Nome));
            c.Copia(this);
            return c;
        }

        object ICloneable.Clone()
        {
            return Clone();
        }

        private static void CopiaRamo(PrmParRamo da, PrmParRamo a)
        {
            // Sub-branches are copied before folders, each in its own list order, so the clone's
            // lists match the original's.
            foreach (PrmParRamo r in da.Rami)
                CopiaRamo(r, a.AggiungiRamo(r.Nome));
            foreach (PrmParCartella c in da.Cartelle)
            {
                PrmParCartella ca = a.AggiungiCartella(c.Nome);
                foreach (PrmPar p in c.Parametri)
                {
                    switch (p.Tipo)
                    {
                        case PrmTipo.Boolean: ca.AggiungiParBoolean(p.Indice, p.Descrizione, (bool)p.Predefinito); break;
                        case PrmTipo.Color: ca.AggiungiParColor(p.Indice, p.Descrizione, (Color)p.Predefinito); break;
                        // The Scelte array reference is passed along, so the clone and the
                        // original share the same array.
                        case PrmTipo.IndiceStringa: ca.AggiungiParIndiceStringa(p.Indice, p.Descrizione, p.Scelte, (int)p.Predefinito); break;
                        case PrmTipo.String:
                            // If only one length bound exists, the other is filled in as 0 or
                            // int.MaxValue. The clone then has both bounds set, but accepts the
                            // same lengths.
                            if (p.Minimo.HasValue || p.Massimo.HasValue)
                                ca.AggiungiParStringConvalidaLunMinMax(p.Indice, p.Descrizione, (string)p.Predefinito, (int)(p.Minimo ?? 0), (int)(p.Massimo ?? int.MaxValue));
                            else
                                ca.AggiungiParString(p.Indice, p.Descrizione, (string)p.Predefinito);
                            break;
                        case PrmTipo.Integer:
                            // If only Massimo exists, the minimum becomes int.MinValue. This sets
                            // Minimo in the clone without narrowing the range.
                            if (p.Massimo.HasValue)
                                ca.AggiungiParIntegerConvalidaMinMax(p.Indice, p.Descrizione, p.Dimensione, (int)p.Predefinito, (int)(p.Minimo ?? int.MinValue), (int)p.Massimo.Value);
                            else if (p.Minimo.HasValue)
                                ca.AggiungiParIntegerConvalidaMin(p.Indice, p.Descrizione, p.Dimensione, (int)p.Predefinito, (int)p.Minimo.Value);
                            else
                                ca.AggiungiParInteger(p.Indice, p.Descrizione, p.Dimensione, (int)p.Predefinito);
                            break;
                        case PrmTipo.Double:
                            // In the same way, double.MinValue, the most negative finite double,
                            // stands for a missing minimum, leaving the accepted range unchanged.
                            if (p.Massimo.HasValue)
                                ca.AggiungiParDoubleConvalidaMinMax(p.Indice, p.Descrizione, p.Dimensione, (double)p.Predefinito, p.Minimo ?? double.MinValue, p.Massimo.Value);
                            else if (p.Minimo.HasValue)
                                ca.AggiungiParDoubleConvalidaMin(p.Indice, p.Descrizione, p.Dimensione, (double)p.Predefinito, p.Minimo.Value);
                            else
                                ca.AggiungiParDouble(p.Indice, p.Descrizione, p.Dimensione, (double)p.Predefinito);
                            break;
                    }
                }
            }
        }

        /// <summary>Scrive i valori nel file XML dato.</summary>
        public void Salva(string nomefile)
        {
            // Only values are saved: no tree, descriptions or limits. Entries follow the
            // dictionary's enumeration order, and XmlWriter.Create replaces an existing file.
            XmlWriterSettings s = new XmlWriterSettings();
            s.Indent = true;
            using (XmlWriter w = XmlWriter.Create(nomefile, s))
            {
                w.WriteStartElement("PrmParametri");
                w.WriteAttributeString("nome", Nome);
                foreach (PrmPar p in m_par.Values)
                {
                    w.WriteStartElement("Par");
                    // The enum name is written, for example "Double", which Enum.TryParse in Leggi
                    // reads back.
                    w.WriteAttributeString("tipo", p.Tipo.ToString());
                    w.WriteAttributeString("indice", p.Indice.ToString(CultureInfo.InvariantCulture));
                    w.WriteString(p.Testo());
                    w.WriteEndElement();
                }
                w.WriteEndElement();
            }
        }

        /// <summary>
        /// Legge i valori dal file XML dato: quelli di parametri che qui mancano, o non validi,
        /// restano esclusi.
        /// </summary>
        public void Leggi(string nomefile)
        {
            XmlDocument d = new XmlDocument();
            // A missing file or malformed XML throws from Load and is not caught. Only problems
            // with individual entries are skipped.
            d.Load(nomefile);
            // GetElementsByTagName finds Par elements at any depth below the root, not just direct
            // children.
            foreach (XmlElement e in d.DocumentElement.GetElementsByTagName("Par"))
            {
                PrmTipo t;
                int i;
                PrmPar p;
                // Enum.TryParse also accepts numeric text, so a tipo of "2" maps to Double.
                // Entries with an unknown type or index, or with no matching parameter here, are
                // skipped.
                if (!Enum.TryParse(e.GetAttribute("tipo"), out t) ||
                    !int.TryParse(e.GetAttribute("indice"), NumberStyles.Integer, CultureInfo.InvariantCulture, out i) ||
                    !m_par.TryGetValue(new KeyValuePair<PrmTipo, int>(t, i), out p))
                    continue;
                try
                {
                    // Going through Valore applies conversion and limits. A parse or check failure
                    // is swallowed and the parameter keeps its current value rather than its
                    // default; parameters missing from the file are likewise left unchanged.
                    p.Valore = p.DaTesto(e.InnerText);
                }
                catch (Exception)
                {
                }
            }
        }
    }
}
