' Writes the Italian calculation report sections for tie-backs, pile rows and reinforced-soil
' works, and saves JPEG pictures for the report. Each report method takes a type index and a
' RelRelazione, then appends paragraphs and tables to it in the order they should be read. The
' verification values come from VerificaTirante, ResistenzaPaloAltezzaGeo, ResistenzaPaloAltezza
' and GeoStabilitaTerraRinforzata. The image savers share one pattern: build a CadDisegno, set its
' scale from ScalaDisegnoStrati(210, 297), create the layers, draw, rasterise with
' Cad.ImmagineBitmap, save as JPEG and dispose. Several drawing choices read module-level state
' such as gp_suprot, gp_polig and gp_nfs.
Imports MideVan
Imports System.Reflection
Imports System.IO
Imports System.Drawing.Imaging

Partial Module ModuloRelazione
    ''' <summary>
    ''' Adds the two verdicts for tie-back type tipotir, tension first and pull-out second, with an
    ''' empty paragraph before and after as spacing.
    ''' </summary>
    Public Sub RelazioneTirante(ByVal tipotir As Integer, ByVal rl As RelRelazione)
        With New RelEParagrafo(rl)
            .Inserisci("")
        End With

        Dim nonver As Boolean, sfil As Boolean, resist As Double
        ' VerificaTirante fills all three ByRef outputs. The flags pick the negative or positive
        ' wording, and resist is printed in both pull-out branches.
        VerificaTirante(tipotir, nonver, sfil, resist)

        If nonver = True Then
            With New RelEParagrafo(rl)
                .Inserisci("La verifica tensionale non è soddisfatta in quanto il rapporto tra il tiro applicato al tirante")
                .Inserisci(" e l'area resistente del tirante è maggiore della tensione d'esercizio del tirante.")
            End With
        Else
            With New RelEParagrafo(rl)
                .Inserisci("La verifica tensionale è soddisfatta in quanto il rapporto tra il tiro applicato al tirante")
                .Inserisci(" e l'area resistente del tirante è minore della tensione d'esercizio del tirante.")
            End With
        End If
        If sfil = True Then
            With New RelEParagrafo(rl)
                .Inserisci("La verifica allo sfilamento nel bulbo non è soddisfatta in quanto il tiro applicato al ")
                .Inserisci("tirante è maggiore della resistenza totale del bulbo, pari a ")
                ' The value is rounded before it is scaled, so resist 12.4 is printed as 12 * 100
                ' = 1200 daN.
                .Inserisci(CStr(Math.Round(resist) * 100) + " daN.")
            End With
        Else
            With New RelEParagrafo(rl)
                .Inserisci("La verifica allo sfilamento nel bulbo è soddisfatta in quanto il tiro applicato al ")
                .Inserisci("tirante è minore della resistenza totale del bulbo, pari a ")
                .Inserisci(CStr(Math.Round(resist) * 100) + " daN.")
            End With
        End If

        With New RelEParagrafo(rl)
            .Inserisci("")
        End With
    End Sub

    ''' <summary>
    ''' Builds a table of shear and moment at depth steps down pile type tipopal, for a slip surface
    ''' at ztp, followed by explanatory text. The optional last column exists only when gp_rsmomu or
    ''' gp_rstagu is 1.
    ''' </summary>
    Public Sub RelazionePalificata(ByVal tipopal As Integer, ByVal ztp As Double, ByVal rl As RelRelazione)
        With New RelEParagrafo(rl)
            Dim tes As New RelTesto("Contributo alla stabilità del pendio secondo la quota di intersezione con la potenziale superficie di scivolamento")
            tes.StileCrea()
            tes.Stile.CarColore = Color.Red
            tes.Stile.Grassetto = True
            .Inserisci(tes)
        End With

        Dim tab As New RelETabella(rl)
        Dim rig As New RelTabRiga(tab)
        Dim cel As New RelTabCella(rig)

        cel.StileCrea()
        cel.Stile.SfoColore = Color.LightGray
        cel.Inserisci("Quota sezione, da testa palo [m]")
        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.SfoColore = Color.LightGray
        cel.Inserisci("Taglio agente sulla sezione del singolo palo [daN]")
        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.SfoColore = Color.LightGray
        cel.Inserisci("Momento agente sulla sezione del singolo palo [daN*cm]")
        ' This flag test is repeated for the header, for the zero row and inside the loop. All
        ' three must stay the same, or rows will have a different cell count from the header.
        If gp_rsmomu(tipopal) = 1 OrElse gp_rstagu(tipopal) = 1 Then
            cel = New RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.SfoColore = Color.LightGray
            cel.Inserisci("Massimo contributo resistente alla quota indicata, per singolo palo [daN]")
        End If

        ' The first data row is the pile head, depth 0, and it is written with literal zeros and
        ' no calculation.
        rig = New RelTabRiga(tab)
        cel = New RelTabCella(rig)
        cel.Inserisci("0")
        cel = New RelTabCella(rig)
        cel.Inserisci("0")
        cel = New RelTabCella(rig)
        cel.Inserisci("0")
        If gp_rsmomu(tipopal) = 1 OrElse gp_rstagu(tipopal) = 1 Then
            cel = New RelTabCella(rig)
            cel.Inserisci("0")
        End If

        Dim zc As Double = 0.0#
        ' The depth step is about one twentieth of the pile length, after rounding by
        ' ArrotondaACifraSignificativa.
        Dim qy As Double = gp_pallun(tipopal) / 20
        qy = MideVan.Mat.ArrotondaACifraSignificativa(qy, 1)
        If Double.IsNaN(qy) OrElse qy <= 0.0# Then qy = zc / 20
        ' zc grows by qy until it reaches the pile length. For a 10 m pile with a 0.5 step this
        ' gives rows at 0.50, 1.00 and so on up to 10.00, which is 20 rows after the zero row.
        Do While zc < gp_pallun(tipopal)
            zc += qy
            Dim zcy As Double = zc
            ' The 1e-6 tolerance absorbs floating-point drift from adding the step many times. A
            ' sum such as 9.9999999 still counts as the end, zc is set to the length and the loop
            ' stops without adding an extra row. The printed depth is zcy, the value before it is
            ' set to the length.
            If zcy >= gp_pallun(tipopal) - 0.000001 Then zc = gp_pallun(tipopal)
            rig = New RelTabRiga(tab)
            cel = New RelTabCella(rig)
            cel.Inserisci(String.Format("{0:N2}", zcy))
            Dim ResMmin As Double = 0.0#
            Dim ResTmin As Double = 0.0#
            ' ResistenzaPaloAltezzaGeo returns both values through ByRef. Each one is then scaled,
            ' ResMmin by 100 and ResTmin by 10000, and multiplied by gp_palint for the table.
            ResistenzaPaloAltezzaGeo(tipopal, zcy, ztp, ResMmin, ResTmin)
            ResMmin = ResMmin * 100
            ResMmin = ResMmin * gp_palint(tipopal)
            ResTmin = ResTmin * 10000
            ResTmin = ResTmin * gp_palint(tipopal)
            cel = New RelTabCella(rig)
            ' The value is written in red only when the gp_rstagu flag is 1 and the scaled value
            ' is above gp_rstagv * 100. Otherwise the default style is used.
            If (gp_rstagu(tipopal) = 1 AndAlso ResMmin > gp_rstagv(tipopal) * 100) Then
                cel.Inserisci(String.Format("{0:N0}", ResMmin), New RelStileTes(Color.Red))
            Else
                cel.Inserisci(String.Format("{0:N0}", ResMmin))
            End If
            cel = New RelTabCella(rig)
            ' The same red-marking rule as the column before, but this time using the gp_rsmomu
            ' flag and the limit gp_rsmomv * 10000.
            If (gp_rsmomu(tipopal) = 1 AndAlso ResTmin > gp_rsmomv(tipopal) * 10000) Then
                cel.Inserisci(String.Format("{0:N0}", ResTmin), New RelStileTes(Color.Red))
            Else
                cel.Inserisci(String.Format("{0:N0}", ResTmin))
            End If
            ' ResistenzaPaloAltezza provides the last column. It goes through the same * 100 and *
            ' gp_palint scaling and is only written when that column exists.
            Dim ResMefaltezz As Double = ResistenzaPaloAltezza(tipopal, zcy, ztp)
            ResMefaltezz = ResMefaltezz * 100
            ResMefaltezz = ResMefaltezz * gp_palint(tipopal)
            If gp_rsmomu(tipopal) = 1 OrElse gp_rstagu(tipopal) = 1 Then
                cel = New RelTabCella(rig)
                cel.Inserisci(String.Format("{0:N0}", ResMefaltezz))
            End If
        Loop

        With New RelEParagrafo(rl)
            .Inserisci("")
        End With
        With New RelEParagrafo(rl)
            .Inserisci("Il massimo contributo geotecnico alla stabilità del pendio dipende dalle caratteristiche e dall'interasse dei pali utilizzati, dal terreno e dalla profondità di intersezione tra superficie e palo.")
            .Inserisci(" Il valore dell'azione resistente è valutata secondo il metodo di Ito e Matsui (1975 - 1981).")
            .Inserisci(" Viene sempre considerato il valore minore tra la forza che il palo oppone allo scivolamento del terreno e quella che tiene il palo ancorato al suolo stabile.")
        End With
        With New RelEParagrafo(rl)
            .Inserisci("Nella tabella sono riportati, secondo la quota da testa palo, il taglio ed il momento agenti nella corrispodente sezione.")
            .Inserisci(" Il valore del taglio è pari alla resistenza geotecnica del palo, il momento è dato dal taglio per il corrispondente braccio di leva.")
        End With
        ' The paragraph about red values and the limited last column is added only when the table
        ' actually has that column.
        If gp_rstagu(tipopal) = 1 OrElse gp_rsmomu(tipopal) = 1 Then
            With New RelEParagrafo(rl)
                .Inserisci("Nel caso in cui le azioni sulla sezione del palo siano superiori alla resistenza strutturale, questa limita il massimo contributo geotecnico:")
                .Inserisci(" il valore della resistenza geotecnica potenziale è indicato in rosso, e quello limitato ed effettivo è riportato nell'ultima colonna.")
            End With
        End If
    End Sub

    ''' <summary>
    ''' Writes two tables for reinforced-soil type tipoter: the external checks, then one row per
    ''' layer for the internal checks.
    ''' </summary>
    Public Sub RelazioneTerraRinf(ByVal tipoter As Integer, ByVal rl As RelRelazione)
        Dim geo As GeoStabilitaTerraRinforzata = ModelloTerraRinforzata(tipoter)
        Dim dati As GeoStabilitaTerraRinforzata.DatiAnalisi = geo.EseguiVerifiche
        ' If EseguiVerifiche returns Nothing, nothing at all is written, not even the headings.
        If dati Is Nothing Then Exit Sub

        Dim par As RelEParagrafo
        Dim tabv As RelETabella
        Dim cel As RelTabCella
        Dim fc, Mr, md As Double
        Dim txt As RelTesto
        Dim rig As RelTabRiga

        par = New RelEParagrafo(rl)
        txt = New RelTesto("Verifiche esterne")
        txt.StileCrea()
        txt.Stile.CarColore = Color.Red
        txt.Stile.Grassetto = True
        par.Inserisci(txt)

        tabv = New RelETabella(rl)
        rig = New RelTabRiga(tabv)
        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.SfoColore = Color.LightGray
        cel.Inserisci("Eccentricità [m]")
        cel = New RelTabCella(rig)
        ' The eccentricity and L/6 are both divided by 100 so that they match the [m] header. For
        ' example, L = 600 gives an L/6 of 1.00.
        cel.Inserisci(String.Format("{0:N2} (L/6 = {1:N2})", dati.VerificheEsterne.Eccentricita / 100, geo.Opera.L / 6 / 100))
        rig = New RelTabRiga(tabv)
        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.SfoColore = Color.LightGray
        cel.Inserisci("Ribaltamento [daN*cm], Fs")
        cel = New RelTabCella(rig)
        ' Each check shows the resistance over the demand as "md/Mr = fc". Fc is the factor of
        ' safety divided by the partial factor. Below 1 it is shown in the critical colour. For
        ' example, Fs 1.30 with a factor of 1.15 gives 1.13, which is shown as satisfied.
        fc = dati.VerificheEsterne.RibaltamentoFs / GammaMuroMr
        Mr = dati.VerificheEsterne.RibaltamentoMsd
        md = dati.VerificheEsterne.RibaltamentoMrd / GammaMuroMr
        cel.Inserisci(String.Format("{0:N0}/{1:N0} = ", md, Mr))
        If fc < 1.0# Then
            cel.Inserisci(String.Format("{0:N2}", fc), New RelStileTes(gp_col_scritic))
        Else
            cel.Inserisci(String.Format("{0:N2}", fc), New RelStileTes(gp_col_scritik))
        End If

        rig = New RelTabRiga(tabv)
        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.SfoColore = Color.LightGray
        cel.Inserisci("Scorrimento [daN], Fs")
        cel = New RelTabCella(rig)
        ' Sliding uses the same fc, Mr and md pattern with GammaMuroSc. Its factor is shown with
        ' three decimals, while the other checks use two.
        fc = dati.VerificheEsterne.ScorrimentoBaseFs / GammaMuroSc
        Mr = dati.VerificheEsterne.ScorrimentoBaseEd
        md = dati.VerificheEsterne.ScorrimentoBaseRd / GammaMuroSc
        cel.Inserisci(String.Format("{0:N0}/{1:N0} = ", md, Mr))
        If fc < 1.0# Then
            cel.Inserisci(String.Format("{0:N3}", fc), New RelStileTes(gp_col_scritic))
        Else
            cel.Inserisci(String.Format("{0:N3}", fc), New RelStileTes(gp_col_scritik))
        End If

        rig = New RelTabRiga(tabv)
        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.SfoColore = Color.LightGray
        cel.Inserisci("Capacità portante [daN/cm2], Fs")
        cel = New RelTabCella(rig)
        ' For bearing capacity the two values are pressures, so they are shown with one decimal
        ' instead of as whole numbers.
        fc = dati.VerificheEsterne.CapPortFs / GammaMuroCp
        Mr = dati.VerificheEsterne.CapPortQed
        md = dati.VerificheEsterne.CapPortQrd / GammaMuroCp
        cel.Inserisci(String.Format("{0:N1}/{1:N1} = ", md, Mr))
        If fc < 1.0# Then
            cel.Inserisci(String.Format("{0:N2}", fc), New RelStileTes(gp_col_scritic))
        Else
            cel.Inserisci(String.Format("{0:N2}", fc), New RelStileTes(gp_col_scritik))
        End If

        par = New RelEParagrafo(rl)
        par.Inserisci("")
        par = New RelEParagrafo(rl)
        txt = New RelTesto("Verifiche interne")
        txt.StileCrea()
        txt.Stile.CarColore = Color.Red
        txt.Stile.Grassetto = True
        par.Inserisci(txt)

        tabv = New RelETabella(rl)
        rig = New RelTabRiga(tabv)
        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.SfoColore = Color.LightGray
        cel.Inserisci("Livello")
        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.SfoColore = Color.LightGray
        cel.Inserisci("Quota [cm]")
        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.SfoColore = Color.LightGray
        cel.Inserisci("Scorrimento diretto [daN], Fs")
        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.SfoColore = Color.LightGray
        cel.Inserisci("Trazione [daN], Fs")
        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.SfoColore = Color.LightGray
        cel.Inserisci("Sfilamento [daN], Fs")
        ' There is one row per layer, numbered from 1, and the loop takes its count from
        ' geo.Opera.NumeroStrati. The arrays Hr, ScorrimentoFs, ResTrazioneFs, SfilamentoFs and
        ' their Ed and Rd partners are read at the same index i.
        For i As Integer = 0 To geo.Opera.NumeroStrati - 1
            rig = New RelTabRiga(tabv)
            cel = New RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.SfoColore = Color.LightGray
            cel.Inserisci(String.Format("{0}", i + 1))
            cel = New RelTabCella(rig)
            cel.Inserisci(String.Format("{0:N2}", dati.Altezze.Hr(i)))
            cel = New RelTabCella(rig)
            ' Each internal check divides both Fs and Rd by its own partial factor function: Ds
            ' for sliding, Rt for tension and Po for pull-out. Colouring follows the same fc < 1
            ' rule as the external checks.
            fc = dati.VerificheInterne.ScorrimentoFs(i) / GammaTerraRinforzataDs()
            Mr = dati.VerificheInterne.ScorrimentoEd(i)
            md = dati.VerificheInterne.ScorrimentoRd(i) / GammaTerraRinforzataDs()
            cel.Inserisci(String.Format("{0:N0}/{1:N0} = ", md, Mr))
            If fc < 1.0# Then
                cel.Inserisci(String.Format("{0:N2}", fc), New RelStileTes(gp_col_scritic))
            Else
                cel.Inserisci(String.Format("{0:N2}", fc), New RelStileTes(gp_col_scritik))
            End If
            cel = New RelTabCella(rig)
            fc = dati.VerificheInterne.ResTrazioneFs(i) / GammaTerraRinforzataRt()
            Mr = dati.VerificheInterne.ResTrazioneEd(i)
            md = dati.VerificheInterne.ResTrazioneRd(i) / GammaTerraRinforzataRt()
            cel.Inserisci(String.Format("{0:N0}/{1:N0} = ", md, Mr))
            If fc < 1.0# Then
                cel.Inserisci(String.Format("{0:N2}", fc), New RelStileTes(gp_col_scritic))
            Else
                cel.Inserisci(String.Format("{0:N2}", fc), New RelStileTes(gp_col_scritik))
            End If
            cel = New RelTabCella(rig)
            fc = dati.VerificheInterne.SfilamentoFs(i) / GammaTerraRinforzataPo()
            Mr = dati.VerificheInterne.SfilamentoEd(i)
            md = dati.VerificheInterne.SfilamentoRd(i) / GammaTerraRinforzataPo()
            cel.Inserisci(String.Format("{0:N0}/{1:N0} = ", md, Mr))
            If fc < 1.0# Then
                cel.Inserisci(String.Format("{0:N2}", fc), New RelStileTes(gp_col_scritic))
            Else
                cel.Inserisci(String.Format("{0:N2}", fc), New RelStileTes(gp_col_scritik))
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Draws the whole slope with default OpzioniDisegnoPendio and writes it to nf. The image is
    ''' rasterised with 800 as the second argument of Cad.ImmagineBitmap.
    ''' </summary>
    Public Sub SalvaImmagineCiccia(ByVal nf As String)
        Dim cd As New CadDisegno

        Dim scl As Double = ScalaDisegnoStrati(210, 297)
        cd.ImpostaScala(scl, 0, 0)
        CadCreaLayer(cd)
        DisegnaTutto(cd, New OpzioniDisegnoPendio())
        Dim img As Image = Cad.ImmagineBitmap(cd, 800)
        img.Save(nf, ImageFormat.Jpeg)
        img.Dispose()
    End Sub

    Public Sub SalvaImmagineTirante(ByVal nf As String, ByVal ind As Integer)
        Dim cd As New CadDisegno

        Dim scl As Double = ScalaDisegnoStrati(210, 297)
        cd.ImpostaScala(scl, 0, 0)
        CadCreaLayer(cd)
        ' DisegnaTipoTirante draws only the tie-back type ind at origin 0, 0. The other type
        ' savers below have the same shape and differ only in the drawing call and the bitmap
        ' argument.
        DisegnaTipoTirante(ind, 0, 0, cd)
        Dim img As Image = Cad.ImmagineBitmap(cd, 400)

        img.Save(nf, ImageFormat.Jpeg)
        img.Dispose()
    End Sub

    Public Sub SalvaImmagineTerraRinf(ByVal nf As String, ByVal ind As Integer)
        Dim cd As New CadDisegno

        Dim scl As Double = ScalaDisegnoStrati(210, 297)
        cd.ImpostaScala(scl, 0, 0)
        CadCreaLayer(cd)
        DisegnaTipoTerraRinf(ind, 0, 0, cd)
        Dim img As Image = Cad.ImmagineBitmap(cd, 200)

        img.Save(nf, ImageFormat.Jpeg)
        img.Dispose()
    End Sub

    Public Sub SalvaImmagineMuro(ByVal nf As String, ByVal ind As Integer)
        Dim cd As New CadDisegno

        Dim scl As Double = ScalaDisegnoStrati(210, 297)
        cd.ImpostaScala(scl, 0, 0)
        CadCreaLayer(cd)
        DisegnaTipoMuro(ind, 0, 0, cd)
        Dim img As Image = Cad.ImmagineBitmap(cd, 200)

        img.Save(nf, ImageFormat.Jpeg)
        img.Dispose()
    End Sub

    Public Sub SalvaImmagineGradonatura(ByVal nf As String, ByVal ind As Integer)
        Dim cd As New CadDisegno

        Dim scl As Double = ScalaDisegnoStrati(210, 297)
        cd.ImpostaScala(scl, 0, 0)
        CadCreaLayer(cd)
        DisegnaTipoGradone(ind, 0, 0, cd)
        Dim img As Image = Cad.ImmagineBitmap(cd, 200)

        img.Save(nf, ImageFormat.Jpeg)
        img.Dispose()
    End Sub

    Public Sub SalvaImmaginePalificata(ByVal nf As String, ByVal ind As Integer)
        Dim cd As New CadDisegno

        Dim scl As Double = ScalaDisegnoStrati(210, 297)
        cd.ImpostaScala(scl, 0, 0)
        CadCreaLayer(cd)
        DisegnaTipoPalificata(ind, 0, 0, cd)
        Dim img As Image = Cad.ImmagineBitmap(cd, 400)

        img.Save(nf, ImageFormat.Jpeg)
        img.Dispose()
    End Sub

    Public Sub SalvaImmagineRinterro(ByVal nf As String, ByVal ind As Integer)
        Dim cd As New CadDisegno

        Dim scl As Double = ScalaDisegnoStrati(210, 297)
        cd.ImpostaScala(scl, 0, 0)
        CadCreaLayer(cd)
        DisegnaTipoRinterro(ind, 0, 0, cd)
        Dim img As Image = Cad.ImmagineBitmap(cd, 200)

        img.Save(nf, ImageFormat.Jpeg)
        img.Dispose()
    End Sub

    ''' <summary>
    ''' For circular surfaces the grid of centres is drawn as well as the surfaces. For generic
    ''' surfaces only the surfaces are drawn. Any other gp_suprot value still saves an image, but it
    ''' holds only the created layers.
    ''' </summary>
    Public Sub SalvaImmagineSuperfici(ByVal nf As String)
        Dim cd As New CadDisegno

        Dim scl As Double = ScalaDisegnoStrati(210, 297)
        cd.ImpostaScala(scl, 0, 0)
        CadCreaLayer(cd)
        If (gp_suprot = SuperficiRottura.circolare) Then
            DisegnaTutto(cd, New OpzioniDisegnoPendio())
            DisegnaMagliaCentri(cd, True)
            DisegnaSuperfici(cd)
        ElseIf (gp_suprot = SuperficiRottura.generica) Then
            DisegnaTutto(cd, New OpzioniDisegnoPendio())
            DisegnaSuperficiGenriche(cd)
        End If
        Dim img As Image = Cad.ImmagineBitmap(cd, 800)

        img.Save(nf, ImageFormat.Jpeg)
        img.Dispose()
    End Sub

    ''' <summary>
    ''' Draws one failure surface and its strips. In the circular branch icen selects the centre and
    ''' isup the surface. In the generic branch only isup picks the surface, and icen is still
    ''' passed to DisegnaPaletti.
    ''' </summary>
    Public Sub SalvaImmagineStrisce(ByVal nf As String, ByVal icen As Integer, ByVal isup As Integer)
        Dim cd As New CadDisegno

        Dim scl As Double = ScalaDisegnoStrati(210, 297)
        cd.ImpostaScala(scl, 0, 0)
        CadCreaLayer(cd)
        DisegnaTutto(cd, New OpzioniDisegnoPendio())
        If (gp_suprot = SuperficiRottura.circolare) Then
            DisegnaArco(cd, icen, isup, gp_col_strisce)
            ' The calculation runs before the strip markers are drawn. DisegnaVerticiStriscia
            ' takes no surface index, so it relies on what the preceding calculation leaves
            ' behind.
            CalcolaTutti(icen, isup)
            If gp_polig Then
                DisegnaVerticiStriscia(cd, gp_col_strisce)
            ElseIf Not gp_polig Then
                DisegnaPaletti(cd, icen, gp_col_strisce)
            End If
            DisegnaMagliaCentri(cd, True)
            DisegnaCentro(cd, icen, gp_col_strisce)
        ElseIf (gp_suprot = SuperficiRottura.generica) Then
            DisegnaSupGen(cd, isup, gp_col_strisce, False)
            CalcolaTuttiSupGen(isup)
            If gp_polig Then
                DisegnaVerticiStriscia(cd, gp_col_strisce)
            ElseIf Not gp_polig Then
                DisegnaPaletti(cd, icen, gp_col_strisce)
            End If
        End If
        Dim img As Image = Cad.ImmagineBitmap(cd, 600)

        img.Save(nf, ImageFormat.Jpeg)
        img.Dispose()
    End Sub

    ''' <summary>
    ''' Colours the surfaces by the factor of safety from method nmet and adds a colour scale.
    ''' </summary>
    Public Sub SalvaImmagineSuperficiFs(ByVal nf As String, ByVal nmet As MetodiStrisce)
        Dim cd As New CadDisegno

        Dim scl As Double = ScalaDisegnoStrati(210, 297)
        cd.ImpostaScala(scl, 0, 0)
        CadCreaLayer(cd)
        Dim l As Double, H As Double, volxy As Double, volz As Double
        ' CalcolaLimiti fills l, H, volxy and volz by reference. Only volxy and volz are used
        ' here, to choose the third argument of DisegnaScalaColori.
        CalcolaLimiti(l, H, volxy, volz)
        DisegnaTutto(cd, New OpzioniDisegnoPendio())
        DisegnaColoriSuperfici(cd, nmet, False)
        ' The larger of volxy and volz selects 1, 3 or 10. For example, volxy 45 and volz 12 give
        ' a maximum of 45, which falls in the 20 to 100 band, so 3 is passed.
        If Math.Max(volxy, volz) <= 20 Then
            DisegnaScalaColori(cd, 10, 1, nmet)
        ElseIf Math.Max(volxy, volz) > 20 And Math.Max(volxy, volz) <= 100 Then
            DisegnaScalaColori(cd, 10, 3, nmet)
        Else
            DisegnaScalaColori(cd, 10, 10, nmet)
        End If
        ' The grid of centres is coloured only for circular surfaces of the four listed kinds, and
        ' the non-short-circuit Or means all four comparisons are evaluated.
        If gp_suprot = SuperficiRottura.circolare AndAlso (gp_supcir = SuperficiCircolari.generica Or gp_supcir = SuperficiCircolari.limitata Or gp_supcir = SuperficiCircolari.soprasegmento Or gp_supcir = SuperficiCircolari.tgsegmento) Then
            ColoraMagliaCentri(cd, nmet)
        End If
        Dim img As Image = Cad.ImmagineBitmap(cd, 800)

        img.Save(nf, ImageFormat.Jpeg)
        img.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the chart comparing factors of safety. Its origin, size and bitmap argument depend on
    ''' gp_nfs.
    ''' </summary>
    Public Sub SalvaConfrontoFs(ByVal nf As String)
        Dim cd As New CadDisegno
        CadCreaLayer(cd)
        Dim ori As G2dVettore
        Dim Lar As Double, Alz As Double
        Dim Lim As Integer
        ' Each value from 2 to 9 sets all four numbers. For example, gp_nfs 5 gives origin (435,
        ' 0), Lar 50, Alz 30 and Lim 400. Any other value leaves ori as Nothing and the three
        ' numbers at 0 when DisegnaGrafico is called.
        If gp_nfs = 2 Then
            ori = New G2dVettore(235, 0)
            Lar = 60
            Alz = 30
            Lim = 300
        ElseIf gp_nfs = 3 Then
            ori = New G2dVettore(275, 0)
            Lar = 50
            Alz = 30
            Lim = 300
        ElseIf gp_nfs = 4 Then
            ori = New G2dVettore(355, 0)
            Lar = 50
            Alz = 30
            Lim = 300
        ElseIf gp_nfs = 5 Then
            ori = New G2dVettore(435, 0)
            Lar = 50
            Alz = 30
            Lim = 400
        ElseIf gp_nfs = 6 Then
            ori = New G2dVettore(515, 0)
            Lar = 50
            Alz = 30
            Lim = 400
        ElseIf gp_nfs = 7 Then
            ori = New G2dVettore(595, 0)
            Lar = 50
            Alz = 30
            Lim = 500
        ElseIf gp_nfs = 8 Then
            ori = New G2dVettore(675, 0)
            Lar = 35
            Alz = 20
            Lim = 500
        ElseIf gp_nfs = 9 Then
            ori = New G2dVettore(755, 0)
            Lar = 32
            Alz = 20
            Lim = 500
        End If
        DisegnaGrafico(cd, ori, Lar, Alz)

        Dim img As Image = Cad.ImmagineBitmap(cd, Lim)
        img.Save(nf, ImageFormat.Jpeg)
        img.Dispose()
    End Sub

    ''' <summary>
    ''' Loads the embedded JPEG resource from the running assembly. GetManifestResourceStream
    ''' returns Nothing when the name is not present. The stream is left open because GDI+ needs the
    ''' source stream for the whole life of an image made by Image.FromStream.
    ''' </summary>
    Public Function SupRottura() As System.Drawing.Image
        Dim a As Assembly = Assembly.GetExecutingAssembly
        Dim formName As String = "NortaDex.SupRottura.jpg"
        Dim s As Stream = a.GetManifestResourceStream(formName)
        Dim bm As Image = Image.FromStream(s, True)

        Return bm
    End Function

    ''' <summary>
    ''' Path.GetTempFileName creates an empty temporary file and returns its path. The image is
    ''' saved over it as JPEG and the path is returned. Nothing in this method deletes that file.
    ''' </summary>
    Public Function SalvaImmagine(ByVal img As Image) As String
        Dim nf As String = Path.GetTempFileName

        img.Save(nf, ImageFormat.Jpeg)

        Return nf
    End Function

    ''' <summary>
    ''' Renders the report heading into a white bitmap whose height is a quarter of its width. For
    ''' example, 800 gives 800 x 200, and the pixel width is converted to millimetres for
    ''' DisegnaIntestazione.
    ''' </summary>
    Public Sub SalvaDisegnoIntestazione(ByVal nf As String, ByVal lar As Integer)
        ' CInt uses banker's rounding, so lar 10 gives 2.5, which becomes a height of 2.
        Dim nal As Integer = CInt(lar / 4)
        Dim bmp As New Bitmap(lar, nal)
        Try
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                ' 25.4 mm per inch divided by the device DPI turns pixels into millimetres. For
                ' example, 800 px at 96 dpi gives about 211.7 mm.
                DisegnaIntestazione(g, 25.4F * lar / g.DpiX)
            End Using
            bmp.Save(nf, ImageFormat.Jpeg)
        Finally
            bmp.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the logo JPEG from the running assembly in the same way as SupRottura, and leaves its
    ''' stream open for the returned image.
    ''' </summary>
    Public Function LogoOmniaPiccolo() As System.Drawing.Image
        Dim s As Stream
        Dim a As Assembly = Assembly.GetExecutingAssembly
        Dim formName As String = "NortaDex.LogoMideVan3.jpg"
        s = a.GetManifestResourceStream(formName)
        Dim bm As Image = Image.FromStream(s, True)

        Return bm
    End Function

End Module
