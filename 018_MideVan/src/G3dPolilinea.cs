using System;
using System.Xml;

namespace MideVan
{
[Serializable]
public sealed class G3dPolilinea : IG3dLinea, IXmlConvertibile
{
  private G3dInsPunti m_v;

  public G3dPolilinea(){
    m_v = new G3dInsPunti();
  }

  public G3dPolilinea(int n){
    m_v = new G3dInsPunti(n, G3dPunto.Zero);
  }

  /// <summary>
  /// The array is copied into a new point set, so later changes to the caller's array do not reach
  /// this polyline.
  /// </summary>
  public G3dPolilinea(G3dPunto[] v){
    m_v = new G3dInsPunti(v); // copia! non m_v = v
  }

  public G3dPolilinea(G3dPunto[] v, int i, int n){
    m_v = new G3dInsPunti(v, i, n);
  }

  [System.Runtime.CompilerServices.IndexerName("Vertice")]
  public G3dPunto this[int i]{
    get { return m_v[i]; }
    set { m_v[i] = value;}
  }

  public int NumVertici{
    get { return m_v.Numero;}
  }

  public void Svuota(){
    m_v.Svuota();
  }

  public void Imposta(int i, double x, double y, double z){
    this[i] = new G3dPunto(x, y, z);
  }

  public void Imposta(int i, G3dPunto p){
    this[i] = p;
  }

  public void Aggiungi(G3dPunto p){
    m_v.Aggiungi(p);
  }

  public void Aggiungi(double x, double y, double z){
    m_v.Aggiungi(new G3dPunto(x, y, z));
  }

  public void Inserisci(G3dPunto p, int i){
    m_v.Inserisci(p, i);
  }

  public void Inserisci(double x, double y, double z, int i){
    m_v.Inserisci(new G3dPunto(x, y, z), i);
  }

  public void Rimuovi(){
    m_v.Rimuovi();
  }

  public void Elimina(int i){
    m_v.Elimina(i);
  }

  public void VerticeVicino(G3dPunto p, ref int ind, ref double d2){
    m_v.PuntoVicino(p, ref ind, ref d2);
  } 

/// <summary>
/// LatoVicino()
/// </summary>
/// <remarks>
/// calcola il lato con la minima distanza dal punto p.
/// Restituisce l’indice ind dell’estremo iniziale del lato (con numerazione non traslata)
/// Restituisce anche la distanza minima al quadrato nella variabile d2
/// Se il lato trovato è l’ultimo della poliinea aperta, ind vale Vertici.Numero-2
/// Se non  trova restituisce ind=-1 e d2 = Double.MaxValue
/// </remarks>
public void LatoVicino(G3dPunto p, ref int ind, ref double d2){
  d2 = System.Double.MaxValue;
  ind = -1;
  double d2lato;
  // With fewer than two vertices the loop never runs and the result stays ind = -1, d2 =
  // Double.MaxValue.
  for (int i = 0; i <= m_v.Numero - 2; i++)
  {
    // Squared distances are compared throughout, so no square root is taken per segment; the
    // strict < keeps the first segment on ties.
    d2lato = G3d.DistanzaPuntoSegmento2(p, m_v[i], m_v[i + 1]);
    if (d2lato < d2)
    {
      ind = i;
      d2 = d2lato;
    }
  }
} // fine LatoVicino()

/// <summary>
/// IG3dLinea.LatoVicino()
/// </summary>
/// <remarks>
///  calcola l'estremo del lato piu' vicino al punto p della polilinea
///  Restituisce l’indice indl dell’estremo iniziale del lato (non traslato)
///  Restituisce l’inidice indv dell’estremo del lato piu’ vicino a p
///  Restituisce anche la distanza minima al quadrato nella variabile d2
///  Se non trova   restituisce indv=-1, indl=-1 e d2 = Double.MaxValue
/// </remarks>
public void LatoVicino(G3dPunto p, ref int indl, ref int indv, ref double d2){
  LatoVicino(p, ref indl, ref d2);
  indv = indl;
  // indv picks the nearer end of the found segment; on equal distance it stays at the starting
  // vertex indl.
  if (indl >= 0)
    if (G3d.DistanzaPuntoPunto2(p, m_v[indl]) > 
        G3d.DistanzaPuntoPunto2(p, m_v[indl + 1]))
      indv = indl + 1;
} // fine LatoVicino()



  public void CambiaIndiceIniziale(int ind){
    m_v.TraslaIndiceIniziale(ind);
  }

  public void EliminaVerticiConsecutiviUguali(){  
    m_v.EliminaConsecutiviUguali();
  }

  public void  EliminaVerticiConsecutiviUguali(double prec){
    m_v.EliminaConsecutiviUguali(prec);
  }

  public void Trasla(G3dVettore v){
    m_v.Trasla(v);
  }

  public void Trasforma(G3dTrasf t){
    m_v.Trasforma(t);
  }

  #region IG3dLinea Membri di

  public bool Limitato{
    get { return true;}
  }

  public G3dRett Limiti(){
    return m_v.Limiti();
  }

  /// <summary>
  /// t is a fraction of total length: below 0 gives the first vertex, above 1 the last, with no
  /// interpolation outside [0,1].
  /// </summary>
  public G3dPunto  Punto(double t){
    if (t < 0)
       return m_v[0];
    
    if (t > 1)
      return m_v[m_v.Numero - 1];
   
    double d;
    double l = Lunghezza(), st = 0, s = 0;
    int i;
    for (i = 1; i <= m_v.Numero - 1; ++i){
      d= Math.Sqrt(G3d.DistanzaPuntoPunto2(m_v[i - 1], m_v[i]));
      // s is the running fraction of length reached at vertex i and st the fraction at vertex i-1.
      // Example: segments 3 and 1 (l = 4), t = 0.5 stops on the first segment with s = 0.75, st =
      // 0, giving l*(t-st)/d = 4*0.5/3 = 2/3.
      s += d / l;
      if (s >= t)
        return G3d.PuntoMedio(m_v[i - 1], m_v[i], l * (t - st) / d);
      st = s;
    }  
    // Reached only if no segment reaches t, for example with a single vertex or zero length.
    return new G3dPunto();
  }

  public double Lunghezza(){
    double l = 0;
    for (int i = 1; i <= m_v.Numero - 1; ++i){
      l += Math.Sqrt(G3d.DistanzaPuntoPunto2(m_v[i - 1], m_v[i]));
    }
    return l;
  }

  public double Distanza(G3dPunto p){
    double d2 = 0; int ind = 0;
    LatoVicino(p, ref ind, ref d2);
    // The square root is taken only when a segment was found; otherwise Double.MaxValue is
    // returned as is.
    if (ind > -1)
      d2 = Math.Sqrt(d2);
      
    return d2;
  }


  public bool Proietta(G3dPunto p, ref G3dPunto ppr){
    double d2 = 0; int ind = 0;
    LatoVicino(p, ref ind, ref d2);
    if (ind > -1)
      return G3d.ProiettaPuntoSuSegmento(m_v[ind], m_v[ind+1], p, ref ppr);
    
    // With no segment the point itself is returned as projection and the result is false.
    ppr = p.Clone();
    return false;
  }

  #endregion

  #region ICloneable Membri di

  object ICloneable.Clone(){
    return Clone();
  }

  public G3dPolilinea Clone(){  // Copia profonda e mMemberwiseClone() la copia superficiale
    G3dPolilinea p = (G3dPolilinea)this.MemberwiseClone();
    // MemberwiseClone copies only the reference to the point set, so it is replaced with its own
    // clone.
    p.m_v = m_v.Clone();

    return p;
  }

  #endregion
  
  #region IEquatable Membri di

  public override bool Equals(object obj){
    if (obj == null)
      return false;
    if (!(obj is G3dPolilinea))
      return false;
    G3dPolilinea p = (G3dPolilinea)obj;
    if (!Object.Equals(m_v, p.m_v))
      return false;
    return true;
  }

  public static bool operator == (G3dPolilinea a, G3dPolilinea b){
    // A null left side equals only a null right side; the is test avoids calling the overloaded ==
    // recursively.
    if (a is G3dPolilinea == false) return (object)b == null;
    return(a.Equals(b));
  }

  public static bool operator != (G3dPolilinea a, G3dPolilinea b){
    return !(a == b);
  }

  #endregion
   
  #region IXmlConvertibile Membri di
  public void ConvertiInXml(XmlWriter wrt, string ns_uri){
    wrt.WriteStartElement("G3dPolilinea", ns_uri);
    wrt.WriteAttributeString("versione", ns_uri, "1.0");
    m_v.ConvertiInXml(wrt, ns_uri);
    wrt.WriteEndElement();
  }

  public void ConvertiDaXml(XmlReader rdr, string ns_uri){
    if (rdr.NodeType != XmlNodeType.Element || string.CompareOrdinal(rdr.LocalName, "G3dPolilinea") != 0)
      throw(new ErrXmlConvNomeElementoException("G3dPolilinea", rdr.LocalName));

    // The version attribute must be the first attribute of the element, or loading fails even if
    // it appears later.
    if (!rdr.MoveToFirstAttribute() || string.CompareOrdinal(rdr.LocalName, "versione") != 0)
      throw(new ErrXmlConvAttributoMancanteException("G3dPolilinea", "versione"));
    
    if (string.CompareOrdinal(rdr.Value, "1.0") != 0)
      throw(new ErrXmlConvVersioneException("G3dPolilinea", rdr.Value));
    // Back to the element before reading the depth, so that d0 is the depth of G3dPolilinea
    // itself.
    rdr.MoveToElement();

    int d0 = rdr.Depth;
    rdr.Read();
    // Only the first child element is read as the point set; the reader is then moved past the end
    // of this element at depth d0. With no child element the vertices are left unchanged.
    while (rdr.Depth > d0){

      if (rdr.NodeType == XmlNodeType.Element){
        m_v.ConvertiDaXml(rdr, ns_uri);

        XmlConv.XmlEsciDaElemento(rdr, d0);
        return;
      }

      rdr.Read();
    }
  } // fine ConvertiDaXml(...)

  public static string NomeElementoXml(string ns_prefix){
    if (string.IsNullOrEmpty(ns_prefix))
      return "G3dPolilinea";
    else
      return ns_prefix + ":G3dPolilinea";
  }
  #endregion
}
} //namespace MideVan
