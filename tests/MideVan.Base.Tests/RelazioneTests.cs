/*
 * Builds small reports out of RelRelazione elements (titles, paragraphs with subscripts and
 * superscripts, tables and images) and checks what the HTML, RTF and plain-text writers produce
 * from them. Further tests cover standard style assignment, embedding one report in another,
 * report options and the XML round trip. RelazioneProva builds the shared sample report, Scrivi
 * runs the HTML writer and returns its text, and InOrdine checks that expected fragments appear in
 * the given order. Each instance owns a fresh temporary folder, created in the constructor and
 * deleted with all its contents by Dispose.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using System.Xml;
using MideVan;
using Xunit;

/// <summary>
/// xUnit creates a new instance for each test and calls Dispose after it, so every test works in
/// its own folder.
/// </summary>
public class RelazioneTests : IDisposable
{
    private readonly string m_dir;

    public RelazioneTests()
    {
        m_dir = Path.Combine(Path.GetTempPath(), "RelazioneTests_" + Guid.NewGuid().ToString("N"));
        Directory.CreateDirectory(m_dir);
    }

    public void Dispose()
    {
        // The recursive delete also removes the relazione_file folder where the HTML writer copies
        // images.
        Directory.Delete(m_dir, true);
    }

    private string Immagine()
    {
        // The JPEG is saved with a .tmp extension, and the format is passed to RelEImmagine
        // explicitly; the HTML writer saves its copy as img001.jpg.
        string nf = Path.Combine(m_dir, "figura.tmp");
        // This is a blank 40 x 20 pixel bitmap, and the RTF test expects these sizes back as
        // picw40 and pich20.
        using (Bitmap b = new Bitmap(40, 20))
        {
            b.Save(nf, ImageFormat.Jpeg);
        }
        return nf;
    }

    private string Scrivi(RelRelazione rel)
    {
        // Every call writes to the same path, so a second call in one test overwrites the earlier
        // output.
        string nf = Path.Combine(m_dir, "relazione.html");
        rel.Esegui(new RelScrittoreHtml(nf));
        return File.ReadAllText(nf);
    }

    /// <summary>
    /// Relazione con un titolo, un paragrafo, una tabella di due righe e un'immagine.
    /// </summary>
    private RelRelazione RelazioneProva()
    {
        RelRelazione rel = new RelRelazione();
        new RelETitolo("Verifica del muro", 1, rel);
        RelEParagrafo par = new RelEParagrafo(rel);
        par.Inserisci("Coefficiente di sicurezza F");
        par.Inserisci("s", RelStileTes.RelPosTesto.Pedice);
        RelETabella tab = new RelETabella(rel);
        RelTabRiga rig = new RelTabRiga(tab);
        RelTabCella cel = new RelTabCella(rig);
        // StileCrea gives the cell its own style before Stile is changed. LightGray appears in the
        // HTML as #D3D3D3.
        cel.StileCrea();
        cel.Stile.SfoColore = Color.LightGray;
        cel.Inserisci("Caso");
        new RelTabCella(rig).Inserisci("Fs");
        rig = new RelTabRiga(tab);
        new RelTabCella(rig).Inserisci("Statico");
        new RelTabCella(rig).Inserisci("1,35");
        // The Massime mode with 14 and 10 becomes max-width 14cm and max-height 10cm in the HTML.
        RelEImmagine img = new RelEImmagine(Immagine(), RelImmagine.RelImgFormato.Jpeg, RelStileImm.RelDimImmagine.Massime, 14, 10, rel);
        img.DidInserisci("Schema del muro");
        return rel;
    }

    private static void InOrdine(string testo, params string[] parti)
    {
        int prec = -1;
        foreach (string p in parti)
        {
            // The search starts at prec + 1, so each part only has to begin after the start of the
            // previous match, not after its end.
            int i = testo.IndexOf(p, prec + 1, StringComparison.Ordinal);
            // IndexOf returns -1 for a missing part, which is never greater than prec, so a
            // missing part fails the same way as one that is out of order.
            Assert.True(i > prec, "\"" + p + "\" mancante o fuori ordine");
            prec = i;
        }
    }

    [Fact]
    public void RelazioneConTitoloParagrafoTabellaEImmagine_LiScriveNellOrdine()
    {
        RelRelazione rel = RelazioneProva();

        string html = Scrivi(rel);

        InOrdine(html,
            "<h1 id=\"tit1\">Verifica del muro</h1>",
            "Coefficiente di sicurezza F<sub>s</sub>",
            ">Caso</td>",
            ">1,35</td>",
            "<img src=\"relazione_file/img001.jpg\"",
            "Schema del muro");
        // There are exactly two tr tags, one for each RelTabRiga added to the table.
        Assert.Equal(2, Regex.Matches(html, "<tr>").Count);
        Assert.Contains("background-color: #D3D3D3", html);
        Assert.Contains("max-width: 14cm; max-height: 10cm", html);
        Assert.True(File.Exists(Path.Combine(m_dir, "relazione_file", "img001.jpg")));
    }

    [Fact]
    public void RelazioneRtf_TieneTitoloParagrafoTabellaEImmagineNellOrdine()
    {
        string nf = Path.Combine(m_dir, "relazione.rtf");

        App.RelGeneraRtf(RelazioneProva(), nf, false);

        string rtf = File.ReadAllText(nf);
        Assert.StartsWith("{\\rtf1", rtf);
        InOrdine(rtf,
            "\\b\\fs32 Verifica del muro\\par",
            "Coefficiente di sicurezza F{\\sub s}",
            "\\cellx4819",
            "Caso\\cell",
            "1,35\\cell\r\n\\row",
            "{\\pict\\jpegblip\\picw40\\pich20",
            "Schema del muro\\par");
        // Two \row marks are expected for the two table rows. The backslash is escaped twice in
        // the pattern, once for C# and once for the regex.
        Assert.Equal(2, Regex.Matches(rtf, "\\\\row").Count);
        // Equal counts of { and } are a necessary condition for every RTF group, the picture group
        // included, to be closed.
        Assert.Equal(rtf.Count(c => c == '{'), rtf.Count(c => c == '}'));
    }

    [Fact]
    public void RelazioneTesto_TieneTitoloParagrafoTabellaEImmagineNellOrdine()
    {
        string nf = Path.Combine(m_dir, "relazione.txt");

        App.RelGeneraTxt(RelazioneProva(), nf, false);

        // The plain text underlines the level 1 title with 17 = signs, one per character of the
        // title. It writes the subscript as plain Fs and separates table cells with tabs.
        InOrdine(File.ReadAllText(nf),
            "Verifica del muro\r\n=================",
            "Coefficiente di sicurezza Fs",
            "Caso\tFs\r\nStatico\t1,35",
            "[Immagine: ",
            "Schema del muro");
    }

    [Fact]
    public void StiliStandard_SiApplicanoAiParagrafiEAlleTabelle()
    {
        RelRelazione rel = new RelRelazione();
        new RelEParagrafo(rel).Inserisci("testo");
        new RelTabCella(new RelTabRiga(new RelETabella(rel))).Inserisci("cella");
        Rel.AssegnaStileParagrafoStandard(rel, 12, "Arial");
        Rel.AssegnaStileTabellaStandard(rel, 9, "Arial", RelStileTab.RelAllTabella.Sinistra);

        string html = Scrivi(rel);

        // The paragraph style becomes CSS class sp0 and the table style becomes st0, while table
        // cells reuse the paragraph class sp0.
        Assert.Contains("p.sp0 { text-align: justify; font-family: 'Arial'; font-size: 12pt; }", html);
        Assert.Contains("table.st0 td { font-family: 'Arial'; font-size: 9pt; }", html);
        Assert.Contains("<p class=\"sp0\">testo</p>", html);
        Assert.Contains("<table class=\"st0\">", html);
        Assert.Contains("<td class=\"sp0\"", html);
    }

    [Fact]
    public void CarattereGrecoEApice_ScrivonoLettereGrecheEsponenti()
    {
        RelRelazione rel = new RelRelazione();
        RelEParagrafo par = new RelEParagrafo(rel);
        RelTesto t = new RelTesto("j");
        t.StileCrea();
        // The Greek character type makes the letter j come out as ϕ.
        t.Stile.CarTipo = RelStileTes.RelCarTipo.Greco;
        par.Inserisci(t);
        par.Inserisci(" = 30 cm");
        par.Inserisci("2", RelStileTes.RelPosTesto.Apice);

        // The text is decoded first, so the check holds whether the writer emits the Greek letter
        // directly or as an HTML entity.
        string html = WebUtilityDecode(Scrivi(rel));

        Assert.Contains("ϕ = 30 cm<sup>2</sup>", html);
    }

    [Fact]
    public void RelazioneIncorporata_SpostaILivelliDeiTitoli()
    {
        RelRelazione rel = new RelRelazione();
        new RelETitolo("Relazione", 1, rel);
        RelRelazione cap = new RelRelazione();
        new RelETitolo("Capitolo", 1, cap);
        new RelETitolo("Paragrafo", 2, cap);
        // A level offset of 1 turns the levels 1 and 2 of cap into 2 and 3. Title ids keep
        // counting across the whole document, and tit1 is taken by the outer title.
        rel.Incorpora(cap, 1, true);

        string html = Scrivi(rel);

        Assert.Contains("<h2 id=\"tit2\">Capitolo</h2>", html);
        Assert.Contains("<h3 id=\"tit3\">Paragrafo</h3>", html);
        // Con copia la relazione incorporata resta com'era
        Assert.Equal(2, cap.EleNumero);
    }

    [Fact]
    public void OpzioniRelazione_SpezzanoLeTabelleLargheEOmettonoLeImmagini()
    {
        RelRelazione rel = new RelRelazione();
        RelTabRiga rig = new RelTabRiga(new RelETabella(rel));
        new RelTabCella(rig).Inserisci("c1");
        new RelTabCella(rig).Inserisci("c2");
        new RelTabCella(rig).Inserisci("c3");
        new RelEImmagine(Immagine(), RelImmagine.RelImgFormato.Jpeg, RelStileImm.RelDimImmagine.NonSpecificate, 0, 0, rel);
        // With at most two columns, the three-cell row is split into two tables, c1 and c2 then
        // c3. With images turned off, a text marker takes the image's place.
        rel.OpzioniRelazione.MaxColTabelle = 2;
        rel.OpzioniRelazione.InsImmagini = false;

        string html = Scrivi(rel);

        Assert.Equal(2, Regex.Matches(html, "<table").Count);
        Assert.Matches("<tr><td[^>]*>c1</td><td[^>]*>c2</td></tr>\\s*</table>\\s*<table>\\s*<tr><td[^>]*>c3</td></tr>", html);
        Assert.DoesNotContain("<img", html);
        Assert.Contains("[Immagine omessa]", html);
    }

    [Fact]
    public void RelazioneInXml_SiRileggeUguale()
    {
        RelRelazione rel = new RelRelazione();
        new RelETitolo("Titolo", 2, rel);
        RelEParagrafo par = new RelEParagrafo(rel);
        par.Inserisci("a");
        par.Inserisci("b", new RelStileTes(true, true));
        par.ACapo();
        RelTabCella cel = new RelTabCella(new RelTabRiga(new RelETabella(rel)));
        // The image paths x.png and y.jpg are never opened, because no writer runs in this test;
        // only the XML round trip is checked.
        cel.Immagine("x.png", RelImmagine.RelImgFormato.Png, RelStileImm.RelDimImmagine.Esatte, 3, 2);
        new RelEImmagine("y.jpg", RelImmagine.RelImgFormato.Jpeg, RelStileImm.RelDimImmagine.BaseEsatta, 5, 0, rel).DidInserisci("did");
        Rel.AssegnaStileParagrafoStandard(rel, 10, "Arial");

        StringWriter sw = new StringWriter();
        using (XmlWriter wrt = XmlWriter.Create(sw))
        {
            rel.ConvertiInXml(wrt, "urn:prova");
        }
        RelRelazione letta = new RelRelazione();
        using (XmlReader rdr = XmlReader.Create(new StringReader(sw.ToString())))
        {
            // MoveToContent skips the XML declaration, so the reader stands on the root element
            // before ConvertiDaXml runs.
            rdr.MoveToContent();
            letta.ConvertiDaXml(rdr, "urn:prova");
        }

        // The four top-level elements are the title, the paragraph, the table and the image; the
        // cell image and the line break stay inside their parents.
        Assert.Equal(4, letta.EleNumero);
        // Equals is used here, not reference equality, to compare the reread report with the one
        // that was written.
        Assert.True(rel.Equals(letta));
    }

    private static string WebUtilityDecode(string s)
    {
        return System.Net.WebUtility.HtmlDecode(s);
    }
}
