/*
 * Writes an XML file of named values through one static XmlTextWriter that every method shares.
 * IniziaSalvataggio opens the file, writes the XML declaration and up to two header comments, then
 * opens the MideVanDati root element. Each SalvaValore call then adds one Dato element, and
 * TerminaSalvataggio closes the root and the file. The nested classes only collect text for the
 * header comments, padding each value to a 40-character column with its label in square brackets
 * after it. Because the writer is a single static field, only one save can be in progress at a
 * time.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Xml;

namespace MideVan
{
    public static class AppSalvaFile
    {
        /// <summary>
        /// Null outside a save. IniziaSalvataggio sets it, and TerminaSalvataggio or
        /// IniziaSalvataggio's failure path clears it, so every SalvaValore overload and
        /// TerminaSalvataggio need an open save.
        /// </summary>
        private static XmlTextWriter m_wrt;

        /// <summary>
        /// Writes no header comments, because both info objects reach the main overload as null.
        /// </summary>
        public static void IniziaSalvataggio(string nome_file, string nome_prog, string versione_prog)
        {
            IniziaSalvataggio(nome_file, nome_prog, versione_prog, null);
        }
        /// <summary>
        /// Writes at most the project comment, because the record info is passed on as null.
        /// </summary>
        public static void IniziaSalvataggio(string nome_file, string nome_prog, string versione_prog, InfoEsploraProgetto iep)
        {
            IniziaSalvataggio(nome_file, nome_prog, versione_prog, iep, null);
        }
        /// <summary>
        /// Opens the file and writes everything up to the open root element, leaving m_wrt ready
        /// for SalvaValore calls.
        /// </summary>
        public static void IniziaSalvataggio(string nome_file, string nome_prog, string versione_prog, InfoEsploraProgetto iep, InfoRecordDati ird)
        {
            m_wrt = new XmlTextWriter(nome_file, System.Text.Encoding.UTF8);
            // Any failure from here on closes the file before the exception goes back to the
            // caller.
            try
            {
            m_wrt.Formatting = Formatting.Indented;
            m_wrt.Indentation = 2;
            m_wrt.QuoteChar = '"';
            m_wrt.Namespaces = true;
            // The same instant serves the header comment, in local time fields, and the data
            // attribute, converted to UTC.
            DateTime dt_sal = DateTime.Now;
            // The true argument writes standalone="yes" in the XML declaration.
            m_wrt.WriteStartDocument(true);
            // Both comments are written between the declaration and the root element, so they sit
            // outside MideVanDati. Each is skipped when its info object is null or has nothing to
            // write.
            SalvaInfo(iep, versione_prog, dt_sal, m_wrt);
            SalvaInfo(ird, m_wrt);
            // The root element stays open here. Every Dato element is nested inside it until
            // TerminaSalvataggio calls WriteEndElement.
            m_wrt.WriteStartElement(App.XmlNsPrefixOmnia, "MideVanDati", App.XmlNsURIOmnia);
            // The attributes use the root's namespace URI, so the writer gives them the same
            // prefix as the element.
            m_wrt.WriteAttributeString("nome_programma", App.XmlNsURIOmnia, nome_prog);
            m_wrt.WriteAttributeString("versione_programma", App.XmlNsURIOmnia, versione_prog);
            m_wrt.WriteAttributeString("data", App.XmlNsURIOmnia, XmlConvert.ToString(dt_sal, XmlDateTimeSerializationMode.Utc));
            }
            catch
            {
                // Closing releases the file handle, and clearing the field stops later calls from
                // writing into the broken file. The bare throw keeps the original exception and
                // stack trace.
                m_wrt.Close();
                m_wrt = null;
                throw;
            }
        }
        /// <summary>
        /// Builds one XML comment of fixed-layout lines: the program version, the save time, the
        /// report and drawing paths, the check flag, and then every stored string line.
        /// </summary>
        public static void SalvaInfo(InfoEsploraProgetto iep, string versione_prog, DateTime ds, XmlTextWriter wrt)
        {
            if (iep != null)
            {
                // Vuoto ignores DirLavoro and Verificato, so an object with only Verificato set to
                // true writes no comment at all.
                if (iep.Vuoto())
                {
                    return;
                }
                string s_relaz, s_disegno, s_dataSalv, s_verifica;
                int l_stamp;
                StringBuilder sb = new StringBuilder();
                sb.AppendFormat("[ReleasePrinera={0}]", versione_prog);
                sb.AppendLine();
                // The fields are not zero-padded, so a single-digit month or minute is written
                // with one digit.
                s_dataSalv = string.Format("{0}_{1}_{2}_{3}_{4}", ds.Year,
                                                                  ds.Month,
                                                                  ds.Day,
                                                                  ds.Hour,
                                                                  ds.Minute);
                sb.Append(s_dataSalv);
                // Pads the value so that its label starts at column 40. For example, a
                // 12-character value gets 28 spaces, while a value of 40 or more characters gets
                // exactly one space.
                l_stamp = Math.Max(s_dataSalv.Length + 1, 40);
                sb.Append(' ', l_stamp - s_dataSalv.Length);
                sb.Append("[dataSalvataggio]");


                // When no name is set, the placeholder Non_Presente takes the place of the path,
                // so the line is always written.
                s_relaz = "Non_Presente";
                if (!string.IsNullOrEmpty(iep.NomeFileRelazione))
                {
                    // FileRelazione passes the name through Util.PercorsoRelativo only when
                    // DirLavoro is set; otherwise the stored name is used as is.
                    s_relaz = iep.FileRelazione();
                }
                sb.AppendLine();
                sb.Append(s_relaz);
                l_stamp = Math.Max(s_relaz.Length + 1, 40);
                sb.Append(' ', l_stamp - s_relaz.Length);
                sb.Append("[Nome_Relazione]");

                s_disegno = "Non_Presente";
                if (!string.IsNullOrEmpty(iep.NomeFileDisegno))
                {
                    s_disegno = iep.FileDisegno();
                }
                sb.AppendLine();
                sb.Append(s_disegno);
                l_stamp = Math.Max(s_disegno.Length + 1, 40);
                sb.Append(' ', l_stamp - s_disegno.Length);
                sb.Append("[Nome_Esecutivo]");


                // The check result is written as "1" or "0" rather than true or false.
                s_verifica = "0";
                if (iep.Verificato)
                {
                    s_verifica = "1";
                }
                sb.AppendLine();
                sb.Append(s_verifica);
                l_stamp = Math.Max(s_verifica.Length + 1, 40);
                sb.Append(' ', l_stamp - s_verifica.Length);
                sb.Append("[Risultato_Verifica]");
                // The lines added through AggiungiDatoStringa are already padded and labelled, so
                // they are appended unchanged, each on its own line.
                for (int i = 0; i <= iep.NumeroDatiStringa - 1; i++)
                {
                    sb.AppendLine();
                    sb.Append(iep[i]);
                }
                sb.AppendLine();
                // The text must not contain "--", because XmlTextWriter.WriteComment throws on
                // that sequence. The trailing newline ensures the text never ends in "-".
                wrt.WriteComment(sb.ToString());
            }
        }
        /// <summary>
        /// Writes one XML comment with one line per record, or nothing when ird is null or holds no
        /// records.
        /// </summary>
        public static void SalvaInfo(InfoRecordDati ird, XmlTextWriter wrt)
        {
            if (ird != null)
            {
                if (ird.NumeroDati <= 0)
                {
                    return;
                }
                // The starting capacity of 80 characters per record is only a sizing hint; the
                // builder grows as needed.
                StringBuilder sb = new StringBuilder(80 * ird.NumeroDati);
                // The leading newline starts the first record on the line after the comment's
                // opening marker.
                sb.AppendLine();
                for (int i = 0; i <= ird.NumeroDati - 1; i++)
                {
                    // FormattaDato appends nothing for a record with a blank description, but the
                    // newline below is still added, so that record leaves an empty line.
                    ird.FormattaDato(i, sb);
                    sb.AppendLine();
                }
                wrt.WriteComment(sb.ToString());
            }
        }
        /// <summary>
        /// Writes one element with n holding the name, v the value, and ni the number of index
        /// attributes that follow, here 0. A caller reading the file can use ni to know how many of
        /// the attributes i0 to i5 to expect.
        /// </summary>
        public static void SalvaValore(string nome, string valore)
        {
            m_wrt.WriteStartElement(App.XmlNsPrefixOmnia, "Dato", App.XmlNsURIOmnia);
            m_wrt.WriteAttributeString("n", App.XmlNsURIOmnia, nome);
            m_wrt.WriteAttributeString("v", App.XmlNsURIOmnia, valore);
            m_wrt.WriteAttributeString("ni", App.XmlNsURIOmnia, XmlConvert.ToString(0));
            m_wrt.WriteEndElement();
        }
        /// <summary>
        /// XmlConvert formats the double culture-invariantly, so 0.5 is written as "0.5" whatever
        /// the locale.
        /// </summary>
        public static void SalvaValore(string nome, double valore)
        {
            SalvaValore(nome, XmlConvert.ToString(valore));
        }
        public static void SalvaValore(string nome, int valore)
        {
            SalvaValore(nome, XmlConvert.ToString(valore));
        }
        /// <summary>
        /// Booleans are written as "true" or "false".
        /// </summary>
        public static void SalvaValore(string nome, bool valore)
        {
            SalvaValore(nome, XmlConvert.ToString(valore));
        }
        /// <summary>
        /// Converts the value to UTC text before writing. A local or unspecified DateTime is
        /// shifted from local time.
        /// </summary>
        public static void SalvaValore(string nome, DateTime valore)
        {
            SalvaValore(nome, XmlConvert.ToString(valore, XmlDateTimeSerializationMode.Utc));
        }
        /// <summary>
        /// Same layout as the unindexed overload, with ni set to 1 and a single i0 attribute.
        /// </summary>
        public static void SalvaValore(string nome, string valore, int indice)
        {
            m_wrt.WriteStartElement(App.XmlNsPrefixOmnia, "Dato", App.XmlNsURIOmnia);
            m_wrt.WriteAttributeString("n", App.XmlNsURIOmnia, nome);
            m_wrt.WriteAttributeString("v", App.XmlNsURIOmnia, valore);
            m_wrt.WriteAttributeString("ni", App.XmlNsURIOmnia, XmlConvert.ToString(1));
            m_wrt.WriteAttributeString("i0", App.XmlNsURIOmnia, XmlConvert.ToString(indice));
            m_wrt.WriteEndElement();
        }
        public static void SalvaValore(string nome, double valore, int indice)
        {
            SalvaValore(nome, XmlConvert.ToString(valore), indice);
        }
        public static void SalvaValore(string nome, int valore, int indice)
        {
            SalvaValore(nome, XmlConvert.ToString(valore), indice);
        }
        public static void SalvaValore(string nome, bool valore, int indice)
        {
            SalvaValore(nome, XmlConvert.ToString(valore), indice);
        }
        public static void SalvaValore(string nome, DateTime valore, int indice)
        {
            SalvaValore(nome, XmlConvert.ToString(valore, XmlDateTimeSerializationMode.Utc), indice);
        }
        /// <summary>
        /// Two indices: ni is 2, followed by i0 and i1 in argument order.
        /// </summary>
        public static void SalvaValore(string nome, string valore, int ind0, int ind1)
        {
            m_wrt.WriteStartElement(App.XmlNsPrefixOmnia, "Dato", App.XmlNsURIOmnia);
            m_wrt.WriteAttributeString("n", App.XmlNsURIOmnia, nome);
            m_wrt.WriteAttributeString("v", App.XmlNsURIOmnia, valore);
            m_wrt.WriteAttributeString("ni", App.XmlNsURIOmnia, XmlConvert.ToString(2));
            m_wrt.WriteAttributeString("i0", App.XmlNsURIOmnia, XmlConvert.ToString(ind0));
            m_wrt.WriteAttributeString("i1", App.XmlNsURIOmnia, XmlConvert.ToString(ind1));
            m_wrt.WriteEndElement();
        }
        public static void SalvaValore(string nome, double valore, int ind0, int ind1)
        {
            SalvaValore(nome, XmlConvert.ToString(valore), ind0, ind1);
        }
        public static void SalvaValore(string nome, int valore, int ind0, int ind1)
        {
            SalvaValore(nome, XmlConvert.ToString(valore), ind0, ind1);
        }
        public static void SalvaValore(string nome, bool valore, int ind0, int ind1)
        {
            SalvaValore(nome, XmlConvert.ToString(valore), ind0, ind1);
        }
        public static void SalvaValore(string nome, DateTime valore, int ind0, int ind1)
        {
            SalvaValore(nome, XmlConvert.ToString(valore, XmlDateTimeSerializationMode.Utc), ind0, ind1);
        }
        /// <summary>
        /// Three indices: ni is 3, followed by i0 to i2.
        /// </summary>
        public static void SalvaValore(string nome, string valore, int ind0, int ind1, int ind2)
        {
            m_wrt.WriteStartElement(App.XmlNsPrefixOmnia, "Dato", App.XmlNsURIOmnia);
            m_wrt.WriteAttributeString("n", App.XmlNsURIOmnia, nome);
            m_wrt.WriteAttributeString("v", App.XmlNsURIOmnia, valore);
            m_wrt.WriteAttributeString("ni", App.XmlNsURIOmnia, XmlConvert.ToString(3));
            m_wrt.WriteAttributeString("i0", App.XmlNsURIOmnia, XmlConvert.ToString(ind0));
            m_wrt.WriteAttributeString("i1", App.XmlNsURIOmnia, XmlConvert.ToString(ind1));
            m_wrt.WriteAttributeString("i2", App.XmlNsURIOmnia, XmlConvert.ToString(ind2));
            m_wrt.WriteEndElement();
        }
        public static void SalvaValore(string nome, double valore, int ind0, int ind1, int ind2)
        {
            SalvaValore(nome, XmlConvert.ToString(valore), ind0, ind1, ind2);
        }
        public static void SalvaValore(string nome, int valore, int ind0, int ind1, int ind2)
        {
            SalvaValore(nome, XmlConvert.ToString(valore), ind0, ind1, ind2);
        }
        public static void SalvaValore(string nome, bool valore, int ind0, int ind1, int ind2)
        {
            SalvaValore(nome, XmlConvert.ToString(valore), ind0, ind1, ind2);
        }
        public static void SalvaValore(string nome, DateTime valore, int ind0, int ind1, int ind2)
        {
            SalvaValore(nome, XmlConvert.ToString(valore, XmlDateTimeSerializationMode.Utc), ind0, ind1, ind2);
        }
        /// <summary>
        /// Four indices: ni is 4, followed by i0 to i3.
        /// </summary>
        public static void SalvaValore(string nome, string valore, int ind0, int ind1, int ind2, int ind3)
        {
            m_wrt.WriteStartElement(App.XmlNsPrefixOmnia, "Dato", App.XmlNsURIOmnia);
            m_wrt.WriteAttributeString("n", App.XmlNsURIOmnia, nome);
            m_wrt.WriteAttributeString("v", App.XmlNsURIOmnia, valore);
            m_wrt.WriteAttributeString("ni", App.XmlNsURIOmnia, XmlConvert.ToString(4));
            m_wrt.WriteAttributeString("i0", App.XmlNsURIOmnia, XmlConvert.ToString(ind0));
            m_wrt.WriteAttributeString("i1", App.XmlNsURIOmnia, XmlConvert.ToString(ind1));
            m_wrt.WriteAttributeString("i2", App.XmlNsURIOmnia, XmlConvert.ToString(ind2));
            m_wrt.WriteAttributeString("i3", App.XmlNsURIOmnia, XmlConvert.ToString(ind3));
            m_wrt.WriteEndElement();
        }
        public static void SalvaValore(string nome, double valore, int ind0, int ind1, int ind2, int ind3)
        {
            SalvaValore(nome, XmlConvert.ToString(valore), ind0, ind1, ind2, ind3);
        }
        public static void SalvaValore(string nome, int valore, int ind0, int ind1, int ind2, int ind3)
        {
            SalvaValore(nome, XmlConvert.ToString(valore), ind0, ind1, ind2, ind3);
        }
        public static void SalvaValore(string nome, bool valore, int ind0, int ind1, int ind2, int ind3)
        {
            SalvaValore(nome, XmlConvert.ToString(valore), ind0, ind1, ind2, ind3);
        }
        public static void SalvaValore(string nome, DateTime valore, int ind0, int ind1, int ind2, int ind3)
        {
            SalvaValore(nome, XmlConvert.ToString(valore, XmlDateTimeSerializationMode.Utc), ind0, ind1, ind2, ind3);
        }
        /// <summary>
        /// Five indices: ni is 5, followed by i0 to i4.
        /// </summary>
        public static void SalvaValore(string nome, string valore, int ind0, int ind1, int ind2, int ind3, int ind4)
        {
            m_wrt.WriteStartElement(App.XmlNsPrefixOmnia, "Dato", App.XmlNsURIOmnia);
            m_wrt.WriteAttributeString("n", App.XmlNsURIOmnia, nome);
            m_wrt.WriteAttributeString("v", App.XmlNsURIOmnia, valore);
            m_wrt.WriteAttributeString("ni", App.XmlNsURIOmnia, XmlConvert.ToString(5));
            m_wrt.WriteAttributeString("i0", App.XmlNsURIOmnia, XmlConvert.ToString(ind0));
            m_wrt.WriteAttributeString("i1", App.XmlNsURIOmnia, XmlConvert.ToString(ind1));
            m_wrt.WriteAttributeString("i2", App.XmlNsURIOmnia, XmlConvert.ToString(ind2));
            m_wrt.WriteAttributeString("i3", App.XmlNsURIOmnia, XmlConvert.ToString(ind3));
            m_wrt.WriteAttributeString("i4", App.XmlNsURIOmnia, XmlConvert.ToString(ind4));
            m_wrt.WriteEndElement();
        }
        public static void SalvaValore(string nome, double valore, int ind0, int ind1, int ind2, int ind3, int ind4)
        {
            SalvaValore(nome, XmlConvert.ToString(valore), ind0, ind1, ind2, ind3, ind4);
        }
        public static void SalvaValore(string nome, int valore, int ind0, int ind1, int ind2, int ind3, int ind4)
        {
            SalvaValore(nome, XmlConvert.ToString(valore), ind0, ind1, ind2, ind3, ind4);
        }
        public static void SalvaValore(string nome, bool valore, int ind0, int ind1, int ind2, int ind3, int ind4)
        {
            SalvaValore(nome, XmlConvert.ToString(valore), ind0, ind1, ind2, ind3, ind4);
        }
        public static void SalvaValore(string nome, DateTime valore, int ind0, int ind1, int ind2, int ind3, int ind4)
        {
            SalvaValore(nome, XmlConvert.ToString(valore, XmlDateTimeSerializationMode.Utc), ind0, ind1, ind2, ind3, ind4);
        }
        /// <summary>
        /// Six indices, the largest set of overloads here: ni is 6, followed by i0 to i5.
        /// </summary>
        public static void SalvaValore(string nome, string valore, int ind0, int ind1, int ind2, int ind3, int ind4, int ind5)
        {
            m_wrt.WriteStartElement(App.XmlNsPrefixOmnia, "Dato", App.XmlNsURIOmnia);
            m_wrt.WriteAttributeString("n", App.XmlNsURIOmnia, nome);
            m_wrt.WriteAttributeString("v", App.XmlNsURIOmnia, valore);
            m_wrt.WriteAttributeString("ni", App.XmlNsURIOmnia, XmlConvert.ToString(6));
            m_wrt.WriteAttributeString("i0", App.XmlNsURIOmnia, XmlConvert.ToString(ind0));
            m_wrt.WriteAttributeString("i1", App.XmlNsURIOmnia, XmlConvert.ToString(ind1));
            m_wrt.WriteAttributeString("i2", App.XmlNsURIOmnia, XmlConvert.ToString(ind2));
            m_wrt.WriteAttributeString("i3", App.XmlNsURIOmnia, XmlConvert.ToString(ind3));
            m_wrt.WriteAttributeString("i4", App.XmlNsURIOmnia, XmlConvert.ToString(ind4));
            m_wrt.WriteAttributeString("i5", App.XmlNsURIOmnia, XmlConvert.ToString(ind5));
            m_wrt.WriteEndElement();
        }
        public static void SalvaValore(string nome, double valore, int ind0, int ind1, int ind2, int ind3, int ind4, int ind5)
        {
            SalvaValore(nome, XmlConvert.ToString(valore), ind0, ind1, ind2, ind3, ind4, ind5);
        }
        public static void SalvaValore(string nome, int valore, int ind0, int ind1, int ind2, int ind3, int ind4, int ind5)
        {
            SalvaValore(nome, XmlConvert.ToString(valore), ind0, ind1, ind2, ind3, ind4, ind5);
        }
        public static void SalvaValore(string nome, bool valore, int ind0, int ind1, int ind2, int ind3, int ind4, int ind5)
        {
            SalvaValore(nome, XmlConvert.ToString(valore), ind0, ind1, ind2, ind3, ind4, ind5);
        }
        public static void SalvaValore(string nome, DateTime valore, int ind0, int ind1, int ind2, int ind3, int ind4, int ind5)
        {
            // Like the other DateTime overloads, the value is converted to UTC before it is stored
            // in v.
            SalvaValore(nome, XmlConvert.ToString(valore, XmlDateTimeSerializationMode.Utc), ind0, ind1, ind2, ind3, ind4, ind5);
        }
        /// <summary>
        /// Ends a save. WriteEndElement closes MideVanDati and WriteEndDocument closes anything
        /// still open; Close then flushes and releases the file. Clearing m_wrt means a new
        /// IniziaSalvataggio is needed before any further SalvaValore call.
        /// </summary>
        public static void TerminaSalvataggio()
        {
            m_wrt.WriteEndElement();
            m_wrt.WriteEndDocument();
            m_wrt.Close();
            m_wrt = null;
        }

        /// <summary>
        /// Collects the project information that SalvaInfo writes as a header comment. All fields
        /// start empty, so an untouched instance counts as empty and produces no comment.
        /// </summary>
        public class InfoEsploraProgetto
        {
            private string m_dirlav;
            private string m_nome_relazione;
            private string m_nome_disegno;
            private bool m_verificato;
            /// <summary>
            /// Ready-made comment lines, kept in insertion order and written in that order by
            /// SalvaInfo.
            /// </summary>
            private List<String> m_str;
            public InfoEsploraProgetto()
            {
                m_dirlav = string.Empty;
                m_nome_relazione = string.Empty;
                m_nome_disegno = string.Empty;
                m_verificato = false;
                m_str = new List<string>();
            }
            public string DirLavoro
            {
                get { return m_dirlav; }
                set { m_dirlav = value; }
            }
            public string NomeFileRelazione
            {
                get { return m_nome_relazione; }
                set { m_nome_relazione = value; }
            }
            public string NomeFileDisegno
            {
                get { return m_nome_disegno; }
                set { m_nome_disegno = value; }
            }
            public bool Verificato
            {
                get { return m_verificato; }
                set { m_verificato = value; }
            }
            public int NumeroDatiStringa
            {
                get { return m_str.Count; }
            }
            /// <summary>
            /// IndexerName gives the indexer the property name DatoStringa for other .NET
            /// languages. Indices outside 0 to NumeroDatiStringa - 1 throw, as they do for List.
            /// </summary>
            [System.Runtime.CompilerServices.IndexerName("DatoStringa")]
            public string this[int ind]
            {
                get { return m_str[ind]; }
                set { m_str[ind] = value; }
            }
            /// <summary>
            /// Stores the text unchanged; the other overloads build their line and then call this
            /// one.
            /// </summary>
            public void AggiungiDatoStringa(string txt)
            {
                m_str.Add(txt);
            }
            /// <summary>
            /// Both arguments are trimmed, so neither may be null. For example,
            /// AggiungiDatoStringa(" L ", "2.5") stores "2.5", then 37 spaces, then "[L]", putting
            /// the label at column 40.
            /// </summary>
            public void AggiungiDatoStringa(string nome, string valore)
            {
                nome = nome.Trim();
                valore = valore.Trim();
                int l_stamp;
                StringBuilder sb = new StringBuilder();
                sb.Append(valore);
                l_stamp = Math.Max(valore.Length + 1, 40);
                sb.Append(' ', l_stamp - valore.Length);
                sb.Append('[');
                sb.Append(nome);
                sb.Append(']');
                this.AggiungiDatoStringa(sb.ToString());
            }
            /// <summary>
            /// Same layout with the index after the name, separated by a space, for example "[L
            /// 3]". The index is formatted with the current culture.
            /// </summary>
            public void AggiungiDatoStringa(string nome, string valore, int ind)
            {
                nome = nome.Trim();
                valore = valore.Trim();
                int l_stamp;
                StringBuilder sb = new StringBuilder();
                sb.Append(valore);
                l_stamp = Math.Max(valore.Length + 1, 40);
                sb.Append(' ', l_stamp - valore.Length);
                sb.Append('[');
                sb.Append(nome);
                sb.Append(' ');
                sb.AppendFormat("{0}", ind);
                sb.Append(']');
                this.AggiungiDatoStringa(sb.ToString());
            }
            /// <summary>
            /// Two indices, separated by spaces inside the brackets. For example, nome "L", valore
            /// "2.5" and indices 1 and 3 give "2.5", then 37 spaces, then "[L 1 3]".
            /// </summary>
            public void AggiungiDatoStringa(string nome, string valore, int ind0, int ind1)
            {
                nome = nome.Trim();
                valore = valore.Trim();
                int l_stamp;
                StringBuilder sb = new StringBuilder();
                sb.Append(valore);
                l_stamp = Math.Max(valore.Length + 1, 40);
                sb.Append(' ', l_stamp - valore.Length);
                sb.Append('[');
                sb.Append(nome);
                sb.Append(' ');
                sb.AppendFormat("{0} {1}", ind0, ind1);
                sb.Append(']');
                this.AggiungiDatoStringa(sb.ToString());
            }
            /// <summary>
            /// Three indices, written after the name in argument order.
            /// </summary>
            public void AggiungiDatoStringa(string nome, string valore, int ind0, int ind1, int ind2)
            {
                nome = nome.Trim();
                valore = valore.Trim();
                int l_stamp;
                StringBuilder sb = new StringBuilder();
                sb.Append(valore);
                l_stamp = Math.Max(valore.Length + 1, 40);
                sb.Append(' ', l_stamp - valore.Length);
                sb.Append('[');
                sb.Append(nome);
                sb.Append(' ');
                sb.AppendFormat("{0} {1} {2}", ind0, ind1, ind2);
                sb.Append(']');
                this.AggiungiDatoStringa(sb.ToString());
            }
            /// <summary>
            /// Four indices, the largest form here; more indices can be written by building the
            /// line by hand and using the one-argument overload.
            /// </summary>
            public void AggiungiDatoStringa(string nome, string valore, int ind0, int ind1, int ind2, int ind3)
            {
                nome = nome.Trim();
                valore = valore.Trim();
                int l_stamp;
                StringBuilder sb = new StringBuilder();
                sb.Append(valore);
                l_stamp = Math.Max(valore.Length + 1, 40);
                sb.Append(' ', l_stamp - valore.Length);
                sb.Append('[');
                sb.Append(nome);
                sb.Append(' ');
                sb.AppendFormat("{0} {1} {2} {3}", ind0, ind1, ind2, ind3);
                sb.Append(']');
                this.AggiungiDatoStringa(sb.ToString());
            }

            /// <summary>
            /// Returns true only when both file names are empty and every stored line is null or
            /// empty. DirLavoro and Verificato are not checked.
            /// </summary>
            internal bool Vuoto()
            {
                if (!string.IsNullOrEmpty(m_nome_relazione))
                {
                    return false;
                }
                if (!string.IsNullOrEmpty(m_nome_disegno))
                {
                    return false;
                }
                for (int i = 0; i <= m_str.Count - 1; i++)
                {
                    if (!string.IsNullOrEmpty(m_str[i]))
                    {
                        return false;
                    }
                }
                return true;
            }

            /// <summary>
            /// Returns the report name unchanged when no working directory is set. Otherwise it
            /// returns what Util.PercorsoRelativo gives for that directory and name.
            /// </summary>
            internal string FileRelazione()
            {
                if (string.IsNullOrEmpty(m_dirlav))
                {
                    return m_nome_relazione;
                }
                else
                {
                    return Util.PercorsoRelativo(m_dirlav, m_nome_relazione);
                }
            }

            /// <summary>
            /// Same rule as FileRelazione, applied to the drawing name.
            /// </summary>
            internal string FileDisegno()
            {
                if (string.IsNullOrEmpty(m_dirlav))
                {
                    return m_nome_disegno;
                }
                else
                {
                    return Util.PercorsoRelativo(m_dirlav, m_nome_disegno);
                }
            }
        }
        /// <summary>
        /// Holds value and description pairs for SalvaInfo's record comment, in the order they were
        /// added. Svuota allows one instance to be reused for another save.
        /// </summary>
        public class InfoRecordDati
        {
            private List<RecordDati> m_rd;

            public InfoRecordDati()
            {
                m_rd = new List<RecordDati>();
            }

            public int NumeroDati
            {
                get { return m_rd.Count; }
            }
            public void AggiungiRecord(string da, string de)
            {
                m_rd.Add(new RecordDati(da, de));
            }
            public void AggiungiRecord(string da, string de, int[] ind)
            {
                m_rd.Add(new RecordDati(da, de, ind));
            }
            public void Svuota()
            {
                m_rd.Clear();
            }

            /// <summary>
            /// Appends one line for record i without a newline; SalvaInfo adds the newline. For
            /// example, Dato "12", Descrizione "Quota" and indices {0, 2} give "12", then 38
            /// spaces, then "[Quota 0 2]".
            /// </summary>
            internal void FormattaDato(int i, StringBuilder sb)
            {
                // A null or whitespace-only description means the record is skipped entirely, even
                // when it has a value.
                if(string.IsNullOrWhiteSpace(m_rd[i].Descrizione))
                {
                    return;
                }
                if (m_rd[i].Dato == null)
                {
                    // A null value still takes up the 40-character column, so the label keeps its
                    // place.
                    sb.Append(' ', 40);
                }
                else
                {
                    string s_dato = m_rd[i].Dato.Trim();
                    // PadRight adds nothing to a trimmed value of 40 or more characters, so the
                    // bracket then follows the value directly, with no space in between.
                    s_dato = s_dato.PadRight(40);
                    sb.Append(s_dato);
                }
                string s_disc = m_rd[i].Descrizione.Trim();
                sb.Append('[');
                sb.Append(s_disc);
                // Each index is written with a leading space; a null or empty array leaves just
                // the description in brackets.
                if (m_rd[i].Indici != null)
                {
                    if (m_rd[i].Indici.Length > 0)
                    {
                        for (int j = 0; j <= m_rd[i].Indici.Length - 1; j++)
                        {
                            sb.AppendFormat(" {0}", m_rd[i].Indici[j]);
                        }
                    }
                }
                sb.Append(']');
            }

            /// <summary>
            /// Plain holder for one record. Any property may be null, and FormattaDato handles a
            /// null value and null indices.
            /// </summary>
            public class RecordDati
            {
                private string _Dato;
                public string Dato
                {
                    get { return _Dato; }
                    set { _Dato = value; }
                }

                private string _Descrizione;
                public string Descrizione
                {
                    get { return _Descrizione; }
                    set { _Descrizione = value; }
                }

                private int[] _Indici;
                public int[] Indici
                {
                    get { return _Indici; }
                    set { _Indici = value; }
                }

                /// <summary>
                /// The empty defaults are replaced at once by the arguments, so a null argument
                /// leaves its property null, while Indici remains an empty array.
                /// </summary>
                public RecordDati(string da, string de)
                {
                    this.Dato = string.Empty;
                    this.Descrizione = string.Empty;
                    this.Indici = new int[0];
                    this.Dato = da;
                    this.Descrizione = de;
                }
                /// <summary>
                /// Here ind replaces the empty array too, so a null ind leaves Indici null.
                /// </summary>
                public RecordDati(string da, string de, int[] ind)
                {
                    this.Dato = string.Empty;
                    this.Descrizione = string.Empty;
                    this.Indici = new int[0];
                    this.Dato = da;
                    this.Descrizione = de;
                    this.Indici = ind;
                }
            }
        }
    }
}
