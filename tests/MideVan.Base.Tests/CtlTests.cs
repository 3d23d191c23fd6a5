/*
 * Checks that a catalog subclass of CtlCatalogo survives the Ctl file routines. Scrivi writes the
 * catalog into a file whose root is an Omnia-namespace Catalogo element, and Leggi finds the
 * catalog there and reloads it. Sostituisci either creates the file or replaces the matching child
 * in place. The nested CatalogoTrecce supplies the element name and the two-way XML conversion
 * that these routines call, and the Catalogo helper builds instances from a list of diameters.
 * Each test uses its own temporary file and deletes it in a finally block.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Xml;
using System.Xml.Linq;
using MideVan;
using Xunit;

public class CtlTests
{
	// Catalogo di capicorda a treccia, come lo definisce un programma che usa Ctl: un elemento
	// di nome proprio con i dati del catalogo base e la lista degli elementi.
	class CatalogoTrecce : CtlCatalogo
	{
		public string Nome = "Trecce";
		public List<CtlTrecciaCap> Elementi = new List<CtlTrecciaCap>();

		/// <summary>
		/// This is the name of the element that Ctl looks for and replaces inside the file. It must
		/// match the element that ConvertiInXml writes and ConvertiDaXml checks.
		/// </summary>
		public override string CtlNomeEleXML { get { return "CatalogoTrecce"; } }
		public override int CtlCatNumero { get { return 1; } }
		public override string this[int i] { get { return Nome; } }
		public override int get_CtlCatPredefinito(int i) { return 0; }
		public override void set_CtlCatPredefinito(int i, int Value) { }
		public override void CtlOrdinaPerNumeroScelteCres() { }
		public override void CtlOrdinaPerNumeroScelteDecr() { }
		public override void CtlOrdinaPerDataUltimaSceltaCres() { }
		public override void CtlOrdinaPerDataUltimaSceltaDecr() { }
		/// <summary>
		/// MemberwiseClone copies field references, so the clone shares the same Elementi list with
		/// the original.
		/// </summary>
		public override CtlCatalogo Clone() { return (CtlCatalogo)MemberwiseClone(); }

		public override void ConvertiInXml(XmlWriter wrt, string ns_uri)
		{
			wrt.WriteStartElement("CatalogoTrecce", ns_uri);
			wrt.WriteAttributeString("versione", ns_uri, "1.0");
			wrt.WriteAttributeString("nome", ns_uri, Nome);
			// The base catalog data sit between the attributes and the element list, and
			// ConvertiDaXml reads them back in this same order.
			base.ConvertiInXml(wrt, ns_uri);
			XmlConv.XmlTCollectionSalva(wrt, ns_uri, Elementi);
			wrt.WriteEndElement();
		}

		public override void ConvertiDaXml(XmlReader rdr, string ns_uri)
		{
			if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "CatalogoTrecce")
				throw new ErrXmlConvNomeElementoException("CatalogoTrecce", rdr.LocalName);
			// The name attribute is read in the App.XmlNsURIOmnia namespace while the reader is
			// still on the start element, before any Read moves it on.
			Nome = rdr.GetAttribute("nome", App.XmlNsURIOmnia);
			// The depth of the catalog element is kept so that XmlEsciDaElemento can move the
			// reader past its end tag.
			int depth = rdr.Depth;
			rdr.Read();
			// Skips whitespace and other non-element nodes up to the first child, which holds the
			// base catalog data.
			while (rdr.NodeType != XmlNodeType.Element)
				rdr.Read();
			base.ConvertiDaXml(rdr, ns_uri);
			while (rdr.NodeType != XmlNodeType.Element)
				rdr.Read();
			// The list is cleared so that reading into a catalog that already has elements
			// replaces them instead of appending.
			Elementi.Clear();
			XmlConv.XmlTCollectionLeggi(rdr, ns_uri, Elementi);
			XmlConv.XmlEsciDaElemento(rdr, depth);
		}
	}

	static CatalogoTrecce Catalogo(string nome, params double[] diametri)
	{
		var c = new CatalogoTrecce { Nome = nome };
		foreach (double d in diametri)
			c.Elementi.Add(new CtlTrecciaCap("T" + d, "nota " + d, d, Math.PI * d * d / 4.0, Color.FromArgb(255, 10, 20, 30)));
		return c;
	}

	static string FileTemp()
	{
		return Path.Combine(Path.GetTempPath(), "ctl_" + Guid.NewGuid().ToString("N") + ".xml");
	}

	[Fact]
	public void Catalogo_ScrittoERiletto()
	{
		string nf = FileTemp();
		try
		{
			CatalogoTrecce c = Catalogo("Trecce rame", 6.0, 8.0, 10.0);
			// One element gets a non-default choice count, to check that the count is written and
			// read back.
			c.Elementi[1].CtlNumeroScelte = 4;
			Ctl.Scrivi(nf, c);

			XElement rad = XDocument.Load(nf).Root;
			XNamespace ns = App.XmlNsURIOmnia;
			Assert.Equal(ns + "Catalogo", rad.Name);
			// Descendants is used rather than Elements because the CtlTrecciaCap items sit inside
			// the catalog element, not directly under the root.
			Assert.Equal(3, rad.Descendants(ns + "CtlTrecciaCap").Count());

			var r = new CatalogoTrecce();
			Ctl.Leggi(nf, r);
			Assert.Equal("Trecce rame", r.Nome);
			Assert.Equal(3, r.Elementi.Count);
			for (int i = 0; i < 3; i++)
				Assert.True(c.Elementi[i] == r.Elementi[i]);
			Assert.Equal(4, r.Elementi[1].CtlNumeroScelte);
			Assert.Equal(Color.FromArgb(255, 10, 20, 30).ToArgb(), r.Elementi[2].Colore.ToArgb());
		}
		finally
		{
			File.Delete(nf);
		}
	}

	// Sostituisci crea il file se manca e poi sostituisce il catalogo presente, senza duplicarlo
	// e lasciando intatto il resto del file.
	[Fact]
	public void Catalogo_SostituitoNelFileEsistente()
	{
		string nf = FileTemp();
		try
		{
			Ctl.Sostituisci(nf, Catalogo("Prima", 6.0));
			Ctl.Sostituisci(nf, Catalogo("Seconda", 8.0, 10.0));

			XElement rad = XDocument.Load(nf).Root;
			XNamespace ns = App.XmlNsURIOmnia;
			// The second call replaces the first catalog, so only one CatalogoTrecce child
			// remains.
			Assert.Single(rad.Elements(ns + "CatalogoTrecce"));
			var r = new CatalogoTrecce();
			Ctl.Leggi(nf, r);
			Assert.Equal("Seconda", r.Nome);
			Assert.Equal(new[] { 8.0, 10.0 }, r.Elementi.Select(e => e.DiametroNominale));

			// In un file che ha altri contenuti ma non il catalogo, questo si aggiunge alla radice
			File.WriteAllText(nf, "<?xml version=\"1.0\"?><omnia:Catalogo xmlns:omnia=\"" + App.XmlNsURIOmnia + "\"><omnia:Altro/></omnia:Catalogo>");
			Ctl.Sostituisci(nf, Catalogo("Terza", 12.0));
			rad = XDocument.Load(nf).Root;
			// The catalog is appended after the existing Altro element, which stays in place.
			Assert.Equal(new[] { "Altro", "CatalogoTrecce" }, rad.Elements().Select(e => e.Name.LocalName));
			// The same catalog object r is read into again; because its list is cleared first,
			// only the new single element is found.
			Ctl.Leggi(nf, r);
			Assert.Equal("Terza", r.Nome);
			Assert.Equal(12.0, r.Elementi.Single().DiametroNominale);
		}
		finally
		{
			File.Delete(nf);
		}
	}

	[Fact]
	public void Leggi_SenzaCatalogoNelFile()
	{
		string nf = FileTemp();
		try
		{
			// This root has no namespace and no children, so there is no catalog element for Leggi
			// to find.
			File.WriteAllText(nf, "<?xml version=\"1.0\"?><Catalogo/>");
			Assert.Throws<ErrXmlConvElementoMancanteException>(() => Ctl.Leggi(nf, new CatalogoTrecce()));
		}
		finally
		{
			File.Delete(nf);
		}
	}
}
