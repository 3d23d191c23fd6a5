using System;
using System.Collections.Generic;
using System.Linq;
using System.IO;
using System.Globalization;
namespace MideVan
{
    /// <summary>
    /// Reads a material library text file line by line into ObjMaterial objects. Settings apply to
    /// the most recent newmtl entry.
    /// </summary>
    sealed internal class ObjMtlReader
    {
        #region Members
        //Stream per la lettura
        StreamReader m_sr;
        //Corrente
        string m_cl;
        //Decode
        string[] m_cd;
        //Materiali
        List<ObjMaterial> m_mtl;
        #endregion

        #region Constructors
        /// <summary>
        /// Costruttore di default
        /// </summary>
        internal ObjMtlReader() : this(null) { }
        /// <summary>
        /// Costruttore specificando lo stream di lettura
        /// </summary>
        /// <param name="sr">StreamReader</param>
        internal ObjMtlReader(StreamReader sr)
        {
            // The stream is neither opened nor closed here, so the caller keeps ownership of it.
            m_sr = sr;
            m_cl = String.Empty;
            m_cd = null;
            m_mtl = null;
        }
        #endregion

        #region Methods
        /// <summary>
        /// Legge lo stream indicato e restituisce gli ObjMaterial trovati
        /// </summary>
        /// <returns>Array di ObjMaterial (eventualmente vuoto)</returns>
        internal ObjMaterial[] Read()
        {
            //Inizializzo le variabili di lavoro
            m_cl = String.Empty;
            // The state is reset at every call. A second Read continues from the current stream
            // position and returns only the materials found after it.
            m_cd = null;
            m_mtl = new List<ObjMaterial>();

            //Continuo a processare stream fino a fine di esso
            while (!m_sr.EndOfStream)
            {
                //Legge la linea corrente
                m_cl = m_sr.ReadLine();

                //Verifica se vuota
                if (String.IsNullOrWhiteSpace(m_cl))
                {
                    // Blank and whitespace-only lines are skipped before trimming.
                    continue;
                }
                // Trimming lets indented keywords and comments be recognised.
                m_cl = m_cl.Trim();

                //Verifica se un commento
                if (m_cl.StartsWith("#"))
                {
                    continue;
                }

                //Processo la linea corrente
                m_cd = m_cl.Split(new char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
                // Tokens are split on spaces only, so tabs stay inside tokens. Lines with a single
                // token, such as a bare "newmtl", are skipped.
                if (Object.ReferenceEquals(m_cd, null) || m_cd.Length < 2)
                {
                    continue;
                }

                //Processa la linea corrente
                ProcessCurrentLine();
            }

            //Restituisce il risultato
            return m_mtl.ToArray();
        }

        /// <summary>
        /// Processa la riga corrente presente su "m_cd" che NON è vuota, commento e pregi della lunghezza minima
        /// </summary>
        /// <returns>True corretta false altrimenti</returns>
        bool ProcessCurrentLine()
        {
            //A seconda del tipo di riga
            switch (m_cd[0])
            {
                // The material name must be exactly one token, so a name containing spaces rejects
                // the line. A repeated name adds a second, separate material.
                case "newmtl":
                    //Nuovo materiale
                    if (m_cd.Length == 2)
                    {
                        //Aggiungo nuovo materiale 
                        m_mtl.Add(new ObjMaterial());
                        m_mtl[m_mtl.Count - 1].Name = m_cd[1];
                    }
                    else
                    {
                        //Errore numero argomenti
                        return false;
                    }
                    break;
                // Colour lines before any newmtl are ignored. One value sets grey (R = G = B),
                // three values set R, G, B, and any other count rejects the line.
                case "Ka":
                    //Colore ambiente del materiale corrente
                    if (m_mtl.Count <= 0)
                    {
                        return false;
                    }
                    else if (m_cd.Length == 2)
                    {
                        // Numbers are parsed with the invariant culture. A malformed number throws
                        // and aborts the whole Read.
                        m_mtl[m_mtl.Count - 1].Ka.R = Single.Parse(m_cd[1], CultureInfo.InvariantCulture);
                        m_mtl[m_mtl.Count - 1].Ka.G = m_mtl[m_mtl.Count - 1].Ka.R;
                        m_mtl[m_mtl.Count - 1].Ka.B = m_mtl[m_mtl.Count - 1].Ka.R;
                    }
                    else if (m_cd.Length == 4)
                    {
                        m_mtl[m_mtl.Count - 1].Ka.R = Single.Parse(m_cd[1], CultureInfo.InvariantCulture);
                        m_mtl[m_mtl.Count - 1].Ka.G = Single.Parse(m_cd[2], CultureInfo.InvariantCulture);
                        m_mtl[m_mtl.Count - 1].Ka.B = Single.Parse(m_cd[3], CultureInfo.InvariantCulture);
                    }
                    else
                    {
                        return false;
                    }
                    break;
                case "Kd":
                    //Colore diffusione del materiale corrente
                    if (m_mtl.Count <= 0)
                    {
                        return false;
                    }
                    else if (m_cd.Length == 2)
                    {
                        m_mtl[m_mtl.Count - 1].Kd.R = Single.Parse(m_cd[1], CultureInfo.InvariantCulture);
                        m_mtl[m_mtl.Count - 1].Kd.G = m_mtl[m_mtl.Count - 1].Kd.R;
                        m_mtl[m_mtl.Count - 1].Kd.B = m_mtl[m_mtl.Count - 1].Kd.R;
                    }
                    else if (m_cd.Length == 4)
                    {
                        m_mtl[m_mtl.Count - 1].Kd.R = Single.Parse(m_cd[1], CultureInfo.InvariantCulture);
                        m_mtl[m_mtl.Count - 1].Kd.G = Single.Parse(m_cd[2], CultureInfo.InvariantCulture);
                        m_mtl[m_mtl.Count - 1].Kd.B = Single.Parse(m_cd[3], CultureInfo.InvariantCulture);
                    }
                    else
                    {
                        return false;
                    }
                    break;
                case "Ks":
                    //Colore speculare del materiale corrente
                    if (m_mtl.Count <= 0)
                    {
                        return false;
                    }
                    else if (m_cd.Length == 2)
                    {
                        m_mtl[m_mtl.Count - 1].Ks.R = Single.Parse(m_cd[1], CultureInfo.InvariantCulture);
                        m_mtl[m_mtl.Count - 1].Ks.G = m_mtl[m_mtl.Count - 1].Ks.R;
                        m_mtl[m_mtl.Count - 1].Ks.B = m_mtl[m_mtl.Count - 1].Ks.R;
                    }
                    else if (m_cd.Length == 4)
                    {
                        m_mtl[m_mtl.Count - 1].Ks.R = Single.Parse(m_cd[1], CultureInfo.InvariantCulture);
                        m_mtl[m_mtl.Count - 1].Ks.G = Single.Parse(m_cd[2], CultureInfo.InvariantCulture);
                        m_mtl[m_mtl.Count - 1].Ks.B = Single.Parse(m_cd[3], CultureInfo.InvariantCulture);
                    }
                    else
                    {
                        return false;
                    }
                    break;
                case "illum":
                    //Illuminazione del materiale corrente
                    if (m_mtl.Count <= 0)
                    {
                        return false;
                    }
                    if (m_cd.Length == 2)
                    {
                        // UInt16.Parse throws on negative values and on values above 65535.
                        m_mtl[m_mtl.Count - 1].Illumination = UInt16.Parse(m_cd[1]);
                    }
                    else
                    {
                        return false;
                    }
                    break;
                case "d":
                    //Trasparenza del materiale corrente
                    if (m_mtl.Count <= 0)
                    {
                        return false;
                    }
                    if (m_cd.Length == 2)
                    {
                        // The value is stored as given, with no range check.
                        m_mtl[m_mtl.Count - 1].D = Single.Parse(m_cd[1], CultureInfo.InvariantCulture);
                    }
                    else
                    {
                        return false;
                    }
                    break;
                case "Ns":
                    //Specular exponent del materiale corrente
                    if (m_mtl.Count <= 0)
                    {
                        return false;
                    }
                    if (m_cd.Length == 2)
                    {
                        m_mtl[m_mtl.Count - 1].Ns = Single.Parse(m_cd[1], CultureInfo.InvariantCulture);
                    }
                    else
                    {
                        return false;
                    }
                    break;
                case "Ni":
                    //Refraction index  del materiale corrente
                    if (m_mtl.Count <= 0)
                    {
                        return false;
                    }
                    if (m_cd.Length == 2)
                    {
                        m_mtl[m_mtl.Count - 1].Ni = Single.Parse(m_cd[1], CultureInfo.InvariantCulture);
                    }
                    else
                    {
                        return false;
                    }
                    break;
                // The file name is always taken as the last token. A file name containing spaces
                // keeps only its last part.
                case "map_Ka":
                    //Texture 2d sul colore ambiente sull'ObjMaterial corrente
                    if (m_mtl.Count <= 0)
                    {
                        return false;
                    }
                    if (m_cd.Length < 2)
                    {
                        return false;
                    }
                    //Il nome file è sempre l'ultima parte
                    m_mtl[m_mtl.Count - 1].MapKa.Filename = m_cd[m_cd.Length - 1];
                    // The option tokens are decoded after the file name is set. Their values
                    // persist on the material's texture object.
                    DecodeTextureMapStatements(m_mtl[m_mtl.Count - 1].MapKa);
                    break;
                case "map_Kd":
                    //Texture 2d sul colore di diffusione sull'ObjMaterial corrente
                    if (m_mtl.Count <= 0)
                    {
                        return false;
                    }
                    if (m_cd.Length < 2)
                    {
                        return false;
                    }
                    //Il nome file è sempre l'ultima parte
                    m_mtl[m_mtl.Count - 1].MapKd.Filename = m_cd[m_cd.Length - 1];
                    DecodeTextureMapStatements(m_mtl[m_mtl.Count - 1].MapKd);
                    break;
                case "map_Ks":
                    //Texture 2d sul colore speculare sull'ObjMaterial corrente
                    if (m_mtl.Count <= 0)
                    {
                        return false;
                    }
                    if (m_cd.Length < 2)
                    {
                        return false;
                    }
                    //Il nome file è sempre l'ultima parte
                    m_mtl[m_mtl.Count - 1].MapKs.Filename = m_cd[m_cd.Length - 1];
                    DecodeTextureMapStatements(m_mtl[m_mtl.Count - 1].MapKs);
                    break;
                case "map_Ns":
                    //Texture 2d sull'esponente speculare sull'ObjMaterial corrente
                    if (m_mtl.Count <= 0)
                    {
                        return false;
                    }
                    if (m_cd.Length < 2)
                    {
                        return false;
                    }
                    //Il nome file è sempre l'ultima parte
                    m_mtl[m_mtl.Count - 1].MapNs.Filename = m_cd[m_cd.Length - 1];
                    DecodeTextureMapStatements(m_mtl[m_mtl.Count - 1].MapNs);
                    break;
                case "map_d":
                    //Texture 2d sul materiale corrente
                    if (m_mtl.Count <= 0)
                    {
                        return false;
                    }
                    if (m_cd.Length < 2)
                    {
                        return false;
                    }
                    //Il nome file è sempre l'ultima parte
                    m_mtl[m_mtl.Count - 1].MapD.Filename = m_cd[m_cd.Length - 1];
                    DecodeTextureMapStatements(m_mtl[m_mtl.Count - 1].MapD);
                    break;
                // Unknown keywords return false. Read ignores the result, so such lines are
                // silently dropped.
                default:
                    //Non so cosa sia o non mi interessa
                    return false;
            }

            //Restituisco
            return true;
        }

        /// <summary>
        /// Decodifica i token su "m_cd" in un oggetto ObjMaterialTexture
        /// </summary>
        /// <param name="mt">Texture mapping da riempire con i dati in "m_cd"</param>
        void DecodeTextureMapStatements(ObjMaterialTexture mt)
        {
            //Parto da 1 (non saltando quanto è certamente comunque il nome del file texture 
            //che è sempre l'ultimo parametro)
            for (int i = 1; i < m_cd.Length - 1; i++)
            {
                //A seconda del token corrente
                switch (m_cd[i])
                {
                    // The condition i + 1 < Length - 1 makes sure the value consumed is not the
                    // file name. A value other than on or off leaves the flag unchanged and is not
                    // consumed; it is then visited as a token.
                    case "-blendu":
                        //controlla se non sia l'ultimo argomento
                        if (i + 1 < m_cd.Length - 1)
                        {
                            //del tipo on
                            if (String.Compare(m_cd[i + 1], "on", true) == 0)
                            {
                                mt.BlendU = true;
                                i++;
                            }
                            //del tipo off
                            else if (String.Compare(m_cd[i + 1], "off", true) == 0)
                            {
                                mt.BlendU = false;
                                i++;
                            }
                        }
                        break;
                    case "-blendv":
                        //controlla se non sia l'ultimo argomento
                        if (i + 1 < m_cd.Length - 1)
                        {
                            //del tipo on
                            if (String.Compare(m_cd[i + 1], "on", true) == 0)
                            {
                                mt.BlendV = true;
                                i++;
                            }
                            //del tipo off
                            else if (String.Compare(m_cd[i + 1], "off", true) == 0)
                            {
                                mt.BlendV = false;
                                i++;
                            }
                        }
                        break;
                    case "-clamp":
                        //controlla se non sia l'ultimo argomento
                        if (i + 1 < m_cd.Length - 1)
                        {
                            //del tipo on
                            if (String.Compare(m_cd[i + 1], "on", true) == 0)
                            {
                                mt.Clamp = true;
                                i++;
                            }
                            //del tipo off
                            else if (String.Compare(m_cd[i + 1], "off", true) == 0)
                            {
                                mt.Clamp = false;
                                i++;
                            }
                        }
                        break;
                    // The offset is reset to zero, then filled with up to three following numbers.
                    // For example, "-o 0.5 0.2 tex.png" gives U=0.5, V=0.2, W=0. A negative number
                    // starts with "-", so "-o -0.5" is read as no value and leaves U=0.
                    case "-o":
                        //Valori x/y/z di offset (nell'ordine) in float opzionali
                        mt.Offset.U = 0.0f;
                        mt.Offset.V = 0.0f;
                        mt.Offset.W = 0.0f;
                        //Controllo se non è l'ultimo argomento e se non sia un token (anche se questo a rigore non è permesso dalle specifiche che però in effetti fanno un po' pietà)
                        if (i + 1 < m_cd.Length - 1 && !m_cd[i + 1].StartsWith("-"))
                        {
                            //Primo elemento dell'offset
                            mt.Offset.U = Single.Parse(m_cd[i + 1], CultureInfo.InvariantCulture);
                            //Salto
                            i++;

                            //Ora controllo il secondo se c'è
                            if (i + 1 < m_cd.Length - 1 && !m_cd[i + 1].StartsWith("-"))
                            {
                                //Secondo elemento dell'offset
                                mt.Offset.V = Single.Parse(m_cd[i + 1], CultureInfo.InvariantCulture);
                                //Salto
                                i++;

                                //Ora controllo il terzo se c'è
                                if (i + 1 < m_cd.Length - 1 && !m_cd[i + 1].StartsWith("-"))
                                {
                                    //Terzo elemento dell'offset
                                    mt.Offset.W = Single.Parse(m_cd[i + 1], CultureInfo.InvariantCulture);
                                    //Salto
                                    i++;
                                }
                            }
                        }
                        break;
                    // Same rules as the offset. An omitted scale component becomes 0, not 1.
                    case "-s":
                        //Valori x/y/z di scale (nell'ordine) in float opzionali
                        mt.Scale.U = 0.0f;
                        mt.Scale.V = 0.0f;
                        mt.Scale.W = 0.0f;
                        //Controllo se non è l'ultimo argomento e se non sia un token (anche se questo a rigore non è permesso dalle specifiche che però in effetti fanno un po' pietà)
                        if (i + 1 < m_cd.Length - 1 && !m_cd[i + 1].StartsWith("-"))
                        {
                            //Primo elemento della scala
                            mt.Scale.U = Single.Parse(m_cd[i + 1], CultureInfo.InvariantCulture);
                            //Salto
                            i++;

                            //Ora controllo il secondo se c'è
                            if (i + 1 < m_cd.Length - 1 && !m_cd[i + 1].StartsWith("-"))
                            {
                                //Secondo elemento della scala
                                mt.Scale.V = Single.Parse(m_cd[i + 1], CultureInfo.InvariantCulture);
                                //Salto
                                i++;

                                //Ora controllo il terzo se c'è
                                if (i + 1 < m_cd.Length - 1 && !m_cd[i + 1].StartsWith("-"))
                                {
                                    //Terzo elemento della scala
                                    mt.Scale.W = Single.Parse(m_cd[i + 1], CultureInfo.InvariantCulture);
                                    //Salto
                                    i++;
                                }
                            }
                        }
                        break;
                    // Same rules as the offset. Missing components stay 0.
                    case "-t":
                        //Valori x/y/z di turbolence (nell'ordine) in float opzionali
                        mt.Turbulence.U = 0.0f;
                        mt.Turbulence.V = 0.0f;
                        mt.Turbulence.W = 0.0f;
                        //Controllo se non è l'ultimo argomento e se non sia un token (anche se questo a rigore non è permesso dalle specifiche che però in effetti fanno un po' pietà)
                        if (i + 1 < m_cd.Length - 1 && !m_cd[i + 1].StartsWith("-"))
                        {
                            //Primo elemento della turbolenza
                            mt.Turbulence.U = Single.Parse(m_cd[i + 1], CultureInfo.InvariantCulture);
                            //Salto
                            i++;

                            //Ora controllo il secondo se c'è
                            if (i + 1 < m_cd.Length - 1 && !m_cd[i + 1].StartsWith("-"))
                            {
                                //Secondo elemento della turbolenza
                                mt.Turbulence.V = Single.Parse(m_cd[i + 1], CultureInfo.InvariantCulture);
                                //Salto
                                i++;

                                //Ora controllo il terzo se c'è
                                if (i + 1 < m_cd.Length - 1 && !m_cd[i + 1].StartsWith("-"))
                                {
                                    //Terzo elemento della turbolenza
                                    mt.Turbulence.W = Single.Parse(m_cd[i + 1], CultureInfo.InvariantCulture);
                                    //Salto
                                    i++;
                                }
                            }
                        }
                        break;
                    // Unknown options are ignored, and their arguments are then visited as
                    // ordinary tokens.
                    default:
                        break;
                }
            }
        }
        #endregion
    }
}
