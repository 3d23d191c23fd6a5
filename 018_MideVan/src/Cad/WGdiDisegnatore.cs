/*
 * Draws primitives given in device coordinates in one of two modes chosen by the constructor: on a
 * GDI+ Graphics surface, or as DXF entities written as text. Every primitive tests the surface
 * first and the writer second, so each call takes exactly one path. The DXF constructor writes the
 * header and tables and leaves the ENTITIES section open; Chiudi must come after the last
 * primitive to close it. Layer names pass through NomeLivelloDxf both in the table and in each
 * entity's group 8. Text measurement runs on a shared static graphics context under a lock.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Globalization;
using System.IO;

namespace MideVan {
    /// <summary>
    /// Disegnatore degli elementi grafici: riceve le primitive già nelle coordinate del
    /// dispositivo e le disegna con GDI+ su una superficie, oppure le scrive come entità di un
    /// file DXF (formato R12, con le coordinate del dispositivo come coordinate del file).
    /// </summary>
    /// <remarks>
    /// Su una superficie GDI+ l'asse y del dispositivo è rivolto verso il basso; gli angoli sono
    /// misurati nelle coordinate del dispositivo (atan2 dello spostamento).
    /// </remarks>
    public sealed class WGdiDisegnatore {
        /// <summary>
        /// Each constructor sets one of m_g and m_dxf and leaves the other null.
        /// </summary>
        private readonly Graphics m_g;
        private readonly TextWriter m_dxf;
        /// <summary>
        /// Only the DXF branches read this flag, so on a surface filled areas are always drawn.
        /// </summary>
        private readonly Boolean m_retini = true;
        /// <summary>
        /// This layer is written in group 8 of each entity. It starts at "0", a name the DXF
        /// constructor always puts in the layer table.
        /// </summary>
        private String m_liv = "0";
        /// <summary>
        /// A value of 0 or less leaves pen widths unclamped; see Penna.
        /// </summary>
        private Single m_spmax = 0f;

        /// <summary>
        /// The invariant culture makes every number use '.' as decimal separator, whatever the
        /// machine locale is.
        /// </summary>
        private static readonly CultureInfo INV = CultureInfo.InvariantCulture;

        /// <summary>
        /// Disegnatore sulla superficie g.
        /// </summary>
        public WGdiDisegnatore(Graphics g) {
            m_g = g;
        }

        /// <summary>
        /// Disegnatore DXF: scrive l'intestazione e la tabella dei livelli, poi apre la sezione
        /// delle entità, che <see cref="Chiudi"/> chiude.
        /// </summary>
        /// <param name="retini">Se False le aree riempite non sono esportate.</param>
        public WGdiDisegnatore(TextWriter w, IEnumerable<String> livelli, Boolean retini) {
            m_dxf = w;
            m_retini = retini;
            // Layer "0" always comes first. The other names are sanitized and then deduplicated,
            // so "a b" and "a.b" both become "a_b" and yield a single table entry.
            List<String> liv = new List<String>();
            liv.Add("0");
            foreach (String l in livelli) {
                String n = NomeLivelloDxf(l);
                if (!liv.Contains(n)) liv.Add(n);
            }
            Gruppo(0, "SECTION"); Gruppo(2, "HEADER");
            // The header holds only the $ACADVER variable, set to the R12 code.
            Gruppo(9, "$ACADVER"); Gruppo(1, "AC1009");
            Gruppo(0, "ENDSEC");
            Gruppo(0, "SECTION"); Gruppo(2, "TABLES");
            // The line type table has a single CONTINUOUS entry, which each layer below
            // references.
            Gruppo(0, "TABLE"); Gruppo(2, "LTYPE"); Gruppo(70, "1");
            Gruppo(0, "LTYPE"); Gruppo(2, "CONTINUOUS"); Gruppo(70, "0"); Gruppo(3, "Solid line");
            Gruppo(72, "65"); Gruppo(73, "0"); Gruppo(40, "0.0");
            Gruppo(0, "ENDTAB");
            // Group 70 carries the number of entries. Each layer gets color 7 and the continuous
            // line type.
            Gruppo(0, "TABLE"); Gruppo(2, "LAYER"); Gruppo(70, liv.Count.ToString(INV));
            foreach (String l in liv) {
                Gruppo(0, "LAYER"); Gruppo(2, l); Gruppo(70, "0"); Gruppo(62, "7"); Gruppo(6, "CONTINUOUS");
            }
            Gruppo(0, "ENDTAB");
            Gruppo(0, "ENDSEC");
            // The ENTITIES section stays open for the primitives until Chiudi writes its ENDSEC.
            Gruppo(0, "SECTION"); Gruppo(2, "ENTITIES");
        }

        #region Proprietà
        /// <summary>
        /// Superficie di disegno; Nothing per il disegnatore DXF.
        /// </summary>
        public Graphics Grafica {
            get { return m_g; }
        }

        /// <summary>
        /// Livello DXF delle primitive che seguono.
        /// </summary>
        public String Livello {
            get { return m_liv; }
            // The name is sanitized here so entities use the same spelling as the table entries
            // built in the constructor.
            set { m_liv = NomeLivelloDxf(value); }
        }

        /// <summary>
        /// Spessore massimo delle linee nel dispositivo; 0 nessun limite.
        /// </summary>
        public Single SpessoreMassimo {
            get { return m_spmax; }
            set { m_spmax = value; }
        }
        #endregion

        #region Primitive
        /// <summary>
        /// Spezzata (chiusa se richiesto) di colore col e spessore sp; tratteggio, se dato, è la
        /// sequenza delle lunghezze di tratti e spazi in multipli dello spessore.
        /// </summary>
        public void Linea(IList<G2dPunto> p, Boolean chiusa, Color col, Single sp, Single[] tratteggio = null) {
            // A null list or fewer than two points draws nothing in either mode.
            if (p == null || p.Count < 2) return;
            if (m_g != null) {
                using (Pen pen = Penna(col, sp, tratteggio)) {
                    PointF[] v = Punti(p);
                    // A closed figure goes through DrawPolygon, an open two-point line through
                    // DrawLine, and longer open lines through DrawLines.
                    if (chiusa) m_g.DrawPolygon(pen, v);
                    else if (v.Length == 2) m_g.DrawLine(pen, v[0], v[1]);
                    else m_g.DrawLines(pen, v);
                }
            } else if (m_dxf != null) {
                // In DXF an open two-point line becomes a LINE. Anything else becomes a POLYLINE
                // whose flag 66 says VERTEX entities follow and whose group 70 is 1 when closed;
                // its own point is the zero point, and the SEQEND entity ends the vertex list.
                if (p.Count == 2 && !chiusa) {
                    Gruppo(0, "LINE"); Comuni(col);
                    Punto(10, p[0]); Punto(11, p[1]);
                } else {
                    Gruppo(0, "POLYLINE"); Comuni(col);
                    Gruppo(66, "1"); Gruppo(70, chiusa ? "1" : "0");
                    Punto(10, G2dPunto.Zero);
                    foreach (G2dPunto q in p) {
                        Gruppo(0, "VERTEX"); Comuni(col); Punto(10, q);
                    }
                    Gruppo(0, "SEQEND"); Gruppo(8, m_liv);
                }
            }
        }

        /// <summary>
        /// Area del poligono p riempita con la tinta t.
        /// </summary>
        public void Riempimento(IList<G2dPunto> p, CadDatiTinta t) {
            // Filling needs at least three points and a tint whose type is not Nessuno.
            if (p == null || p.Count < 3 || t == null || t.Tipo == CadDatiTinta.TipoRetino.Nessuno) return;
            if (m_g != null) {
                PointF[] v = Punti(p);
                using (Brush b = Pennello(t, v)) m_g.FillPolygon(b, v);
            } else if (m_dxf != null && m_retini) {
                // In DXF the polygon is split into triangles given as index triples. Each triangle
                // becomes a SOLID whose fourth corner repeats the third, and any trailing
                // incomplete triple is skipped by the loop test. Only t.Colore is written, so
                // gradients and patterns export as a flat color.
                G2dPoligono pol = new G2dPoligono(p);
                G2dTriPolIndici tri = new G2dTriPolIndici();
                tri.Suddividi(pol);
                int[] ind = tri.Indici();
                for (int i = 0; i + 2 < ind.Length; i += 3) {
                    Gruppo(0, "SOLID"); Comuni(t.Colore);
                    Punto(10, pol[ind[i]]); Punto(11, pol[ind[i + 1]]);
                    Punto(12, pol[ind[i + 2]]); Punto(13, pol[ind[i + 2]]);
                }
            }
        }

        /// <summary>
        /// Circonferenza di centro c e raggio r.
        /// </summary>
        public void Cerchio(G2dPunto c, Double r, Color col, Single sp) {
            if (m_g != null) {
                // The ellipse is drawn in the square bounding the circle, with corner (c - r, c -
                // r) and side 2r.
                using (Pen pen = Penna(col, sp, null))
                    m_g.DrawEllipse(pen, (float)(c.x - r), (float)(c.y - r), (float)(2 * r), (float)(2 * r));
            } else if (m_dxf != null) {
                Gruppo(0, "CIRCLE"); Comuni(col);
                Punto(10, c); Gruppo(40, Numero(r));
            }
        }

        /// <summary>
        /// Cerchio di centro c e raggio r riempito con la tinta t.
        /// </summary>
        public void CerchioRiempito(G2dPunto c, Double r, CadDatiTinta t) {
            // A null tint or one of type Nessuno draws nothing in either mode.
            if (t == null || t.Tipo == CadDatiTinta.TipoRetino.Nessuno) return;
            if (m_g != null) {
                // The two corners of the bounding square are passed to Pennello, which uses them
                // for the gradient's extent.
                PointF[] v = { new PointF((float)(c.x - r), (float)(c.y - r)), new PointF((float)(c.x + r), (float)(c.y + r)) };
                using (Brush b = Pennello(t, v))
                    m_g.FillEllipse(b, (float)(c.x - r), (float)(c.y - r), (float)(2 * r), (float)(2 * r));
            } else if (m_dxf != null && m_retini) {
                // In DXF the disc becomes a 36-vertex polygon in steps of π/18 rad (10°) and is
                // filled through Riempimento, so it is exported as triangles.
                List<G2dPunto> p = new List<G2dPunto>();
                for (int i = 0; i < 36; i++)
                    p.Add(new G2dPunto(c.x + r * Math.Cos(i * Math.PI / 18.0), c.y + r * Math.Sin(i * Math.PI / 18.0)));
                Riempimento(p, t);
            }
        }

        /// <summary>
        /// Arco di centro c e raggio r che parte dall'angolo a0 e spazza l'angolo da [rad].
        /// </summary>
        public void Arco(G2dPunto c, Double r, Double a0, Double da, Color col, Single sp) {
            // A non-positive radius or a zero sweep draws nothing.
            if (r <= 0.0 || da == 0.0) return;
            if (m_g != null) {
                // GDI+ takes both angles in degrees; a radian value a0 = π/2 becomes 90°.
                using (Pen pen = Penna(col, sp, null))
                    m_g.DrawArc(pen, (float)(c.x - r), (float)(c.y - r), (float)(2 * r), (float)(2 * r),
                        (float)(a0 * 180.0 / Math.PI), (float)(da * 180.0 / Math.PI));
            } else if (m_dxf != null) {
                // A DXF ARC always runs from its start angle (50) to its end angle (51) in one
                // direction, so a negative sweep swaps the ends. For example, a0 = π/2 and da =
                // -π/2 give i0 = 0 and i1 = π/2, written as 0° and 90°.
                double i0 = da > 0 ? a0 : a0 + da;
                double i1 = da > 0 ? a0 + da : a0;
                Gruppo(0, "ARC"); Comuni(col);
                Punto(10, c); Gruppo(40, Numero(r));
                Gruppo(50, Numero(i0 * 180.0 / Math.PI)); Gruppo(51, Numero(i1 * 180.0 / Math.PI));
            }
        }

        /// <summary>
        /// Testo s (anche su più righe) di altezza h nel punto p, ruotato dell'angolo ang [rad],
        /// disposto rispetto al punto secondo all; sfondo e bordo della casella se dati.
        /// </summary>
        public void Testo(G2dPunto p, String s, String font, Double h, Double ang, G2d.Allineamento all, Color col,
            CadDatiTinta sfondo = null, Color bordo = default(Color), Single spbordo = 0f) {
            // Empty text or a non-positive height draws nothing.
            if (String.IsNullOrEmpty(s) || h <= 0.0) return;
            // The lines are split after CRLF is turned into LF. Only the DXF branch uses them,
            // because GDI+ draws the whole string at once.
            String[] righe = s.Replace("\r\n", "\n").Split('\n');
            if (m_g != null) {
                using (Font f = Carattere(font, h)) {
                    // The measurement uses the same GenericTypographic format as DrawString, so
                    // the box matches the drawn text.
                    SizeF sz = m_g.MeasureString(s, f, PointF.Empty, StringFormat.GenericTypographic);
                    // The font ascent is needed only for the Base vertical alignment in Origine.
                    float asc = AscesaPixel(f);
                    PointF o = Origine(all, sz, asc);
                    // The state is saved before moving the origin to p and rotating by ang, so the
                    // box and text are laid out around (0, 0); Restore at the end undoes both
                    // transforms.
                    GraphicsState st = m_g.Save();
                    m_g.TranslateTransform((float)p.x, (float)p.y);
                    m_g.RotateTransform((float)(ang * 180.0 / Math.PI));
                    // The box extends 0.1h past the text on each side. With h = 10 it starts 1
                    // unit left of o and is 2 units wider than the text.
                    RectangleF cas = new RectangleF(o.X - 0.1f * (float)h, o.Y, sz.Width + 0.2f * (float)h, sz.Height);
                    if (sfondo != null && sfondo.Tipo != CadDatiTinta.TipoRetino.Nessuno) {
                        PointF[] v = { cas.Location, new PointF(cas.Right, cas.Bottom) };
                        using (Brush b = Pennello(sfondo, v)) m_g.FillRectangle(b, cas);
                    }
                    // An empty border color means no border is drawn.
                    if (!bordo.IsEmpty) {
                        using (Pen pen = Penna(bordo, spbordo, null)) m_g.DrawRectangle(pen, cas.X, cas.Y, cas.Width, cas.Height);
                    }
                    // An empty text color falls back to black.
                    using (Brush b = new SolidBrush(col.IsEmpty ? Color.Black : col))
                        m_g.DrawString(s, f, b, o, StringFormat.GenericTypographic);
                    m_g.Restore(st);
                }
            } else if (m_dxf != null) {
                // una entità TEXT per riga, le righe scendono lungo la normale al testo
                double ca = Math.Cos(ang), sa = Math.Sin(ang);
                // Lines are spaced 1.5h apart along (-sin ang, cos ang). For three lines with h =
                // 2, dr = 3, Sopra gives offsets 6, 3, 0, Centro gives 3, 0, -3 and the others
                // give 0, -3, -6, so the block sits on the correct side of p.
                double dr = 1.5 * h;
                double off;
                switch (all.Vert) {
                    case G2d.AllinVert.Sopra: off = (righe.Length - 1) * dr; break;
                    case G2d.AllinVert.Centro: off = 0.5 * (righe.Length - 1) * dr; break;
                    default: off = 0.0; break;
                }
                // Horizontal justification is 0 left, 1 center and 2 right. Vertically, Sopra maps
                // to 1, Centro to 2, Sotto to 3 and anything else to 0, following the DXF
                // justification codes.
                string j72 = all.Oriz == G2d.AllinOriz.Destra ? "2" : all.Oriz == G2d.AllinOriz.Centro ? "1" : "0";
                string j73 = all.Vert == G2d.AllinVert.Sopra ? "1" : all.Vert == G2d.AllinVert.Centro ? "2" :
                    all.Vert == G2d.AllinVert.Sotto ? "3" : "0";
                for (int i = 0; i < righe.Length; i++) {
                    double d = off - i * dr;
                    G2dPunto q = new G2dPunto(p.x - sa * d, p.y + ca * d);
                    Gruppo(0, "TEXT"); Comuni(col);
                    Punto(10, q); Gruppo(40, Numero(h)); Gruppo(1, righe[i]);
                    Gruppo(50, Numero(ang * 180.0 / Math.PI));
                    // Only a non-default justification writes group 72, the alignment point 11
                    // (set equal to the insertion point) and group 73.
                    if (j72 != "0" || j73 != "0") {
                        Gruppo(72, j72); Punto(11, q); Gruppo(73, j73);
                    }
                }
            }
        }

        /// <summary>
        /// Larghezza e altezza (nel dispositivo) del testo s di altezza h.
        /// </summary>
        public static SizeF MisuraTesto(String s, String font, Double h) {
            if (String.IsNullOrEmpty(s) || h <= 0.0) return SizeF.Empty;
            // The static Graphics on the 1×1 bitmap is shared across callers, and the lock keeps
            // one measurement at a time on it.
            lock (s_mis) {
                using (Font f = Carattere(font, h))
                    return s_gmis.MeasureString(s, f, PointF.Empty, StringFormat.GenericTypographic);
            }
        }

        /// <summary>
        /// Chiude il file DXF.
        /// </summary>
        public void Chiudi() {
            // Chiudi does nothing in surface mode. In DXF mode it writes the end of ENTITIES and
            // EOF, then flushes without closing, so the caller still owns the writer.
            if (m_dxf == null) return;
            Gruppo(0, "ENDSEC");
            Gruppo(0, "EOF");
            m_dxf.Flush();
        }
        #endregion

        #region Servizio
        private static readonly Bitmap s_mis = new Bitmap(1, 1);
        private static readonly Graphics s_gmis = Graphics.FromImage(s_mis);

        private static Font Carattere(String font, Double h) {
            // The size is kept at least 0.01 pixels because a Font needs a positive size.
            float em = (float)Math.Max(h, 0.01);
            try {
                return new Font(String.IsNullOrEmpty(font) ? "Arial" : font, em, GraphicsUnit.Pixel);
            } catch (ArgumentException) {
                return new Font(FontFamily.GenericSansSerif, em, GraphicsUnit.Pixel);
            }
        }

        private static float AscesaPixel(Font f) {
            FontFamily ff = f.FontFamily;
            // The ascent equals size times cell ascent divided by em height. For example, size 10,
            // ascent 1854 and em height 2048 give about 9.05 pixels; a non-positive em height
            // falls back to 0.8 × size.
            int em = ff.GetEmHeight(f.Style);
            if (em <= 0) return 0.8f * f.Size;
            return f.Size * ff.GetCellAscent(f.Style) / em;
        }

        /// <summary>
        /// Origine della casella del testo (asse y verso il basso) rispetto al punto di
        /// inserimento: Sopra pone il testo sopra il punto, Sotto sotto, Base sulla linea di base.
        /// </summary>
        private static PointF Origine(G2d.Allineamento all, SizeF sz, float asc) {
            // The result is the offset of the box's top-left corner from the insertion point. For
            // a 40×12 box, Centro/Centro gives (-20, -6), Destra/Sopra gives (-40, -12), and Base
            // gives a y of minus the ascent, which puts the baseline on the point.
            float x, y;
            switch (all.Oriz) {
                case G2d.AllinOriz.Centro: x = -0.5f * sz.Width; break;
                case G2d.AllinOriz.Destra: x = -sz.Width; break;
                default: x = 0f; break;
            }
            switch (all.Vert) {
                case G2d.AllinVert.Sopra: y = -sz.Height; break;
                case G2d.AllinVert.Centro: y = -0.5f * sz.Height; break;
                case G2d.AllinVert.Base: y = -asc; break;
                default: y = 0f; break;
            }
            return new PointF(x, y);
        }

        private Pen Penna(Color col, Single sp, Single[] tratteggio) {
            float w = sp;
            // The width is clamped to m_spmax when that is positive and is never negative, so with
            // a maximum of 2 a width of 5 becomes 2.
            if (m_spmax > 0f && w > m_spmax) w = m_spmax;
            Pen pen = new Pen(col.IsEmpty ? Color.Black : col, Math.Max(w, 0f));
            // A dash pattern is applied only when it has at least two entries. Each entry is
            // raised to at least 0.1 so every length stays positive; GDI+ reads these lengths as
            // multiples of the pen width.
            if (tratteggio != null && tratteggio.Length > 1) {
                float[] tr = new float[tratteggio.Length];
                for (int i = 0; i < tr.Length; i++) tr[i] = Math.Max(tratteggio[i], 0.1f);
                pen.DashPattern = tr;
            }
            return pen;
        }

        private static Brush Pennello(CadDatiTinta t, PointF[] v) {
            switch (t.Tipo) {
                case CadDatiTinta.TipoRetino.GradienteLineare: {
                        // The gradient spans the bounding box of v. Each side is at least 1, so a
                        // flat or single-point shape still gives a non-empty rectangle.
                        float x0 = float.MaxValue, y0 = float.MaxValue, x1 = float.MinValue, y1 = float.MinValue;
                        foreach (PointF q in v) {
                            x0 = Math.Min(x0, q.X); y0 = Math.Min(y0, q.Y); x1 = Math.Max(x1, q.X); y1 = Math.Max(y1, q.Y);
                        }
                        RectangleF r = new RectangleF(x0, y0, Math.Max(x1 - x0, 1f), Math.Max(y1 - y0, 1f));
                        return new LinearGradientBrush(r, t.GradLinColore0, t.GradLinColore1, t.GradLinAngolo);
                    }
                case CadDatiTinta.TipoRetino.Motivo:
                    // The pattern is drawn in MotivoColore over a Colore background.
                    return new HatchBrush(Motivo(t.MotivoStile), t.MotivoColore, t.Colore);
                default:
                    return new SolidBrush(t.Colore);
            }
        }

        private static HatchStyle Motivo(CadDatiTinta.StileMotivo m) {
            // Each listed pattern maps to one GDI+ hatch style, and any other value falls back to
            // Percent05.
            switch (m) {
                case CadDatiTinta.StileMotivo.Tratteggio: return HatchStyle.BackwardDiagonal;
                case CadDatiTinta.StileMotivo.ForDiag: return HatchStyle.ForwardDiagonal;
                case CadDatiTinta.StileMotivo.Mattoni: return HatchStyle.HorizontalBrick;
                case CadDatiTinta.StileMotivo.AQuadri3: return HatchStyle.LargeGrid;
                case CadDatiTinta.StileMotivo.Moduli: return HatchStyle.SmallCheckerBoard;
                case CadDatiTinta.StileMotivo.Bacino: return HatchStyle.Wave;
                case CadDatiTinta.StileMotivo.MotivoAlternato: return HatchStyle.DiagonalCross;
                default: return HatchStyle.Percent05;
            }
        }

        private static PointF[] Punti(IList<G2dPunto> p) {
            PointF[] v = new PointF[p.Count];
            for (int i = 0; i < v.Length; i++) v[i] = new PointF((float)p[i].x, (float)p[i].y);
            return v;
        }

        private static String NomeLivelloDxf(String l) {
            // A null or empty name becomes layer "0". Any character other than a letter, digit,
            // '_', '-' or '$' becomes '_', so "Travi 1" becomes "Travi_1".
            if (String.IsNullOrEmpty(l)) return "0";
            char[] c = l.ToCharArray();
            for (int i = 0; i < c.Length; i++)
                if (!(char.IsLetterOrDigit(c[i]) || c[i] == '_' || c[i] == '-' || c[i] == '$')) c[i] = '_';
            return new String(c);
        }

        private void Gruppo(int cod, String val) {
            // Each group is two lines: the code right-aligned in three characters (8 becomes "
            // 8"), then the value.
            m_dxf.WriteLine(cod.ToString(INV).PadLeft(3));
            m_dxf.WriteLine(val);
        }

        /// <summary>
        /// Every entity written through this method carries the current layer and a color index.
        /// </summary>
        private void Comuni(Color col) {
            Gruppo(8, m_liv);
            Gruppo(62, ColoreAci(col).ToString(INV));
        }

        private void Punto(int cod, G2dPunto p) {
            // Y and Z use the code plus 10 and plus 20, so point code 11 writes groups 11, 21 and
            // 31. Z is always 0.
            Gruppo(cod, Numero(p.x));
            Gruppo(cod + 10, Numero(p.y));
            Gruppo(cod + 20, "0.0");
        }

        private static String Numero(Double v) {
            // At least one and at most ten decimals are written: 2 becomes "2.0" and 1/3 becomes
            // "0.3333333333".
            return v.ToString("0.0#########", INV);
        }

        /// <summary>
        /// Indice di colore DXF (ACI) più vicino al colore dato, tra i colori base della tavolozza.
        /// </summary>
        private static int ColoreAci(Color col) {
            // An empty color becomes index 7. Otherwise the nearest table entry by squared RGB
            // distance wins, alpha is ignored, and ties keep the earlier entry; for example, (250,
            // 10, 10) maps to 1.
            if (col.IsEmpty) return 7;
            int[,] tav = {
                {1, 255, 0, 0}, {2, 255, 255, 0}, {3, 0, 255, 0}, {4, 0, 255, 255}, {5, 0, 0, 255},
                {6, 255, 0, 255}, {7, 0, 0, 0}, {8, 128, 128, 128}, {9, 192, 192, 192},
                {30, 255, 127, 0}, {94, 0, 127, 0}, {174, 0, 0, 127}, {14, 127, 0, 0}
            };
            int best = 7, dmin = int.MaxValue;
            for (int i = 0; i < tav.GetLength(0); i++) {
                int dr = col.R - tav[i, 1], dg = col.G - tav[i, 2], db = col.B - tav[i, 3];
                int d = dr * dr + dg * dg + db * db;
                if (d < dmin) { dmin = d; best = tav[i, 0]; }
            }
            return best;
        }
        #endregion
    }
}
