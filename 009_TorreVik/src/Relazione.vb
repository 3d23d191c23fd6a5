' Builds the calculation report by adding chapters in a fixed order, each gated by a report flag,
' then applying standard paragraph, table and image styles to the finished report. Before any
' chapter is added, a single language code is chosen and passed to every chapter routine. The
' title chapter renders a header drawing to a temporary JPEG through SalvaDisegnoIntestazione and
' DisegnaIntestazione and embeds it in the report. It can also add a geometry drawing and a
' two-column plan/front table. It ends with the verification summary and a pass/fail label.
Imports System.IO
Imports MideVan
Imports TorreVik.Module1_mur

Namespace TorreVik
Partial Module Relazione

	Function CreaRelazione() As RelRelazione

		Dim ums As UMisConvenzioni = UMisConvenzioni.Predefinito
		Dim lc As String
		Dim opt As UMis.OpzTesto = UMis.OpzTesto.Predefinito

		Dim rl As New RelRelazione

		' The language code comes from g_dp.CodiceLingua unless the string index is nonzero. A
		' value of 2 forces "en", and any other nonzero value forces "it".
		lc = g_dp.CodiceLingua
		If g_dp.ParGlo(1).ParIndiceStringa(0) <> 0 Then
			lc = If(g_dp.ParGlo(1).ParIndiceStringa(0) = 2, "en", "it")
		End If

		If rel_cb_1 Then
			Cap_Titolo(rl, lc)
		End If

		If rel_cb_4 Then
			Cap_Parti(rl, lc)
		End If

		If rel_cb_11 Then
			Cap_Terreno(rl, lc)
		End If

		If rel_cb_17 Then
			Cap_Normativa(rl, lc)
		End If

		If rel_cb_17 Then
			Cap_Materiali(rl, lc)
		End If

		If rel_cb_17 Then
			Cap_MetodoCalcolo(rl, lc)
		End If

		If rel_cb_14 Then
			Cap_Carichi(rl, lc)
		End If

		If rel_cb_23 Then
			Cap_CasiCarico(rl, lc)
		End If

		' The reinforcement chapter is written only for wall types a_ca and a_fusmur_fonca, and
		' only when its own flag is also set.
		If ESG1_tipo = Tipo_Muro.a_ca Or ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
			If rel_cb_18 Then
				Cap_Armatura(rl, lc)
			End If
		End If

		' Each verification chapter has its own Try, so an exception in the geotechnical chapter
		' does not stop the structural one. Either exception is discarded and the report is still
		' returned.
		If rel_cb_20 Then
			Try
				If rel_cb_21 Then
					Cap_VerGeo(rl, lc)
				End If
			Catch ex As Exception

			End Try
			Try
				If rel_cb_22 Then
					Cap_VerStr(rl, lc)
				End If
			Catch ex As Exception

			End Try
		End If

		' Styles are assigned after all chapters exist. Each style takes its size from
		' ParInteger(0), (1) or (2) and its font name from ParString(0).
		Rel.AssegnaStileParagrafoStandard(rl, _
		 g_dp.ParGlo(1).ParInteger(0), g_dp.ParGlo(1).ParString(0), RelStilePar.RelAllTesto.Giustificato, "MideVan Paragrafo")

		Rel.AssegnaStileTabellaStandard(rl, _
		 g_dp.ParGlo(1).ParInteger(1), g_dp.ParGlo(1).ParString(0), RelStileTab.RelAllTabella.Centro, "MideVan Tabella")

		Rel.AssegnaStileImmagineStandard(rl, _
		 g_dp.ParGlo(1).ParInteger(2), g_dp.ParGlo(1).ParString(0), RelStileImg.RelAllImmagine.Centro, "MideVan Immagine")

		Return rl

	End Function

	Sub SalvaDisegnoIntestazione(nf As String, lar As Integer)

		' Integer assignment rounds the quotient to even, so a width of 650 gives 162.5, which
		' becomes 162.
		Dim alt As Integer = lar / 4

		Using bmp As New Bitmap(lar, alt)
		Using gr As Graphics = Graphics.FromImage(bmp)

		gr.Clear(Color.White)
		' Converts the pixel width to millimetres so the header fills the bitmap. For example, 650
		' px at 96 dpi gives 25.4*650/96 ≈ 172 mm.
		DisegnaIntestazione(gr, 25.4F * lar / gr.DpiX)
		bmp.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
		End Using
		End Using

	End Sub

	''' <summary>
	''' Draws a 30x30 mm logo box at the origin and a project-data box 2 mm to its right, pag_lar-34
	''' mm wide. Below both is a 10 mm strip, so the drawing is 42 mm tall. At 96 dpi that fits the
	''' 162 px (about 43 mm) bitmap height.
	''' </summary>
	Sub DisegnaIntestazione(g As Graphics, Optional ByVal pag_lar As Single = 171)

		g.PageUnit = GraphicsUnit.Millimeter
		g.PageScale = 1

		Dim ff As Font
		Dim img As Image
		Dim pn As Pen

		Dim rie As RectangleF

		Dim roi As New RectangleF(0, 0, 30, 30)
		Dim rdi As New RectangleF(roi.Right + 2, roi.Top, pag_lar - roi.Width - 4, roi.Height)

		Dim rou As New RectangleF(roi.Left, roi.Bottom + 2, roi.Width, roi.Height / 3)
		Dim rdu As New RectangleF(rdi.Left, rdi.Bottom + 2, rdi.Width, rdi.Height / 3)

		g.FillRectangle(Brushes.White, roi)
		' A logo file that is missing or fails to load falls back to App.LogoCalrara. Both paths
		' dispose the image after drawing it.
		If System.IO.File.Exists(DG1_Filogo) Then
			Try
				img = Image.FromFile(DG1_Filogo)
				DisegnaImmagineCentrata(g, img, roi)
				img.Dispose()
			Catch ex As Exception
				img = App.LogoCalrara
				DisegnaImmagineCentrata(g, img, roi)
				img.Dispose()
			End Try
		Else
			img = App.LogoCalrara
			DisegnaImmagineCentrata(g, img, roi)
			img.Dispose()
		End If

		pn = New Pen(Color.Black, 0.2)
		g.DrawRectangle(pn, roi.Left, roi.Top, roi.Width, roi.Height)
		pn.Dispose()

		pn = New Pen(Color.Black, 0.2)
		g.DrawRectangle(pn, rdi.Left, rdi.Top, rdi.Width, rdi.Height)
		pn.Dispose()

		' The glyph height is 30/8 = 3.75 mm, which fits inside the 5 mm slots of one sixth of the
		' box. LineLimit hides partial lines, and EllipsisCharacter trims text that is too long.
		ff = New Font("Arial", rdi.Height / 8, FontStyle.Regular, GraphicsUnit.Millimeter)

		pn = New Pen(Color.Black, 0.1)
		pn.DashPattern = {0.1, 0.2}
		pn.DashStyle = System.Drawing.Drawing2D.DashStyle.Custom

		Dim ts As New StringFormat
		ts.Alignment = StringAlignment.Near
		ts.LineAlignment = StringAlignment.Near
		ts.FormatFlags = StringFormatFlags.LineLimit
		ts.Trimming = StringTrimming.EllipsisCharacter

		'-----------------------------------------------------

		rie = New RectangleF(rdi.Left, rdi.Top, rdi.Width, rdi.Height / 6)
		' The six project fields occupy the six equal horizontal bands of the data box, from top
		' to bottom.
		g.DrawString("Descrizione :    " + DG1_DescPrg, ff, Brushes.Black, rie, ts)

		rie = New RectangleF(rdi.Left, rdi.Top + rdi.Height / 6, rdi.Width, rdi.Height / 6)
		g.DrawString(" Committente :  " + DG1_Commit, ff, Brushes.Black, rie, ts)

		rie = New RectangleF(rdi.Left, rdi.Top + rdi.Height * 2 / 6, rdi.Width, rdi.Height / 6)
		g.DrawString(" Località :          " + DG1_LocSito, ff, Brushes.Black, rie, ts)

		rie = New RectangleF(rdi.Left, rdi.Top + rdi.Height * 3 / 6, rdi.Width, rdi.Height / 6)
		g.DrawString(" Progettista :     " + DG1_Proget, ff, Brushes.Black, rie, ts)

		rie = New RectangleF(rdi.Left, rdi.Top + rdi.Height * 4 / 6, rdi.Width, rdi.Height / 6)
		g.DrawString(" Direttl Lavori :  " + DG1_DirLav, ff, Brushes.Black, rie, ts)

		rie = New RectangleF(rdi.Left, rdi.Top + rdi.Height * 5 / 6, rdi.Width, rdi.Height / 6)
		g.DrawString(" Impresa :          " + DG1_Impresa, ff, Brushes.Black, rie, ts)

		ff.Dispose()

		pn.Dispose()

		pn = New Pen(Color.Black, 0.2)

		img = LogoCalraraPiccolo()
		DisegnaImmagineCentrata(g, img, rou)
		img.Dispose()
		pn.Dispose()

		pn = New Pen(Color.Black, 0.2)
		g.DrawRectangle(pn, rou.Left, rou.Top, rou.Width, rou.Height)
		pn.Dispose()

		pn = New Pen(Color.Black, 0.2)
		g.DrawRectangle(pn, rdu.Left, rdu.Top, rdu.Width, rdu.Height)
		pn.Dispose()

		' The glyph height is 10/3 ≈ 3.3 mm, so the two lines separated by vbCr+vbLf fit in the 10
		' mm lower box.
		ff = New Font("Times new roman", rdu.Height / 3, FontStyle.Regular, GraphicsUnit.Millimeter)

		g.DrawString(" Software: IS Muri" + vbCr + vbLf +
					 " di Esempio Software srl, Via Esempio 1, 00100 Città - 000 0000000 - www.software.example" _
					 , ff, Brushes.DarkGreen, rdu, ts)

		ff.Dispose()

	End Sub

	''' <summary>
	''' Reads the embedded resource and copies it into a new Bitmap. The returned image therefore
	''' does not depend on the stream, which is closed before returning. The caller disposes it.
	''' </summary>
	Function LogoCalraraPiccolo() As Image

		Dim a As System.Reflection.Assembly
		a = System.Reflection.Assembly.GetExecutingAssembly

		Dim nr = "TorreVik.LogoMideVan3.jpg"
		Dim img As Image

		Using s = a.GetManifestResourceStream(nr)
			Using tmp As Image = Image.FromStream(s, True)
				img = New Bitmap(tmp)
			End Using
		End Using

		Return img

	End Function

	''' <summary>
	''' Writes the report opening: an optional header image, the main title and optional geometry
	''' drawings. It then adds the summary of minimum safety factors, with a coloured pass/fail
	''' label.
	''' </summary>
	Sub Cap_Titolo(ByVal rl As RelRelazione, ByVal lc As String)

		Dim ums As UMisConvenzioni = UMisConvenzioni.Predefinito
		Dim opt As UMis.OpzTesto = UMis.OpzTesto.Predefinito
		Dim fn As String

		Dim ri As RelEImmagine
		If rel_cb_2 Then

			' GetTempFileName creates an empty file, which SalvaDisegnoIntestazione then
			' overwrites with the JPEG. The maximum image dimensions come from ParDouble(0) and
			' ParDouble(1).
			fn = IO.Path.GetTempFileName

			SalvaDisegnoIntestazione(fn, 650)

			ri = New RelEImmagine(fn, RelImmagine.RelImgFormato.Jpeg,
				 RelStileImm.RelDimImmagine.Massime,
				 g_dp.ParGlo(1).ParDouble(0), g_dp.ParGlo(1).ParDouble(1), rl
				)

		End If

		Dim rp As RelEParagrafo
		Dim rt As RelETabella
		Dim rr As RelTabRiga
		Dim rc As RelTabCella

		Dim rti As New RelETitolo(lin_txt_("- VERIFICA MURO CONTRO TERRA -", "- RETAINING WALL DESIGN", lc), 1, rl)
		rp = New RelEParagrafo(rl)
		rp.Inserisci(" ")


		' Adds the cover geometry drawing, then a two-row table. The first row holds labels and
		' the second holds the plan and front drawings. A disabled view still gets a cell, either
		' an empty grey header or an empty image cell, so both rows always keep two columns.
		If rel_cb_3 Then

			fn = IO.Path.GetTempFileName

			Dim og1 As New OpzioniDisegno
			og1.ImpostaDefault_Copertina()
			Img_Geometria(fn, og1, lc)

			ri = New RelEImmagine(fn, RelImmagine.RelImgFormato.Jpeg,
				 RelStileImm.RelDimImmagine.Massime,
				 g_dp.ParGlo(1).ParDouble(0), g_dp.ParGlo(1).ParDouble(1), rl
				)

			rt = New RelETabella(rl)

			rr = New RelTabRiga(rt)

			If rel_cb_3_1 Then
				rc = New RelTabCella(rr)
				rc.Inserisci(lin_txt_("pianta", "top view", lc))
				rc.StileCrea()
				rc.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
				rc.Stile.RigaInf = False
				rc.Stile.RigaDes = False
				rc.Stile.RigaSin = False
				rc.Stile.RigaSup = False
				rc.Stile.SfoColore = Color.LightGray
			Else
				rc = New RelTabCella(rr)
				rc.Inserisci("")
				rc.StileCrea()
				rc.Stile.SfoColore = Color.LightGray
			End If

			If rel_cb_3_2 Then
				rc = New RelTabCella(rr)
				rc.Inserisci(lin_txt_("prospetto", "front view", lc))
				rc.StileCrea()
				rc.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
				rc.Stile.RigaInf = False
				rc.Stile.RigaDes = False
				rc.Stile.RigaSin = False
				rc.Stile.RigaSup = False
				rc.Stile.SfoColore = Color.LightGray
			Else
				rc = New RelTabCella(rr)
				rc.Inserisci("")
				rc.StileCrea()
				rc.Stile.SfoColore = Color.LightGray
			End If

			' The second row is created here in both branches, so the following front-view cell
			' lands beside the plan cell.
			If rel_cb_3_1 Then
				rr = New RelTabRiga(rt)
				rc = New RelTabCella(rr)
				rc.StileCrea()
				rc.Stile.RigaInf = False
				rc.Stile.RigaDes = False
				rc.Stile.RigaSin = False
				rc.Stile.RigaSup = False
				rc.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
				fn = IO.Path.GetTempFileName
				TorreVik.Img_Geometria_Pianta(fn)
				rc.Immagine(fn, RelImmagine.RelImgFormato.Jpeg, RelStileImm.RelDimImmagine.Massime, 8, 6)
			Else
				rr = New RelTabRiga(rt)
				rc = New RelTabCella(rr)
				rc.Inserisci("")
			End If

			If rel_cb_3_2 Then
				rc = New RelTabCella(rr)
				rc.StileCrea()
				rc.Stile.RigaInf = False
				rc.Stile.RigaDes = False
				rc.Stile.RigaSin = False
				rc.Stile.RigaSup = False
				rc.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
				fn = IO.Path.GetTempFileName
				TorreVik.Img_Geometria_Prospetto(fn)
				rc.Immagine(fn, RelImmagine.RelImgFormato.Jpeg, RelStileImm.RelDimImmagine.Massime, 8, 6)
			Else
				rc = New RelTabCella(rr)
				rc.Inserisci("")
			End If

		End If

		' txt starts empty and is filled by Cap_RissVer with the summary text written in bold
		' below.
		Dim txt As String

		txt = ""

		Dim stn As New RelStileTes
		stn.Grassetto = True

		Dim sts As New RelStileTes
		sts.Grassetto = True
		sts.CarColore = Color.Green

		Dim stf As New RelStileTes
		stf.Grassetto = True
		stf.CarColore = Color.Red

		Dim rts As New RelETitolo(lin_txt_("- Riassunto verifiche", "- Design Summary", lc), 2, rl)
		rp = New RelEParagrafo(rl)
		rp.Inserisci(
			lin_txt_(
				"Di seguito viene riportata la tabella riassuntiva con i fattori di sicurezza minimi (= rapporto ",
				"The following table contains the minimum safety factors (= ", lc))
		' The ratio label is built piece by piece, so that "Rd/Ed or Cd/Ed" shows each "d" as a
		' subscript.
		rp.Inserisci("R")
		rp.Inserisci("d", RelStileTes.RelPosTesto.Pedice)
		rp.Inserisci("/")
		rp.Inserisci("E")
		rp.Inserisci("d", RelStileTes.RelPosTesto.Pedice)
		rp.Inserisci(lin_txt_(" o C", " or C", lc))
		rp.Inserisci("d", RelStileTes.RelPosTesto.Pedice)
		rp.Inserisci("/")
		rp.Inserisci("E")
		rp.Inserisci("d", RelStileTes.RelPosTesto.Pedice)
		rp.Inserisci(
			lin_txt_(
				") calcolati per tutte le verifiche.",
				") obtained from the structural and geotechnical analysis.", lc))

		rp.ACapo()
		rp.Inserisci(
			lin_txt_(
			"La verifica si intende superata se il valore del rapporto è maggiore o uguale a 1.0.",
			"The factor of safety must be greater than 1.0 to prevent failure.", lc))
		rp.ACapo()
		rp.Inserisci(
		lin_txt_(
			 "Le caselle con i trattini indicano che la verifica corrispondente non va svolta per il relativo Caso di Carico.",
			 "Cells with dashes indicate that the verification can not be performed for the corresponding Load Case.", lc))

		' verificato starts False, so the failure label is printed unless Cap_RissVer sets it.
		Dim verificato As Boolean

		' Cap_RissVer writes the summary table content and returns the overall outcome in
		' verificato, which chooses the label below.
		Cap_RissVer(rl, txt, True, lc, -2, verificato)

		rp = New RelEParagrafo(rl)
		rp.Inserisci(txt, stn)
		' The outcome label follows the summary after a tab: bold green when all checks pass, bold
		' red otherwise.
		If verificato Then
			rp.Inserisci(vbTab + lin_txt_("   [Verifiche Superate]", "   [Safety]", lc), sts)
		Else
			rp.Inserisci(vbTab + lin_txt_("   [Verifiche NON Superate]", "   [Failure]", lc), stf)
		End If

		' Ends the chapter with an empty paragraph that separates it from the next chapter.
		rp = New RelEParagrafo(rl)
		rp.Inserisci("")

	End Sub

End Module
End Namespace
