/*
 * Loads a text elevation grid into three parallel arrays of X, Y and Z values. ApriFileAsc opens
 * the file, calls AvviataLettura, parses it through EseguiLettura, closes the reader, then passes
 * the result to ConclusaLettura and returns that same flag. EseguiLettura reads five header lines
 * in a fixed order and an optional NODATA_value line, then fills the point arrays row by row.
 * Derived classes reach the grid through the protected properties, LeggiPunto and ZMinNoNoData,
 * and can override the two empty hooks to act around each read.
 */
using System;

namespace MideVan {

    public class DtmAscLettore {

        /// <summary>
        /// Records whether the header gives the lower-left cell's corner or its centre, so a centre
        /// value can later be shifted back by half a cell.
        /// </summary>
        internal enum OriginLocation {
            Corner,
            Center
        }

        private int _NCols;
        private int _NRows;
        private double _XllCorner;
        private double _YllCorner;
        private double _CellSize;
        private double _NODATA_value;
        /// <summary>
        /// After a successful read these parallel arrays hold NRows*NCols entries in row-major
        /// order, starting at the top row. X and Y are offsets from the lower-left cell; XllCorner
        /// and YllCorner are not added to them.
        /// </summary>
        private double[] _PtX;
        private double[] _PtY;
        private double[] _PtZ;

        protected int NCols {
            get { return _NCols; }
            set { _NCols = value; }
        }
        protected int NRows {
            get { return _NRows; }
            set { _NRows = value; }
        }
        protected double XllCorner {
            get { return _XllCorner; }
            set { _XllCorner = value; }
        }
        protected double YllCorner {
            get { return _YllCorner; }
            set { _YllCorner = value; }
        }
        protected double CellSize {
            get { return _CellSize; }
            set { _CellSize = value; }
        }
        protected double NODATA_value {
            get { return _NODATA_value; }
            set { _NODATA_value = value; }
        }
        protected double[] PtX {
            get { return _PtX; }
            set { _PtX = value; }
        }
        protected double[] PtY {
            get { return _PtY; }
            set { _PtY = value; }
        }
        protected double[] PtZ {
            get { return _PtZ; }
            set { _PtZ = value; }
        }

        // Costruttore
        public DtmAscLettore() {
            // Empty arrays let ZMinNoNoData return 0.0 safely before any file has been read.
            NCols=0;
            NRows=0;
            XllCorner=0.0;
            YllCorner=0.0;
            CellSize=0.0;
            NODATA_value=0.0;
            PtX=new double[0];
            PtY=new double[0];
            PtZ=new double[0];
        }

        // Operazioni
        public bool ApriFileAsc(string nf) {
            // Apre il file ascii
            if(!System.IO.File.Exists(nf)) return false;
            // A missing or unopenable file returns false before either hook runs. Any exception
            // thrown while parsing, including a null line at an early end of file, is turned into
            // a false result.
            System.IO.StreamReader sr=null;
            bool rl;
            try {
                sr=System.IO.File.OpenText(nf);
            }
            catch(Exception eccez) {
                return false;
            }
            AvviataLettura();
            // Esegue la lettura
            rl=false;
            try {
                rl=EseguiLettura(sr);
            }
            catch(Exception eccez) {
                rl=false;
            }
            // Chiude il file
            sr.Close();
            sr.Dispose();
            // Restituisce il risultato della lettura
            ConclusaLettura(rl);
            return rl;
        }

        // Funzioni protected
        protected double ZMinNoNoData(double prec) {
            // Restituisce lo zmin tra i valori non considerati NoData
            if(PtZ.Length<1) return 0.0;
            // Elementi validi
            int ipt=-1;
            // A value counts as NoData when it lies within prec of NODATA_value. With -9999 and
            // prec 0.001, -9999.0005 is skipped and -9998 is kept. The method returns 0.0 both for
            // an empty grid and for a grid that is all NoData.
            for(int i=0; i<=PtZ.Length-1; i++) {
                if(System.Math.Abs(PtZ[i]-NODATA_value)>prec) {
                    if(ipt<0||PtZ[ipt]>PtZ[i]) ipt=i;
                }
            }
            if(ipt<0) return 0.0;
            return PtZ[ipt];
        }

        protected G3dPunto LeggiPunto(int ir,int ic) {
            // Row-major index: with NCols=4, ir=2 and ic=1 the index is 9. Row 0 is the top row.
            int indice=NCols*ir+ic;
            G3dPunto pt=new G3dPunto(PtX[indice],PtY[indice],PtZ[indice]);
            return pt;
        }

        // Private
        private bool EseguiLettura(System.IO.StreamReader sr) {
            int ir;
            int ic;
            int n;
            double zz;
            string ln;
            string[] vls;
            // 6 righe fisse
            // NCOLS
            ln=sr.ReadLine();
            // Header keywords are matched case-sensitively at the start of the trimmed line, and
            // they must appear in exactly this order.
            ln=ln.Trim();
            if(!ln.StartsWith("ncols")) {
                sr.Close();
                sr.Dispose();
                return false;
            }
            // Substring(5) drops the five-letter keyword. The number is parsed straight into the
            // backing field.
            ln=ln.Substring(5).Trim();
            if(!int.TryParse(ln,out _NCols)) {
                sr.Close();
                sr.Dispose();
                return false;
            }
            // NROWS
            ln=sr.ReadLine();
            ln=ln.Trim();
            if(!ln.StartsWith("nrows")) {
                sr.Close();
                sr.Dispose();
                return false;
            }
            ln=ln.Substring(5).Trim();
            if(!int.TryParse(ln,out _NRows)) {
                sr.Close();
                sr.Dispose();
                return false;
            }
            // XLLCORNER
            ln=sr.ReadLine();
            ln=ln.Trim();
            if((!ln.StartsWith("xllcorner"))&&(!ln.StartsWith("xllcenter"))) {
                sr.Close();
                sr.Dispose();
                return false;
            }
            OriginLocation lx=OriginLocation.Corner;
            if(ln.StartsWith("xllcenter")) lx=OriginLocation.Center;
            // Both xllcorner and xllcenter have nine letters, so one cut fits either keyword.
            ln=ln.Substring(9).Trim();
            if(!double.TryParse(ln,System.Globalization.NumberStyles.Float,System.Globalization.CultureInfo.InvariantCulture,out _XllCorner)) {
                sr.Close();
                sr.Dispose();
                return false;
            }
            // YLLCORNER
            ln=sr.ReadLine();
            ln=ln.Trim();
            if((!ln.StartsWith("yllcorner"))&&(!ln.StartsWith("yllcenter"))) {
                sr.Close();
                sr.Dispose();
                return false;
            }
            OriginLocation ly=OriginLocation.Corner;
            if(ln.StartsWith("yllcenter")) ly=OriginLocation.Center;
            ln=ln.Substring(9).Trim();
            if(!double.TryParse(ln,System.Globalization.NumberStyles.Float,System.Globalization.CultureInfo.InvariantCulture,out _YllCorner)) {
                sr.Close();
                sr.Dispose();
                return false;
            }
            // CELLSIZE
            ln=sr.ReadLine();
            ln=ln.Trim();
            if(!ln.StartsWith("cellsize")) {
                sr.Close();
                sr.Dispose();
                return false;
            }
            ln=ln.Substring(8).Trim();
            if(!double.TryParse(ln,System.Globalization.NumberStyles.Float,System.Globalization.CultureInfo.InvariantCulture,out _CellSize)) {
                sr.Close();
                sr.Dispose();
                return false;
            }
            // This shift waits until CellSize is known. For example, xllcenter 100 with cellsize
            // 10 gives XllCorner 95.
            if(lx==OriginLocation.Center) XllCorner=XllCorner-0.5*CellSize;
            if(ly==OriginLocation.Center) YllCorner=YllCorner-0.5*CellSize;
            // NODATA_VALUE: ATTENZIONE: OPZIONALE PER SURFER!!!
            ln=sr.ReadLine();
            ln=ln.Trim();
            // -9999 is the default when the optional line is missing. In that case ln keeps the
            // line just read, and the loop below parses it as the first data row.
            NODATA_value=-9999.0;
            if(ln.StartsWith("NODATA_value")) {
                ln=ln.Substring(12).Trim();
                if(!double.TryParse(ln,System.Globalization.NumberStyles.Float,System.Globalization.CultureInfo.InvariantCulture,out _NODATA_value)) {
                    sr.Close();
                    sr.Dispose();
                    return false;
                }
                // Clearing ln keeps the header line from being parsed as data.
                ln=null;
            }
            // Ridimensiona l'array XYZ
            n=0;
            ir=0;
            ic=0;
            // Arrays are sized from the header. If the file has fewer values, the remaining
            // entries stay 0 and the read still returns true.
            PtX=new double[NRows*NCols];
            PtY=new double[NRows*NCols];
            PtZ=new double[NRows*NCols];
            // Ciclo di lettura
            while(sr.Peek()!=-1) {
                if(string.IsNullOrEmpty(ln)) ln=sr.ReadLine();
                // Only spaces separate values. A token joined by tabs fails to parse and makes the
                // whole read return false.
                vls=ln.Split(new char[] { ' ' }, System.StringSplitOptions.RemoveEmptyEntries);
                ln=null;
                foreach (string vl in vls) {
                    zz=0.0;
                    if(!double.TryParse(vl,System.Globalization.NumberStyles.Float,System.Globalization.CultureInfo.InvariantCulture,out zz)) {
                        return false;
                    }
                    // Aggiunge ai punti
                    PtX[n]=ic*CellSize;
                    // Y runs downward from the top row: with NRows=3 and CellSize=10, row 0 gives
                    // 20 and row 2 gives 0.
                    PtY[n]=(NRows-1)*CellSize-ir*CellSize;
                    PtZ[n]=zz;
                    n=n+1;
                    // Avanza al prossimo punto nella riga corrente
                    ic=ic+1;
                    // With NCols=3, ic goes back to 0 after the third value and ir moves to the
                    // next row. Once the last row is filled the method returns at once, ignoring
                    // any text that follows.
                    if(ic>NCols-1) {
                        // Termina la riga ed avanza alla prossima
                        ic=0;
                        ir=ir+1;
                        if(ir>NRows-1) {
                            // Ha finito la matrice
                            return true;
                        }
                    }
                }
            }
            return true;
        }

        /// <summary>
        /// Called after the file opens and before parsing starts. ConclusaLettura receives the same
        /// flag that ApriFileAsc returns.
        /// </summary>
        protected virtual void AvviataLettura() {
        }

        protected virtual void ConclusaLettura(bool rl) {
        }

    }

}
