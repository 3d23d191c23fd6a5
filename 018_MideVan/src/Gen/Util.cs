using System;
using System.Globalization;
using System.IO;

namespace MideVan
{
    /// <summary>
    /// Funzioni di utilità: lettura di coppie e terne di numeri da testo, percorsi relativi e
    /// comparatori a modello fisso.
    /// </summary>
    public static partial class Util
    {
        /// <summary>
        /// Comparatore che confronta un modello fisso (fornito alla costruzione) con un oggetto:
        /// restituisce un valore negativo se il modello precede l'oggetto, zero se coincidono,
        /// positivo se lo segue. Serve alle ricerche binarie per chiave.
        /// </summary>
        public interface IFixedComparer<T>
        {
            int Compare(T v);
        }

        /// <summary>
        /// Legge due numeri dal testo s, separati da sep, con la cultura corrente (come li
        /// scrive ToString). Solleva FormatException se il testo non contiene esattamente due
        /// numeri.
        /// </summary>
        public static void ParseCoppiaDouble(string s, string sep, ref double x, ref double y)
        {
            double[] v = ParseNumeri(s, sep, NumberStyles.Float, CultureInfo.CurrentCulture, 2);
            x = v[0];
            y = v[1];
        }

        /// <summary>
        /// Legge due numeri dal testo s con lo stile e il formato dati; il separatore è ","
        /// oppure ";" se la virgola è il separatore decimale del formato.
        /// </summary>
        public static void ParseCoppiaDouble(string s, NumberStyles ns, IFormatProvider fp, ref double x, ref double y)
        {
            double[] v = ParseNumeri(s, Separatore(fp), ns, fp, 2);
            x = v[0];
            y = v[1];
        }

        /// <summary>
        /// Legge tre numeri dal testo s, separati da sep, con la cultura corrente.
        /// </summary>
        public static void ParseTernaDouble(string s, string sep, ref double x, ref double y, ref double z)
        {
            double[] v = ParseNumeri(s, sep, NumberStyles.Float, CultureInfo.CurrentCulture, 3);
            x = v[0];
            y = v[1];
            z = v[2];
        }

        /// <summary>
        /// Legge tre numeri dal testo s con lo stile e il formato dati; il separatore è come in
        /// ParseCoppiaDouble.
        /// </summary>
        public static void ParseTernaDouble(string s, NumberStyles ns, IFormatProvider fp, ref double x, ref double y, ref double z)
        {
            double[] v = ParseNumeri(s, Separatore(fp), ns, fp, 3);
            x = v[0];
            y = v[1];
            z = v[2];
        }

        /// <summary>
        /// Testo di un elenco di interi in ordine crescente: valori separati da sep (seguito da
        /// uno spazio se spazi è True) e sequenze consecutive scritte come intervallo con sepint.
        /// </summary>
        public static string StringaDaElencoInteriOrdinato(int[] v, string sep, string sepint, bool spazi)
        {
            // Elenco in ordine crescente: le sequenze di interi consecutivi (almeno tre) si
            // scrivono come intervallo "primo-ultimo", per esempio 1, 2, 3, 5 dà "1-3,5".
            if (v == null || v.Length == 0)
                return string.Empty;
            string s = sep + (spazi ? " " : string.Empty);
            System.Text.StringBuilder sb = new System.Text.StringBuilder();
            int i = 0;
            while (i < v.Length)
            {
                int j = i;
                while (j + 1 < v.Length && v[j + 1] == v[j] + 1)
                    j++;
                if (sb.Length > 0)
                    sb.Append(s);
                if (j - i >= 2)
                    sb.Append(v[i]).Append(sepint).Append(v[j]);
                else
                {
                    sb.Append(v[i]);
                    if (j > i)
                        sb.Append(s).Append(v[j]);
                }
                i = j + 1;
            }
            return sb.ToString();
        }

        /// <summary>
        /// Unisce le righe in un solo testo, una per riga.
        /// </summary>
        public static string StringaDaRighe(string[] righe)
        {
            return string.Join(Environment.NewLine, righe ?? new string[0]);
        }

        /// <summary>
        /// Percorso del file nf relativo alla cartella dir (per esempio "c:\lav" e
        /// "c:\lav\rel\a.rtf" danno "rel\a.rtf"). Se i due non hanno radice comune restituisce nf.
        /// </summary>
        public static string PercorsoRelativo(string dir, string nf)
        {
            if (string.IsNullOrEmpty(dir) || string.IsNullOrEmpty(nf) || !Path.IsPathRooted(nf))
                return nf;
            try
            {
                string d = Path.GetFullPath(dir);
                if (!d.EndsWith(Path.DirectorySeparatorChar.ToString()))
                    d += Path.DirectorySeparatorChar;
                Uri ud = new Uri(d);
                Uri uf = new Uri(Path.GetFullPath(nf));
                if (ud.Scheme != uf.Scheme || !string.Equals(ud.Host, uf.Host, StringComparison.OrdinalIgnoreCase))
                    return nf;
                Uri ur = ud.MakeRelativeUri(uf);
                if (ur.IsAbsoluteUri)
                    return nf;
                return Uri.UnescapeDataString(ur.OriginalString).Replace('/', Path.DirectorySeparatorChar);
            }
            catch (Exception)
            {
                return nf;
            }
        }

        /// <summary>
        /// Scala a cinque livelli (da MoltoBasso a Max) con cui si sceglie quanto prudenti o
        /// spinte siano le opzioni proposte; PiuCHMax sta oltre la scala. Media e Normale sono
        /// altri nomi del livello centrale.
        /// </summary>
        public enum Scala5Valori
        {
            MoltoBasso = 0,
            Basso = 1,
            Medio = 2,
            Alto = 3,
            Max = 4,
            PiuCHMax = 5,
            Media = Medio,
            Normale = Medio
        }

        /// <summary>
        /// Valore tra vmin (livello MoltoBasso) e vmax (livello Max) in proporzione lineare al
        /// livello: per esempio 8 e 16 al livello Medio danno 12. PiuCHMax, oltre la scala, dà
        /// vmax.
        /// </summary>
        public static double CalcolaLivello(double vmin, double vmax, Scala5Valori liv)
        {
            int l = Math.Max((int)Scala5Valori.MoltoBasso, Math.Min((int)Scala5Valori.Max, (int)liv));
            return vmin + (vmax - vmin) * l / (double)Scala5Valori.Max;
        }

        // Separatore tra i numeri compatibile con il separatore decimale del formato
        private static string Separatore(IFormatProvider fp)
        {
            NumberFormatInfo nfi = NumberFormatInfo.GetInstance(fp);
            return nfi.NumberDecimalSeparator == "," ? ";" : ",";
        }

        private static double[] ParseNumeri(string s, string sep, NumberStyles ns, IFormatProvider fp, int n)
        {
            if (s == null)
                throw new ArgumentNullException("s");
            string[] parti = s.Split(new string[] { sep }, StringSplitOptions.None);
            if (parti.Length != n)
                throw new FormatException(string.Format("Il testo \"{0}\" non contiene {1} numeri separati da \"{2}\".", s, n, sep));
            double[] v = new double[n];
            for (int i = 0; i < n; i++)
                v[i] = double.Parse(parti[i].Trim(), ns, fp);
            return v;
        }
    }
}
