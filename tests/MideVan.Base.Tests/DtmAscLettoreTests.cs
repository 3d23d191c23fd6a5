using System;
using System.IO;
using MideVan;
using Xunit;

public class DtmAscLettoreTests
{
	// Lettore che espone i dati letti, come le classi che derivano da DtmAscLettore
	class Lettore : DtmAscLettore
	{
		public int Colonne { get { return NCols; } }
		public int Righe { get { return NRows; } }
		public double X0 { get { return XllCorner; } }
		public double Y0 { get { return YllCorner; } }
		public double NoData { get { return NODATA_value; } }
		public G3dPunto Punto(int ir, int ic) { return LeggiPunto(ir, ic); }
		public double ZMin() { return ZMinNoNoData(0.001); }
		public bool Avviata, Conclusa, Esito;
		protected override void AvviataLettura() { Avviata = true; }
		protected override void ConclusaLettura(bool rl) { Conclusa = true; Esito = rl; }
	}

	static string Scrivi(params string[] righe)
	{
		string nf = Path.Combine(Path.GetTempPath(), "dtm_" + Guid.NewGuid().ToString("N") + ".asc");
		File.WriteAllLines(nf, righe);
		return nf;
	}

	// Griglia 3x2 con un nodo senza dato: i valori sono per righe dall'alto, la prima riga del
	// file è quella di y massima.
	[Fact]
	public void Griglia_LettaPerRigheDallAlto()
	{
		string nf = Scrivi("ncols 3", "nrows 2", "xllcorner 1000", "yllcorner 2000", "cellsize 10",
			"NODATA_value -9999", "12 13 -9999", "15 16 17");
		try
		{
			var l = new Lettore();
			Assert.True(l.ApriFileAsc(nf));
			Assert.True(l.Avviata && l.Conclusa && l.Esito);
			Assert.Equal(3, l.Colonne);
			Assert.Equal(2, l.Righe);
			Assert.Equal(1000.0, l.X0);
			Assert.Equal(2000.0, l.Y0);
			Assert.Equal(-9999.0, l.NoData);
			G3dPunto p = l.Punto(0, 1);
			Assert.Equal(10.0, p.x);
			Assert.Equal(10.0, p.y);
			Assert.Equal(13.0, p.z);
			p = l.Punto(1, 2);
			Assert.Equal(20.0, p.x);
			Assert.Equal(0.0, p.y);
			Assert.Equal(17.0, p.z);
			Assert.Equal(12.0, l.ZMin());
		}
		finally
		{
			File.Delete(nf);
		}
	}

	// Origine al centro della cella in basso a sinistra e riga NODATA omessa (come nei file di
	// Surfer): l'origine è riportata all'angolo, mezza cella più in basso a sinistra, e la prima
	// riga di dati è letta come tale.
	[Fact]
	public void Griglia_OrigineAlCentroSenzaNoData()
	{
		string nf = Scrivi("ncols 2", "nrows 2", "xllcenter 100", "yllcenter 200", "cellsize 4", "1 2", "3 4");
		try
		{
			var l = new Lettore();
			Assert.True(l.ApriFileAsc(nf));
			Assert.Equal(98.0, l.X0);
			Assert.Equal(198.0, l.Y0);
			Assert.Equal(-9999.0, l.NoData);
			Assert.Equal(2.0, l.Punto(0, 1).z);
			Assert.Equal(3.0, l.Punto(1, 0).z);
		}
		finally
		{
			File.Delete(nf);
		}
	}

	[Fact]
	public void Intestazione_NonValida_oFileMancante()
	{
		string nf = Scrivi("nrows 2", "ncols 2", "xllcorner 0", "yllcorner 0", "cellsize 1", "1 2", "3 4");
		try
		{
			var l = new Lettore();
			Assert.False(l.ApriFileAsc(nf));
			Assert.True(l.Conclusa);
			Assert.False(l.Esito);
			Assert.False(new Lettore().ApriFileAsc(nf + ".manca"));
		}
		finally
		{
			File.Delete(nf);
		}
	}

	// Il file con il punto decimale si legge uguale su un sistema con la virgola decimale.
	[Fact]
	public void Griglia_PuntoDecimaleConVirgolaDecimale()
	{
		var cultura = System.Threading.Thread.CurrentThread.CurrentCulture;
		System.Threading.Thread.CurrentThread.CurrentCulture = new System.Globalization.CultureInfo("it-IT");
		string nf = Scrivi("ncols 2", "nrows 1", "xllcorner 1000.5", "yllcorner 0", "cellsize 2.5", "NODATA_value -9999", "12.75 13");
		try
		{
			var l = new Lettore();
			Assert.True(l.ApriFileAsc(nf));
			Assert.Equal(1000.5, l.X0);
			Assert.Equal(2.5, l.Punto(0, 1).x);
			Assert.Equal(12.75, l.Punto(0, 0).z);
		}
		finally
		{
			System.Threading.Thread.CurrentThread.CurrentCulture = cultura;
			File.Delete(nf);
		}
	}
}
