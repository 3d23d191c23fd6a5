using MideVan03;
using Xunit;

public class FunzioniBanaliTests
{
	// 028 saves its diagram file as an "IS DiagInt - [RELEASE=15]" header and one record a
	// line, and reads each record back by key, taking the indices from the record.
	[Fact]
	public void FileDati_RecordScrittiSiRileggonoPerChiaveConIndici()
	{
		string riga = FunzioniBanali.SalvaDatoFile("1.25", string.Format("Ascissa_Punto {0} {1}", 2, 7));
		Assert.Equal("Ascissa_Punto 2 7 = 1.25", riga);

		string v = "x";
		int[] cod = new int[10];
		Assert.False(FunzioniBanali.RecordFileDati(riga, "Ascissa", ref v, ref cod));
		Assert.False(FunzioniBanali.RecordFileDati(riga, "Ordinata_Punto", ref v, ref cod));
		Assert.Equal("x", v);
		Assert.True(FunzioniBanali.RecordFileDati(riga, "Ascissa_Punto", ref v, ref cod));
		Assert.Equal("1.25", v);
		Assert.Equal(2, cod[0]);
		Assert.Equal(7, cod[1]);

		string tit = "", rel = "";
		Assert.True(FunzioniBanali.VersioneFileDati("IS DiagInt - [RELEASE=15]", ref tit, ref rel));
		Assert.Equal("IS DiagInt", tit);
		Assert.Equal("15", rel);
		Assert.False(FunzioniBanali.VersioneFileDati(riga, ref tit, ref rel));
	}
}
