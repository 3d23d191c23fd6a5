' Builds the verification-summary section of a retaining-wall report: a main table with one row
' per load case and one column per check, then, for reinforced-concrete walls only, an optional
' panel table and an optional anchor-reinforcement table. Column headers are built first, each
' guarded by global flags (pile flag, wall type, tieback, key, VINC1_Si and boolean switches in
' g_dp.ParGlo(0)). The data loops repeat those guards exactly, so header and body cells stay
' aligned. Each data cell asks RisultatiPerCaso for a result and a safety factor, shows it green
' or red, and adds failing case numbers to vetVerif. At the end vetVerif sets CAS1_casVer for
' every case and the ByRef outputs strTot and verificato.
Option Strict Off
Option Explicit On

Imports MideVan
Imports MideVan.RelStileCel
Imports MideVan.RelStileTab
Imports MideVan.RelStileTes.ListaStiliTes
Imports MideVan.StileTesto
Imports MideVan.RelStileTes
Imports MideVan.RelStileNum
Imports MideVan.RelStilePag
Imports MideVan.Sda
Imports MideVan.RelFigura
Imports MideVan.UMisConvenzioni
Imports MideVan.UMis
Imports MideVan.OpzioniDisegno
Imports MideVan.RelFigura.EnumTipoRelFigura
Imports MideVan.RelFigura.EnumUnitaMisura
Imports TorreVik.Module1_mur.RisultatoVerificaMuro
Imports TorreVik.Module1_mur.TipoVerificaMuro
Imports MideVan.RelEParagrafo
Imports MideVan.RelParEst
Imports MideVan.RelEImmagine.ValSpost
Imports MideVan.RelFigura.EnumBase


Namespace TorreVik
Partial Module Relazione
    ''' <summary>
    ''' rl receives every paragraph and table created here. grande selects wide headings split over
    ''' two header rows instead of one row of abbreviations. lc goes to lin_txt_ with each
    ''' Italian/English text pair. coeff is added to every base character height, so coeff = 2 turns
    ''' tesCar08, tesCar10 and tesCar12 into heights 10, 12 and 14. strTot and verificato are
    ''' assigned on both branches of the final test, so the caller gets a verdict whether or not any
    ''' check failed.
    ''' </summary>
    Sub Cap_RissVer(ByVal rl As MideVan.RelRelazione, ByRef strTot As String, ByVal grande As Boolean, ByVal lc As String, ByVal coeff As Integer, ByRef verificato As Boolean)
        Dim t As Integer                                                         'contatore
        Dim t1 As Integer                                                        'contatore
        Dim ops As New OpzioniDisegno
        Dim pa As RelEParagrafo
        Dim tb As RelETabella
        Dim ri As RelTabRiga
        Dim ce As RelTabCella
        Dim tesCar08 As New RelStileTes
        tesCar08.CarAltezza = 8 + coeff
        Dim tesCar10 As New RelStileTes
        tesCar10.CarAltezza = 10 + coeff
        Dim tesCar12 As New RelStileTes
        tesCar12.CarAltezza = 12 + coeff
        Dim tesCar10i As New RelStileTes
        tesCar10i.CarAltezza = 10 + coeff
        tesCar10i.Corsivo = True
        Dim tesCar10r As New RelStileTes
        tesCar10r.CarAltezza = 10 + coeff
        tesCar10r.Corsivo = False
        tesCar10r.CarColore = Color.Red
        Dim tesCar10g As New RelStileTes
        tesCar10g.CarAltezza = 10 + coeff
        tesCar10g.Corsivo = False
        tesCar10g.CarColore = Color.Green
        Dim tesiCar08 As New RelStileTes
        tesiCar08.Corsivo = True

        ' These colour-only styles set no height, unlike the tesCar styles above. Of them,
        ' stileTesVett (green) and stileTesVetr (red) are the ones the data cells use for passed
        ' and failed results. Changing their colours changes how every factor in all three tables
        ' reads.
        Dim stilesTesNumeroVerde As New RelStileTes
        stilesTesNumeroVerde.CarColore = Color.Green
        Dim stileTesNumeroRosso As New RelStileTes
        stileTesNumeroRosso.CarColore = Color.Red
        Dim stileTesVett As New RelStileTes
        stileTesVett.CarColore = Color.Green
        Dim stileTesVetr As New RelStileTes
        stileTesVetr.CarColore = Color.Red
        '-----------------------
        Dim convUMis As UMisConvenzioni
        convUMis = UMisConvenzioni.Predefinito
        Dim opzTes As OpzTesto
        opzTes = opzTesto.Predefinito


        ' First header row of the main table. Each header cell calls StileCrea before touching
        ' Stile, gets a light grey fill and has no lower border, so with grande the second header
        ' row reads as a continuation of this one. The order in which cells are created here fixes
        ' the column order that every data row below must reproduce cell for cell.
        tb = New RelETabella(rl)
        ri = New RelTabRiga(tb)
        ce = New RelTabCella(ri)
        If grande Then
            ce.Inserisci(lin_txt_(" caso di ", " load ", lc), tesCar12)
        Else
            ce.Inserisci(lin_txt_("c.carico", "lo.case", lc), tesCar12)
        End If
        ce.StileCrea()
        ce.Stile.RigaInf = False
        ce.Stile.SfoColore = Color.LightGray
        '-------------
        ce = New RelTabCella(ri)
        ' Column two is headed bearing capacity when there are no piles, or when there are piles
        ' and ParIndiceStringa(3) of the first global parameter set equals 1; otherwise it is
        ' headed pile axial resistance. The same test appears in the second header row and in the
        ' data loop, and changing one copy without the others shifts every later column by one.
        If ESG1_pali_si = False OrElse (ESG1_pali_si = True AndAlso g_dp.ParGlo(0).ParIndiceStringa(3) = 1) Then
            If grande Then
                ce.Inserisci(lin_txt_(" capacità ", " bearing ", lc), tesCar12)
            Else
                ce.Inserisci(lin_txt_("cap.port.", "be.cap.", lc), tesCar12)
            End If
        Else
            If grande Then
                ce.Inserisci(lin_txt_(" resistenza ", " resistance ", lc), tesCar12)
            Else
                ce.Inserisci(lin_txt_("res.ass.", "ax.res.", lc), tesCar12)
            End If
        End If
        ce.StileCrea()
        ce.Stile.RigaInf = False
        ce.Stile.SfoColore = Color.LightGray
        '-------------
        ce = New RelTabCella(ri)
        ' Column three depends only on ESG1_pali_si: sliding without piles, transverse pile
        ' resistance with piles. The data loop uses the same split to choose between the
        ' GeoScorrimento results and PaloResistenzaLaterale.
        If ESG1_pali_si = False Then
            If grande Then
                ce.Inserisci(lin_txt_(" scorrimento ", " sliding ", lc), tesCar12)
            Else
                ce.Inserisci(lin_txt_("scor.", "slid.", lc), tesCar12)
            End If
        Else
            If grande Then
                ce.Inserisci(lin_txt_(" resistenza ", " resistance ", lc), tesCar12)
            Else
                ce.Inserisci(lin_txt_("res.tras.", "tr.res.", lc), tesCar12)
            End If
        End If
        ce.StileCrea()
        ce.Stile.RigaInf = False
        ce.Stile.SfoColore = Color.LightGray
        '-------------
        If ESG1_pali_si = False AndAlso VINC1_Si = False Then
            ce = New RelTabCella(ri)
            If grande Then
                ce.Inserisci(lin_txt_(" ribaltamento ", " overturning ", lc), tesCar12)
            Else
                ce.Inserisci(lin_txt_("rib.", "overt.", lc), tesCar12)
            End If
            ce.StileCrea()
            ce.Stile.RigaInf = False
            ce.Stile.SfoColore = Color.LightGray
        End If
        '-------------
        ce = New RelTabCella(ri)
        If grande Then
            ce.Inserisci(lin_txt_(" stabilità ", " overall ", lc), tesCar12)
        Else
            ce.Inserisci(lin_txt_("st.gl.", " ov.st.", lc), tesCar12)
        End If
        ce.StileCrea()
        ce.Stile.RigaInf = False
        ce.Stile.SfoColore = Color.LightGray
        '-------------
        ce = New RelTabCella(ri)
        If grande Then
            ce.Inserisci(lin_txt_(" FS strutturale ", " structural SF ", lc), tesCar12)
        Else
            ce.Inserisci(lin_txt_("fustoM", "stemM", lc), tesCar12)
        End If
        ce.StileCrea()
        ce.Stile.RigaInf = False
        ce.Stile.SfoColore = Color.LightGray
        '-------------
        ce = New RelTabCella(ri)
        If grande Then
            ce.Inserisci(lin_txt_(" FS strutturale ", " structural SF ", lc), tesCar12)
        Else
            ce.Inserisci(lin_txt_("fustoT", "stemS", lc), tesCar12)
        End If
        ce.StileCrea()
        ce.Stile.RigaInf = False
        ce.Stile.SfoColore = Color.LightGray
        '-------------------
        If ESG1_tipo = Tipo_Muro.a_ca Then
            ce = New RelTabCella(ri)
            If grande Then
                ce.Inserisci(lin_txt_(" FS strutturale ", " structural SF ", lc), tesCar12)
            Else
                ce.Inserisci(lin_txt_("fustoT.cls", "stemConc.str.", lc), tesCar12)
            End If
            ce.StileCrea()
            ce.Stile.RigaInf = False
            ce.Stile.SfoColore = Color.LightGray
        End If
        '-------------------
        If ESG1_tipo = Tipo_Muro.a_ca Then
            ce = New RelTabCella(ri)
            If grande Then
                ce.Inserisci(lin_txt_(" FS strutturale ", " structural SF ", lc), tesCar12)
            Else
                ce.Inserisci(lin_txt_("fustoT.acc", "stemSteel.str.", lc), tesCar12)
            End If
            ce.StileCrea()
            ce.Stile.RigaInf = False
            ce.Stile.SfoColore = Color.LightGray
        End If
        '-------------------
        If ESG1_tipo = Tipo_Muro.a_ca AndAlso
            g_dp.ParGlo(0).ParBoolean(25) Then
            ' Stem crack column: only for a_ca walls with ParBoolean(25) set in the first global
            ' parameter set. The same index guards the second-row heading and the FustoFessure
            ' cell.
            ce = New RelTabCella(ri)
            If grande Then
                ce.Inserisci(lin_txt_(" FS strutturale ", " structural SF ", lc), tesCar12)
            Else
                ce.Inserisci(lin_txt_("fustoFess.", "stemCrack.", lc), tesCar12)
            End If
            ce.StileCrea()
            ce.Stile.RigaInf = False
            ce.Stile.SfoColore = Color.LightGray
        End If
        '-------------------
        If ESG1_tipo = Tipo_Muro.a_ca OrElse
            ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
            ' Footing bending, concrete-stress and steel-stress columns share the test 'a_ca or
            ' a_fusmur_fonca'. Footing cracking uses that test too, plus ParBoolean(26).
            ce = New RelTabCella(ri)
            If grande Then
                ce.Inserisci(lin_txt_(" FS strutturale ", " structural SF ", lc), tesCar12)
            Else
                ce.Inserisci(lin_txt_("fond.M", "foot.M", lc), tesCar12)
            End If
            ce.StileCrea()
            ce.Stile.RigaInf = False
            ce.Stile.SfoColore = Color.LightGray
        End If
        '-------------------
        If ESG1_tipo <> Tipo_Muro.a_muratura OrElse
            (ESG1_tipo = Tipo_Muro.a_muratura AndAlso
             g_dp.ParGlo(0).ParBoolean(10)) Then
            ' Footing shear is shown for every wall type except a_muratura, and for a_muratura
            ' only when ParBoolean(10) is set. Example: a masonry wall with ParBoolean(10) off, no
            ' piles, VINC1_Si off, no tieback and no key gets case, bearing, sliding, overturning,
            ' stability, stem bending and stem shear, which is seven columns.
            ce = New RelTabCella(ri)
            If grande Then
                ce.Inserisci(lin_txt_(" FS strutturale ", " structural SF ", lc), tesCar12)
            Else
                ce.Inserisci(lin_txt_("fond.T", "foot.S", lc), tesCar12)
            End If
            ce.StileCrea()
            ce.Stile.RigaInf = False
            ce.Stile.SfoColore = Color.LightGray
        End If
        '------------------------------------------------------------------------
        If ESG1_tipo = Tipo_Muro.a_ca OrElse
            ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
            ce = New RelTabCella(ri)
            If grande Then
                ce.Inserisci(lin_txt_(" FS strutturale ", " structural SF ", lc), tesCar12)
            Else
                ce.Inserisci(lin_txt_("fond.T.cls", "foot.Conc.str.", lc), tesCar12)
            End If
            ce.StileCrea()
            ce.Stile.RigaInf = False
            ce.Stile.SfoColore = Color.LightGray
        End If
        '-------------------
        '-------------------
        If ESG1_tipo = Tipo_Muro.a_ca OrElse
            ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
            ce = New RelTabCella(ri)
            If grande Then
                ce.Inserisci(lin_txt_(" FS strutturale ", " structural SF ", lc), tesCar12)
            Else
                ce.Inserisci(lin_txt_("fond.T.acc", "foot.Steel.str.", lc), tesCar12)
            End If
            ce.StileCrea()
            ce.Stile.RigaInf = False
            ce.Stile.SfoColore = Color.LightGray
        End If
        '-------------------
        If ESG1_tipo = Tipo_Muro.a_ca OrElse
            ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
            If g_dp.ParGlo(0).ParBoolean(26) = True Then
                ce = New RelTabCella(ri)
                If grande Then
                    ce.Inserisci(lin_txt_(" FS strutturale ", " structural SF ", lc), tesCar12)
                Else
                    ce.Inserisci(lin_txt_("fond.Fess.", "foot.Crack.", lc), tesCar12)
                End If
                ce.StileCrea()
                ce.Stile.RigaInf = False
                ce.Stile.SfoColore = Color.LightGray
            End If
        End If
        '-------------------
        If ESG1_tirt_si Then
            '-------------
            ce = New RelTabCella(ri)
            ' A tieback adds two columns, steel then anchorage. The data loop fills them from
            ' TiranteAcciaio and TiranteBulbo in the same order.
            If grande Then
                ce.Inserisci(lin_txt_(" tirante ", " tieback ", lc), tesCar12)
            Else
                ce.Inserisci(lin_txt_("tir.acc.", "tie.steel", lc), tesCar12)
            End If
            ce.StileCrea()
            ce.Stile.RigaInf = False
            ce.Stile.SfoColore = Color.LightGray
            '-------------
            ce = New RelTabCella(ri)
            If grande Then
                ce.Inserisci(lin_txt_(" tirante ", " tieback ", lc), tesCar12)
            Else
                ce.Inserisci(lin_txt_("tir.anc.", "tie.anc.", lc), tesCar12)
            End If
            ce.StileCrea()
            ce.Stile.RigaInf = False
            ce.Stile.SfoColore = Color.LightGray
        End If
        ' A key adds the last column of the row, filled from the Dente result.
        If ESG1_dent_si Then
            '-------------
            ce = New RelTabCella(ri)
            If grande Then
                ce.Inserisci(lin_txt_(" dente ", " key ", lc), tesCar12)
            Else
                ce.Inserisci(lin_txt_("dnt.", "key", lc), tesCar12)
            End If
            ce.StileCrea()
            ce.Stile.RigaInf = False
            ce.Stile.SfoColore = Color.LightGray
        End If
        '----- aggiunge elementi di testa ------------
        If grande Then
            ri = New RelTabRiga(tb)
            ce = New RelTabCella(ri)
            ce.Inserisci(lin_txt_(" carico ", " case ", lc), tesCar12)
            ce.StileCrea()
            ce.Stile.Allineamento = RelAllCella.VCentroHCentro
            ce.Stile.RigaInf = False
            ce.Stile.RigaSup = False
            ce.Stile.SfoColore = Color.LightGray
            '-------------------------------------------------
            ce = New RelTabCella(ri)
            If ESG1_pali_si = False OrElse (ESG1_pali_si = True AndAlso g_dp.ParGlo(0).ParIndiceStringa(3) = 1) Then
                ce.Inserisci(lin_txt_(" portante ", " capacity ", lc), tesCar12)
            Else
                ce.Inserisci(lin_txt_(" assiale ", " (axial) ", lc), tesCar12)
            End If
            ce.StileCrea()
            ce.Stile.Allineamento = RelAllCella.VCentroHCentro
            ce.Stile.RigaInf = False
            ce.Stile.RigaSup = False
            ce.Stile.SfoColore = Color.LightGray
            '-------------------------------------------------
            ce = New RelTabCella(ri)
            ' With no piles the sliding heading needs no second line. A ' . ' placeholder keeps
            ' the cell count equal to the first row. The overturning and key columns below use the
            ' same placeholder for the same reason.
            If ESG1_pali_si = False Then
                ce.Inserisci(lin_txt_(" . ", " . ", lc), tesCar12)
            Else
                ce.Inserisci(lin_txt_(" trasversale ", " (transversal) ", lc), tesCar12)
            End If
            ce.StileCrea()
            ce.Stile.Allineamento = RelAllCella.VCentroHCentro
            ce.Stile.RigaInf = False
            ce.Stile.RigaSup = False
            ce.Stile.SfoColore = Color.LightGray
            '-------------------------------------------------
            If ESG1_pali_si = False AndAlso VINC1_Si = False Then
                ce = New RelTabCella(ri)
                ce.Inserisci(lin_txt_(" . ", " . ", lc), tesCar12)
                ce.StileCrea()
                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                ce.Stile.RigaInf = False
                ce.Stile.RigaSup = False
                ce.Stile.SfoColore = Color.LightGray
            End If
            '-------------------------------------------------
            ce = New RelTabCella(ri)
            ' Second-row parts of the columns that exist for every wall: stability, stem bending
            ' and stem shear.
            ce.Inserisci(lin_txt_(" globale ", " stability ", lc), tesCar12)
            ce.StileCrea()
            ce.Stile.Allineamento = RelAllCella.VCentroHCentro
            ce.Stile.RigaInf = False
            ce.Stile.RigaSup = False
            ce.Stile.SfoColore = Color.LightGray
            '-------------------------------------------------
            '-------------------------------------------------
            ce = New RelTabCella(ri)
            ce.Inserisci(lin_txt_(" Fusto(presso-flessione) ", " Stem (bending in compression) ", lc), tesCar12)
            ce.StileCrea()
            ce.Stile.Allineamento = RelAllCella.VCentroHCentro
            ce.Stile.RigaInf = False
            ce.Stile.RigaSup = False
            ce.Stile.SfoColore = Color.LightGray
            '-------------------------------------------------
            '-------------------------------------------------'
            ce = New RelTabCella(ri)
            ce.Inserisci(lin_txt_(" Fusto(taglio)", " Stem (shear) ", lc), tesCar12)
            ce.StileCrea()
            ce.Stile.Allineamento = RelAllCella.VCentroHCentro
            ce.Stile.RigaInf = False
            ce.Stile.RigaSup = False
            ce.Stile.SfoColore = Color.LightGray
            '-------------------------------------------------
            If ESG1_tipo = Tipo_Muro.a_ca Then
                ce = New RelTabCella(ri)
                ce.Inserisci(lin_txt_(" Fusto(tensione cls)", " conc. stress limit ", lc), tesCar12)
                ce.StileCrea()
                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                ce.Stile.RigaInf = False
                ce.Stile.RigaSup = False
                ce.Stile.SfoColore = Color.LightGray
            End If
            '-------------------------------------------------
            If ESG1_tipo = Tipo_Muro.a_ca Then
                ce = New RelTabCella(ri)
                ce.Inserisci(lin_txt_(" Fusto(tensione acciaio)", " steel stress limit ", lc), tesCar12)
                ce.StileCrea()
                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                ce.Stile.RigaInf = False
                ce.Stile.RigaSup = False
                ce.Stile.SfoColore = Color.LightGray
            End If
            '-------------------------------------------------
            If ESG1_tipo = Tipo_Muro.a_ca AndAlso
                g_dp.ParGlo(0).ParBoolean(25) Then
                ce = New RelTabCella(ri)
                ce.Inserisci(lin_txt_(" Fusto(apertura fessure)", " crack opening ", lc), tesCar12)
                ce.StileCrea()
                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                ce.Stile.RigaInf = False
                ce.Stile.RigaSup = False
                ce.Stile.SfoColore = Color.LightGray
            End If
            '-------------------------------------------------
            If ESG1_tipo = Tipo_Muro.a_ca OrElse
                ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                ce = New RelTabCella(ri)
                ce.Inserisci(lin_txt_(" Fondazione(flessione) ", " Footing (bending) ", lc), tesCar12)
                ce.StileCrea()
                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                ce.Stile.RigaInf = False
                ce.Stile.RigaSup = False
                ce.Stile.SfoColore = Color.LightGray
            End If
            '-------------------------------------------------
            If ESG1_tipo <> Tipo_Muro.a_muratura OrElse
                (ESG1_tipo = Tipo_Muro.a_muratura AndAlso
                 g_dp.ParGlo(0).ParBoolean(10)) Then
                ce = New RelTabCella(ri)
                ce.Inserisci(lin_txt_(" Fondazione(taglio) ", " Footing (shear) ", lc), tesCar12)
                ce.StileCrea()
                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                ce.Stile.RigaInf = False
                ce.Stile.RigaSup = False
                ce.Stile.SfoColore = Color.LightGray
            End If
            '-------------------------------------------------
            If ESG1_tipo = Tipo_Muro.a_ca OrElse
                ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                ce = New RelTabCella(ri)
                ce.Inserisci(lin_txt_(" Fondazione(tensione cls)", " conc. stress limit ", lc), tesCar12)
                ce.StileCrea()
                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                ce.Stile.RigaInf = False
                ce.Stile.RigaSup = False
                ce.Stile.SfoColore = Color.LightGray
            End If
            '-------------------------------------------------
            If ESG1_tipo = Tipo_Muro.a_ca OrElse
                ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                ce = New RelTabCella(ri)
                ce.Inserisci(lin_txt_(" Fondazione(tensione acciaio)", " steel stress limit ", lc), tesCar12)
                ce.StileCrea()
                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                ce.Stile.RigaInf = False
                ce.Stile.RigaSup = False
                ce.Stile.SfoColore = Color.LightGray
            End If
            '-------------------------------------------------
            If ESG1_tipo = Tipo_Muro.a_ca OrElse
                ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                If g_dp.ParGlo(0).ParBoolean(26) = True Then
                    ce = New RelTabCella(ri)
                    ce.Inserisci(lin_txt_(" Fondazione(apertura fessure)", " crack opening ", lc), tesCar12)
                    ce.StileCrea()
                    ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                    ce.Stile.RigaInf = False
                    ce.Stile.RigaSup = False
                    ce.Stile.SfoColore = Color.LightGray
                End If
            End If
            '-------------------------------------------------
            If ESG1_tirt_si Then
                ' Tieback headings here are ordered steel then anchor, matching the first row and
                ' the data cells.
                ce = New RelTabCella(ri)
                ce.Inserisci(lin_txt_(" (acciaio) ", " (steel) ", lc), tesCar12)
                ce.StileCrea()
                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                ce.Stile.RigaInf = False
                ce.Stile.RigaSup = False
                ce.Stile.SfoColore = Color.LightGray
                '-------------
                ce = New RelTabCella(ri)
                ce.Inserisci(lin_txt_(" (ancoraggio) ", " (anchor) ", lc), tesCar12)
                ce.StileCrea()
                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                ce.Stile.RigaInf = False
                ce.Stile.RigaSup = False
                ce.Stile.SfoColore = Color.LightGray
            End If
            ' The key column needs only a placeholder in the second row.
            If ESG1_dent_si Then
                ce = New RelTabCella(ri)
                ce.Inserisci(lin_txt_(" . ", " . ", lc), tesCar12)
                ce.StileCrea()
                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                ce.Stile.RigaInf = False
                ce.Stile.RigaSup = False
                ce.Stile.SfoColore = Color.LightGray
            End If
        End If
        ' vetVerif collects the 1-based number of every load case that fails at least one check. A
        ' case is added once per failed check, so the same number can appear several times. sic
        ' and sicCls receive the safety factors from the RisultatiPerCaso calls and are reused by
        ' all cells, so each cell reads them right after its own call.
        Dim vetVerif As New SdaVetInteri
        Dim verifGeo As RisultatoVerificaMuro
        Dim verifStr As RisultatoVerificaMuro
        Dim verifTot As RisultatoVerificaMuro
        Dim sic As Double
        Dim sicCls As Double
        Dim cor As Double
        '----------------------------------------------- calcola
        '-------------------------------------------------
        For t = 0 To CAS1_num - 1
            ri = New RelTabRiga(tb)
            '------
            ce = New RelTabCella(ri)
            ce.StileCrea()
            ce.Stile.Allineamento = RelAllCella.VCentroHCentro
            ' The first cell holds the case number and name, so t = 2 with name 'SLU' gives '3 -
            ' SLU'. A second line holds the case type in brackets, passed through lin_txt_ with
            ' lc.
            ce.Inserisci((t + 1).ToString & " - " & CAS1_nome(t), tesCar08)
            ce.Inserisci("(" & lin_txt_(CAS1_tipo(t), lc) & ")", tesCar08)
            '------
            ce = New RelTabCella(ri)
            ce.StileCrea()
            ce.Stile.Allineamento = RelAllCella.VCentroHCentro
            ' Bearing-capacity column. Drained and undrained results are fetched, and one factor
            ' is shown: the smaller if both results exist, the only one if one exists, and 1 if
            ' neither does. Example: drained 2.40 and undrained 1.85 show 1.85. The colour and
            ' whether the case counts as failed come from CombinaTipoRisultati applied to both
            ' results, not from the factor alone.
            If ESG1_pali_si = False OrElse (ESG1_pali_si = True AndAlso g_dp.ParGlo(0).ParIndiceStringa(3) = 1) Then
                verifGeo = RisultatiPerCaso(GeoCapacitaPortanteDrenata, t, , sic, cor)
                verifStr = RisultatiPerCaso(GeoCapacitaPortanteNonDrenata, t, , sicCls, cor)
                If verifGeo <> RisultatoVerificaMuro.Nessuno Then
                    If verifStr <> RisultatoVerificaMuro.Nessuno Then
                        sic = Math.Min(sic, sicCls)
                    End If
                ElseIf verifStr <> RisultatoVerificaMuro.Nessuno Then
                    sic = sicCls
                Else
                    sic = 1
                End If
                verifTot = CombinaTipoRisultati(verifGeo, verifStr)
                ' Superata gives a green value. NonSuperata gives a red value and puts the case
                ' number in vetVerif. Any other result, such as Nessuno, prints a neutral '- - -'.
                ' Math.Round uses banker's rounding to two places, so 1.125 prints as 1.12.
                ' ToString follows the current culture's decimal separator.
                Select Case verifTot
                    Case RisultatoVerificaMuro.Superata
                        ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVett)
                    Case RisultatoVerificaMuro.NonSuperata
                        ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVetr)
                        vetVerif.Aggiungi(t + 1)
                    Case Else
                        ce.Inserisci("- - -", tesCar08)
                End Select
            Else
                ' Pile branch of the same column: compression and tension resistance are merged by
                ' the same minimum rule and combined by CombinaTipoRisultati, matching the 'axial
                ' resistance' heading.
                verifGeo = RisultatiPerCaso(PaloResistenzaCompressione, t, , sic, cor)
                verifStr = RisultatiPerCaso(PaloResistenzaTrazione, t, , sicCls, cor)
                If verifGeo <> RisultatoVerificaMuro.Nessuno Then
                    If verifStr <> RisultatoVerificaMuro.Nessuno Then
                        sic = Math.Min(sic, sicCls)
                    End If
                ElseIf verifStr <> RisultatoVerificaMuro.Nessuno Then
                    sic = sicCls
                Else
                    sic = 1
                End If
                verifTot = CombinaTipoRisultati(verifGeo, verifStr)
                Select Case verifTot
                    Case RisultatoVerificaMuro.Superata
                        ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVett)
                    Case RisultatoVerificaMuro.NonSuperata
                        ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVetr)
                        vetVerif.Aggiungi(t + 1)
                    Case Else
                        ce.Inserisci("- - -", tesCar08)
                End Select
            End If
            '------
            If ESG1_pali_si = False Then
                ce = New RelTabCella(ri)
                ce.StileCrea()
                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                If FEM_temp_fndbloc = True Then
                    ce.Inserisci(lin_txt_("fondazione", "footing", lc), tesCar08)
                    ce.ACapo()
                    ce.Inserisci(lin_txt_("bloccata", "constrained", lc), tesCar08)
                    verifTot = RisultatoVerificaMuro.Nessuno
                Else
                    ' Drained and undrained sliding are merged exactly like bearing capacity: the
                    ' minimum when both exist, the single available value, or 1 when neither
                    ' exists.
                    verifGeo = RisultatiPerCaso(GeoScorrimentoDrenato, t, , sic, cor)
                    verifStr = RisultatiPerCaso(GeoScorrimentoNonDrenato, t, , sicCls, cor)
                    If verifGeo <> RisultatoVerificaMuro.Nessuno Then
                        If verifStr <> RisultatoVerificaMuro.Nessuno Then
                            sic = Math.Min(sic, sicCls)
                        End If
                    ElseIf verifStr <> RisultatoVerificaMuro.Nessuno Then
                        sic = sicCls
                    Else
                        sic = 1
                    End If
                    verifTot = CombinaTipoRisultati(verifGeo, verifStr)
                    Select Case verifTot
                        Case RisultatoVerificaMuro.Superata
                            ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVett)
                        Case RisultatoVerificaMuro.NonSuperata
                            ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVetr)
                            vetVerif.Aggiungi(t + 1)
                        Case Else
                            ce.Inserisci("- - -", tesCar08)
                    End Select
                End If
            Else     'e' palo
                ' Pile branch of column three. The constrained-footing text and the skip of
                ' vetVerif apply here too.
                ce = New RelTabCella(ri)
                ce.StileCrea()
                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                If FEM_temp_fndbloc = True Then
                    ce.Inserisci(lin_txt_("fondazione", "footing", lc), tesCar08)
                    ce.ACapo()
                    ce.Inserisci(lin_txt_("bloccata", "constrained", lc), tesCar08)
                    verifTot = RisultatoVerificaMuro.Nessuno
                Else
                    ' Lateral pile resistance is a single result, so its factor is shown directly
                    ' without merging.
                    verifTot = RisultatiPerCaso(PaloResistenzaLaterale, t, , sic, cor)
                    Select Case verifTot
                        Case RisultatoVerificaMuro.Superata
                            ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVett)
                        Case RisultatoVerificaMuro.NonSuperata
                            ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVetr)
                            vetVerif.Aggiungi(t + 1)
                        Case Else
                            ce.Inserisci("- - -", tesCar08)
                    End Select
                End If
            End If
            '------
            If ESG1_pali_si = False AndAlso VINC1_Si = False Then
                verifGeo = RisultatiPerCaso(GeoRibaltamento, t, , sic, cor)
                ce = New RelTabCella(ri)
                ce.StileCrea()
                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                Select Case verifGeo
                    Case RisultatoVerificaMuro.Superata
                        Dim SMax As Double = 0
                        Dim SNod As Double
                        ' SMax is the largest resultant of horizontal and vertical displacement
                        ' over nodes 1 to f2d.fem_nnod. RIS_def_Ori and RIS_def_Ver are indexed by
                        ' node then case, so case t reads column t. Example: components 3 and 4
                        ' give 5; if that is the largest, the text is '(s.max.=5.0[cm])' with N1
                        ' formatting. SMax starts at 0, so with no nodes the text shows 0.0.
                        For t1 = 1 To f2d.fem_nnod
                            SNod = Math.Sqrt(RIS_def_Ori(t1, t) * RIS_def_Ori(t1, t) _
                                             + RIS_def_Ver(t1, t) * RIS_def_Ver(t1, t))
                            SMax = Math.Max(SMax, SNod)
                        Next
                        ce.Inserisci(lin_txt_(" Stabile", " Stable", lc), stileTesVett)
                        ce.ACapo()
                        ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVett)
                        ce.ACapo()
                        ce.Inserisci(String.Format("(s.max.={0:N1}[cm])", SMax), stileTesVett)
                    Case RisultatoVerificaMuro.NonSuperata
                        ' A failed overturning check shows 'Unstable' and the factor in red,
                        ' without the displacement line.
                        ce.Inserisci(lin_txt_(" Instabile ", " Unstable", lc), stileTesVetr)
                        ce.ACapo()
                        ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVetr)
                        vetVerif.Aggiungi(t + 1)
                    Case Else
                        ce.Inserisci("- - -", tesCar08)
                End Select
            End If
            '------
            ce = New RelTabCella(ri)
            ce.StileCrea()
            ce.Stile.Allineamento = RelAllCella.VCentroHCentro
            ' Global stability has no guard and reads a single result. Unlike the structural cells
            ' that follow, it does not cap large factors.
            verifGeo = RisultatiPerCaso(GeoStabilitaGlobale, t, , sic, cor)
            Select Case verifGeo
                Case RisultatoVerificaMuro.Superata
                    ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVett)
                Case RisultatoVerificaMuro.NonSuperata
                    ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVetr)
                    vetVerif.Aggiungi(t + 1)
                Case Else
                    ce.Inserisci("- - -", tesCar08)
            End Select
            '------
            ce = New RelTabCella(ri)
            ce.StileCrea()
            ce.Stile.Allineamento = RelAllCella.VCentroHCentro
            ' From here the structural cells cap the displayed factor. A passing factor above 100
            ' shows '> 100' and a failing factor below -100 shows '< -100'. Examples: 153.7
            ' passing prints '> 100', 0.82 failing prints 0.82 in red, -250 failing prints '<
            ' -100'. The cap changes only the text; a failure still adds the case to vetVerif.
            ' These cells print '- - -' in the green style.
            verifStr = RisultatiPerCaso(FustoPressoFlessione, t, , sic, cor)
            Select Case verifStr
                Case RisultatoVerificaMuro.Superata
                    If sic > 100 Then
                        ce.Inserisci("> 100", stileTesVett)
                    Else
                        ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVett)
                    End If
                Case RisultatoVerificaMuro.NonSuperata
                    If sic < -100 Then
                        ce.Inserisci("< -100", stileTesVetr)
                    Else
                        ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVetr)
                    End If
                    vetVerif.Aggiungi(t + 1)
                Case Else
                    ce.Inserisci("- - -", stileTesVett)
            End Select
            '------
            ce = New RelTabCella(ri)
            ce.StileCrea()
            ce.Stile.Allineamento = RelAllCella.VCentroHCentro
            ' Stem shear uses the same capped pattern as stem bending and is present for every
            ' wall, matching its unguarded header.
            verifStr = RisultatiPerCaso(FustoTaglio, t, , sic, cor)
            Select Case verifStr
                Case RisultatoVerificaMuro.Superata
                    If sic > 100 Then
                        ce.Inserisci("> 100", stileTesVett)
                    Else
                        ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVett)
                    End If
                Case RisultatoVerificaMuro.NonSuperata
                    If sic < -100 Then
                        ce.Inserisci("< -100", stileTesVetr)
                    Else
                        ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVetr)
                    End If
                    vetVerif.Aggiungi(t + 1)
                Case Else
                    ce.Inserisci("- - -", stileTesVett)
            End Select
            ' Stem concrete stress, for a_ca walls only, as in both header rows.
            If ESG1_tipo = Tipo_Muro.a_ca Then
                ce = New RelTabCella(ri)
                ce.StileCrea()
                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                verifTot = RisultatiPerCaso(FustoTensioneLimCls, t, , sic, cor)
                Select Case verifTot
                    Case RisultatoVerificaMuro.Superata
                        If sic > 100 Then
                            ce.Inserisci("> 100", stileTesVett)
                        Else
                            ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVett)
                        End If
                    Case RisultatoVerificaMuro.NonSuperata
                        If sic < -100 Then
                            ce.Inserisci("< -100", stileTesVetr)
                        Else
                            ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVetr)
                        End If
                        vetVerif.Aggiungi(t + 1)
                    Case Else
                        ce.Inserisci("- - -", stileTesVett)
                End Select
            End If
            '------
            If ESG1_tipo = Tipo_Muro.a_ca Then
                ' Stem steel stress, same guard, placed after concrete stress to match the header
                ' order.
                ce = New RelTabCella(ri)
                ce.StileCrea()
                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                verifTot = RisultatiPerCaso(FustoTensioneLimAcciaio, t, , sic, cor)
                Select Case verifTot
                    Case RisultatoVerificaMuro.Superata
                        If sic > 100 Then
                            ce.Inserisci("> 100", stileTesVett)
                        Else
                            ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVett)
                        End If
                    Case RisultatoVerificaMuro.NonSuperata
                        If sic < -100 Then
                            ce.Inserisci("< -100", stileTesVetr)
                        Else
                            ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVetr)
                        End If
                        vetVerif.Aggiungi(t + 1)
                    Case Else
                        ce.Inserisci("- - -", stileTesVett)
                End Select
            End If
            '------
            If ESG1_tipo = Tipo_Muro.a_ca AndAlso
                g_dp.ParGlo(0).ParBoolean(25) Then
                ' Stem crack cell, guarded by ParBoolean(25) as in both header rows.
                ce = New RelTabCella(ri)
                ce.StileCrea()
                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                verifGeo = RisultatiPerCaso(FustoFessure, t, , sic, cor)
                Select Case verifGeo
                    Case RisultatoVerificaMuro.Superata
                        If sic > 100 Then
                            ce.Inserisci("> 100", stileTesVett)
                        Else
                            ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVett)
                        End If
                    Case RisultatoVerificaMuro.NonSuperata
                        If sic < -100 Then
                            ce.Inserisci("< -100", stileTesVetr)
                        Else
                            ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVetr)
                        End If
                        vetVerif.Aggiungi(t + 1)
                    Case Else
                        ce.Inserisci("- - -", stileTesVett)
                End Select
            End If
            '------
            If ESG1_tipo = Tipo_Muro.a_ca OrElse
                ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                ' Footing bending, for a_ca or a_fusmur_fonca, starts the footing group. The
                ' footing cells must stay in the header order: bending, shear, concrete stress,
                ' steel stress, cracking.
                ce = New RelTabCella(ri)
                ce.StileCrea()
                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                verifStr = RisultatiPerCaso(FondPressoFlessione, t, , sic, cor)
                Select Case verifStr
                    Case RisultatoVerificaMuro.Superata
                        If sic > 100 Then
                            ce.Inserisci("> 100", stileTesVett)
                        Else
                            ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVett)
                        End If
                    Case RisultatoVerificaMuro.NonSuperata
                        If sic < -100 Then
                            ce.Inserisci("< -100", stileTesVetr)
                        Else
                            ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVetr)
                        End If
                        vetVerif.Aggiungi(t + 1)
                    Case Else
                        ce.Inserisci("- - -", stileTesVett)
                End Select
            End If
            '------
            If ESG1_tipo <> Tipo_Muro.a_muratura OrElse
                (ESG1_tipo = Tipo_Muro.a_muratura AndAlso
                 g_dp.ParGlo(0).ParBoolean(10)) Then
                ' Footing shear uses the masonry exception: any wall that is not a_muratura, or
                ' a_muratura with ParBoolean(10) set.
                ce = New RelTabCella(ri)
                ce.StileCrea()
                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                verifStr = RisultatiPerCaso(FondTaglio, t, , sic, cor)
                Select Case verifStr
                    Case RisultatoVerificaMuro.Superata
                        If sic > 100 Then
                            ce.Inserisci("> 100", stileTesVett)
                        Else
                            ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVett)
                        End If
                    Case RisultatoVerificaMuro.NonSuperata
                        If sic < -100 Then
                            ce.Inserisci("< -100", stileTesVetr)
                        Else
                            ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVetr)
                        End If
                        vetVerif.Aggiungi(t + 1)
                    Case Else
                        ce.Inserisci("- - -", stileTesVett)
                End Select
            End If
            '------
            If ESG1_tipo = Tipo_Muro.a_ca OrElse
                ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                ' Footing concrete stress, with the same guard as its header column.
                ce = New RelTabCella(ri)
                ce.StileCrea()
                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                verifTot = RisultatiPerCaso(FondTensioneLimCls, t, , sic, cor)
                Select Case verifTot
                    Case RisultatoVerificaMuro.Superata
                        If sic > 100 Then
                            ce.Inserisci("> 100", stileTesVett)
                        Else
                            ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVett)
                        End If
                    Case RisultatoVerificaMuro.NonSuperata
                        If sic < -100 Then
                            ce.Inserisci("< -100", stileTesVetr)
                        Else
                            ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVetr)
                        End If
                        vetVerif.Aggiungi(t + 1)
                    Case Else
                        ce.Inserisci("- - -", stileTesVett)
                End Select
            End If
            '------
            If ESG1_tipo = Tipo_Muro.a_ca OrElse
                ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                ' Footing steel stress, with the same guard as its header column.
                ce = New RelTabCella(ri)
                ce.StileCrea()
                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                verifTot = RisultatiPerCaso(FondTensioneLimAcciaio, t, , sic, cor)
                Select Case verifTot
                    Case RisultatoVerificaMuro.Superata
                        If sic > 100 Then
                            ce.Inserisci("> 100", stileTesVett)
                        Else
                            ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVett)
                        End If
                    Case RisultatoVerificaMuro.NonSuperata
                        If sic < -100 Then
                            ce.Inserisci("< -100", stileTesVetr)
                        Else
                            ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVetr)
                        End If
                        vetVerif.Aggiungi(t + 1)
                    Case Else
                        ce.Inserisci("- - -", stileTesVett)
                End Select
            End If
            '------
            If ESG1_tipo = Tipo_Muro.a_ca OrElse
                ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                ' Footing cracking needs both the wall-type test and ParBoolean(26).
                If g_dp.ParGlo(0).ParBoolean(26) = True Then
                    ce = New RelTabCella(ri)
                    ce.StileCrea()
                    ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                    verifGeo = RisultatiPerCaso(FondFessure, t, , sic, cor)
                    Select Case verifGeo
                        Case RisultatoVerificaMuro.Superata
                            If sic > 100 Then
                                ce.Inserisci("> 100", stileTesVett)
                            Else
                                ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVett)
                            End If
                        Case RisultatoVerificaMuro.NonSuperata
                            If sic < -100 Then
                                ce.Inserisci("< -100", stileTesVetr)
                            Else
                                ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVetr)
                            End If
                            vetVerif.Aggiungi(t + 1)
                        Case Else
                            ce.Inserisci("- - -", stileTesVett)
                    End Select
                End If
            End If
            '------
            If ESG1_tirt_si Then
                ' Tieback steel and anchorage cells, not capped at 100. The anchorage factor is
                ' requested into sicCls and printed from sicCls. Printing sic there would repeat
                ' the steel value.
                ce = New RelTabCella(ri)
                ce.StileCrea()
                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                verifGeo = RisultatiPerCaso(TiranteAcciaio, t, , sic, cor)
                Select Case verifGeo
                    Case RisultatoVerificaMuro.Superata
                        ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVett)
                    Case RisultatoVerificaMuro.NonSuperata
                        ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVetr)
                        vetVerif.Aggiungi(t + 1)
                    Case Else
                        ce.Inserisci("- - -", stileTesVett)
                End Select
                '------
                ce = New RelTabCella(ri)
                ce.StileCrea()
                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                verifStr = RisultatiPerCaso(TiranteBulbo, t, , sicCls, cor)
                Select Case verifStr
                    Case RisultatoVerificaMuro.Superata
                        ce.Inserisci(Math.Round(sicCls, 2).ToString, stileTesVett)
                    Case RisultatoVerificaMuro.NonSuperata
                        ce.Inserisci(Math.Round(sicCls, 2).ToString, stileTesVetr)
                        vetVerif.Aggiungi(t + 1)
                    Case Else
                        ce.Inserisci("- - -", stileTesVett)
                End Select
            End If
            '------
            If ESG1_dent_si Then
                ' Key cell, the last cell of the row and uncapped. A row ends here whatever
                ' columns came before.
                ce = New RelTabCella(ri)
                ce.StileCrea()
                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                verifTot = RisultatiPerCaso(Dente, t, , sic, cor)
                Select Case verifTot
                    Case RisultatoVerificaMuro.Superata
                        ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVett)
                    Case RisultatoVerificaMuro.NonSuperata
                        ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVetr)
                        vetVerif.Aggiungi(t + 1)
                    Case Else
                        ce.Inserisci("- - -", stileTesVett)
                End Select
                '------
            End If
        Next
        '-----
        If ESG1_tipo = Tipo_Muro.a_ca AndAlso
            fe_armT_si Then
            ' Panel section, only for a_ca walls with fe_armT_si. It adds a heading paragraph and
            ' a separate table whose columns are flange bending, flange shear, concrete stress,
            ' steel stress and, with ParBoolean(27), cracking. The section uses the 10-point base
            ' style instead of 12. tb is reassigned, so no more rows go into the main table after
            ' this point.
            pa = New RelEParagrafo(rl)
            pa.Inserisci(lin_txt_("--- verifiche pannello: ---", "--- panel verifications: ---", lc), tesCar10)
            '------
            tb = New RelETabella(rl)
            ri = New RelTabRiga(tb)
            ce = New RelTabCella(ri)
            If grande Then
                ce.Inserisci(lin_txt_(" caso di ", " load ", lc), tesCar10)
            Else
                ce.Inserisci(lin_txt_("c.carico", "l.case", lc), tesCar10)
            End If
            ce.StileCrea()
            ce.Stile.RigaInf = False
            ce.Stile.SfoColore = Color.LightGray
            '-------------
            ce = New RelTabCella(ri)
            If grande Then
                ce.Inserisci(lin_txt_(" FS strutturale ", " structural SF ", lc), tesCar10)
            Else
                ce.Inserisci(lin_txt_("aliM", "flangeM", lc), tesCar10)
            End If
            ce.StileCrea()
            ce.Stile.RigaInf = False
            ce.Stile.SfoColore = Color.LightGray
            '-------------
            ce = New RelTabCella(ri)
            If grande Then
                ce.Inserisci(lin_txt_(" FS strutturale ", " structural SF ", lc), tesCar10)
            Else
                ce.Inserisci(lin_txt_("aliT", "flangeT", lc), tesCar10)
            End If
            ce.StileCrea()
            ce.Stile.RigaInf = False
            ce.Stile.SfoColore = Color.LightGray
            '-------------
            ce = New RelTabCella(ri)
            If grande Then
                ce.Inserisci(lin_txt_(" FS strutturale ", " structural SF ", lc), tesCar10)
            Else
                ce.Inserisci(lin_txt_("T.cls", "conc.str.", lc), tesCar10)
            End If
            ce.StileCrea()
            ce.Stile.RigaInf = False
            ce.Stile.SfoColore = Color.LightGray
            '-------------
            ce = New RelTabCella(ri)
            If grande Then
                ce.Inserisci(lin_txt_(" FS strutturale ", " structural SF ", lc), tesCar10)
            Else
                ce.Inserisci(lin_txt_("T.acc", "steel.str.", lc), tesCar10)
            End If
            ce.StileCrea()
            ce.Stile.RigaInf = False
            ce.Stile.SfoColore = Color.LightGray
            '-------------
            If g_dp.ParGlo(0).ParBoolean(27) Then
                ce = New RelTabCella(ri)
                If grande Then
                    ce.Inserisci(lin_txt_(" FS strutturale ", " structural SF ", lc), tesCar10)
                Else
                    ce.Inserisci(lin_txt_("Fess.", "Crack.", lc), tesCar10)
                End If
                ce.StileCrea()
                ce.Stile.RigaInf = False
                ce.Stile.SfoColore = Color.LightGray
            End If
            '-----
            'carichi
            If grande Then
                ' Second header row of the panel table. Its five possible cells mirror the first
                ' row, including the ParBoolean(27) test on the crack column.
                ri = New RelTabRiga(tb)
                ce = New RelTabCella(ri)
                ce.Inserisci(lin_txt_(" carico ", " case ", lc), tesCar10)
                ce.StileCrea()
                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                ce.Stile.RigaInf = False
                ce.Stile.RigaSup = False
                ce.Stile.SfoColore = Color.LightGray
                '-------------
                ce = New RelTabCella(ri)
                ce.Inserisci(lin_txt_(" Ali(flessione) ", " Flange (bending) ", lc), tesCar10)
                ce.StileCrea()
                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                ce.Stile.RigaInf = False
                ce.Stile.RigaSup = False
                ce.Stile.SfoColore = Color.LightGray
                '-------------
                ce = New RelTabCella(ri)
                ce.Inserisci(lin_txt_(" Ali(taglio)", " Flange (shear) ", lc), tesCar10)
                ce.StileCrea()
                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                ce.Stile.RigaInf = False
                ce.Stile.RigaSup = False
                ce.Stile.SfoColore = Color.LightGray
                '-------------
                ce = New RelTabCella(ri)
                ce.Inserisci(lin_txt_(" Tensione(cls)", " conc. stress limit ", lc), tesCar10)
                ce.StileCrea()
                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                ce.Stile.RigaInf = False
                ce.Stile.RigaSup = False
                ce.Stile.SfoColore = Color.LightGray
                '-------------
                ce = New RelTabCella(ri)
                ce.Inserisci(lin_txt_(" Tensione(acciaio)", " steel stress limit ", lc), tesCar10)
                ce.StileCrea()
                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                ce.Stile.RigaInf = False
                ce.Stile.RigaSup = False
                ce.Stile.SfoColore = Color.LightGray
                '-------------
                If g_dp.ParGlo(0).ParBoolean(27) Then
                    ce = New RelTabCella(ri)
                    ce.Inserisci(lin_txt_(" apertura Fessure", " crack opening ", lc), tesCar10)
                    ce.StileCrea()
                    ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                    ce.Stile.RigaInf = False
                    ce.Stile.RigaSup = False
                    ce.Stile.SfoColore = Color.LightGray
                End If
            End If
            '------------
            For t = 0 To CAS1_num - 1
                ' A row is added only for cases with something to report. Under Option Strict Off
                ' each enum result converts to Boolean, True when nonzero, so the OrElse chain
                ' picks cases where at least one of the five panel results is nonzero. Rows keep
                ' their case numbers, so skipped cases leave gaps such as 1, 3, 4.
                If RisultatiPerCaso(AliCAPPressoFlessione, t) OrElse
                    RisultatiPerCaso(AliCAPTaglio, t) OrElse
                    RisultatiPerCaso(AliCAPTensioneLimCls, t) OrElse
                    RisultatiPerCaso(AliCAPTensioneLimAcciaio, t) OrElse
                    RisultatiPerCaso(AliCAPFessure, t) Then
                    ri = New RelTabRiga(tb)
                    '------
                    ce = New RelTabCella(ri)
                    ce.StileCrea()
                    ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                    ce.Inserisci((t + 1).ToString & " - " & CAS1_nome(t), tesCar08)
                    ' Here the case type is printed with ToString directly, without lin_txt_ as
                    ' used in the main table.
                    ce.Inserisci("(" & CAS1_tipo(t).ToString & ")", tesCar08)
                    '------
                    ce = New RelTabCella(ri)
                    ce.StileCrea()
                    ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                    ' Panel cells follow the capped pattern: '> 100' or '< -100' at the extremes,
                    ' green or red otherwise. Each NonSuperata adds t + 1 to vetVerif, so panel
                    ' failures count in the final verdict like the main-table checks.
                    verifStr = RisultatiPerCaso(AliCAPPressoFlessione, t, , sic, cor)
                    Select Case verifStr
                        Case RisultatoVerificaMuro.Superata
                            If sic > 100 Then
                                ce.Inserisci("> 100", stileTesVett)
                            Else
                                ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVett)
                            End If
                        Case RisultatoVerificaMuro.NonSuperata
                            If sic < -100 Then
                                ce.Inserisci("< -100", stileTesVetr)
                            Else
                                ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVetr)
                            End If
                            vetVerif.Aggiungi(t + 1)
                        Case Else
                            ce.Inserisci("- - -", stileTesVett)
                    End Select
                    '------
                    ce = New RelTabCella(ri)
                    ce.StileCrea()
                    ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                    ' Flange shear, the second panel column, read right after its own call so sic
                    ' is not left over from the bending cell.
                    verifTot = RisultatiPerCaso(AliCAPTaglio, t, , sic, cor)
                    Select Case verifTot
                        Case RisultatoVerificaMuro.Superata
                            If sic > 100 Then
                                ce.Inserisci("> 100", stileTesVett)
                            Else
                                ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVett)
                            End If
                        Case RisultatoVerificaMuro.NonSuperata
                            If sic < -100 Then
                                ce.Inserisci("< -100", stileTesVetr)
                            Else
                                ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVetr)
                            End If
                            vetVerif.Aggiungi(t + 1)
                        Case Else
                            ce.Inserisci("- - -", stileTesVett)
                    End Select
                    '------
                    ce = New RelTabCella(ri)
                    ce.StileCrea()
                    ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                    ' Concrete and steel stress cells follow, in the same order as the panel
                    ' headers.
                    verifStr = RisultatiPerCaso(AliCAPTensioneLimCls, t, , sic, cor)
                    Select Case verifStr
                        Case RisultatoVerificaMuro.Superata
                            If sic > 100 Then
                                ce.Inserisci("> 100", stileTesVett)
                            Else
                                ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVett)
                            End If
                        Case RisultatoVerificaMuro.NonSuperata
                            If sic < -100 Then
                                ce.Inserisci("< -100", stileTesVetr)
                            Else
                                ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVetr)
                            End If
                            vetVerif.Aggiungi(t + 1)
                        Case Else
                            ce.Inserisci("- - -", stileTesVett)
                    End Select

                    '------
                    ce = New RelTabCella(ri)
                    ce.StileCrea()
                    ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                    verifStr = RisultatiPerCaso(AliCAPTensioneLimAcciaio, t, , sic, cor)
                    Select Case verifStr
                        Case RisultatoVerificaMuro.Superata
                            If sic > 100 Then
                                ce.Inserisci("> 100", stileTesVett)
                            Else
                                ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVett)
                            End If
                        Case RisultatoVerificaMuro.NonSuperata
                            If sic < -100 Then
                                ce.Inserisci("< -100", stileTesVetr)
                            Else
                                ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVetr)
                            End If
                            vetVerif.Aggiungi(t + 1)
                        Case Else
                            ce.Inserisci("- - -", stileTesVett)
                    End Select
                    '-----
                    If g_dp.ParGlo(0).ParBoolean(27) Then
                        ce = New RelTabCella(ri)
                        ce.StileCrea()
                        ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                        verifGeo = RisultatiPerCaso(AliCAPFessure, t, , sic, cor)
                        Select Case verifGeo
                            Case RisultatoVerificaMuro.Superata
                                If sic > 100 Then
                                    ce.Inserisci("> 100", stileTesVett)
                                Else
                                    ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVett)
                                End If
                            Case RisultatoVerificaMuro.NonSuperata
                                If sic < -100 Then
                                    ce.Inserisci("< -100", stileTesVetr)
                                Else
                                    ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVetr)
                                End If
                                vetVerif.Aggiungi(t + 1)
                            Case Else
                                ce.Inserisci("- - -", stileTesVett)
                        End Select
                        '------
                    End If
                End If
            Next
        End If
        '-----------------------------------------------
        If ESG1_tipo = Tipo_Muro.a_ca AndAlso
            fe_armF_anccos_si Then
            ' Anchor-reinforcement section, only for a_ca walls with fe_armF_anccos_si. The
            ' tension columns depend on arm_a_si plus the alfa and beta flags. Both set gives two
            ' tension columns; exactly one set gives a single column; neither set gives none.
            ' arm_b_si adds two shear columns, stirrups then bars.
            pa = New RelEParagrafo(rl)
            pa.Inserisci(lin_txt_("--- verifiche armatura fissaggio: ---", "--- anchor reinforcements verifications: ---", lc), tesCar10)
            '------
            tb = New RelETabella(rl)
            ri = New RelTabRiga(tb)
            ce = New RelTabCella(ri)
            If grande Then
                ce.Inserisci(lin_txt_(" caso di ", " load ", lc), tesCar10)
            Else
                ce.Inserisci(lin_txt_("c.carico", "l.case", lc), tesCar10)
            End If
            ce.StileCrea()
            ce.Stile.RigaInf = False
            ce.Stile.SfoColore = Color.LightGray
            '-------------
            If fe_armF_anccos_arm_a_si Then
                ' Example: arm_a_si on, alfa on, beta off and arm_b_si on give four columns: case,
                ' tension, shear (stirrup) and shear (rebar). The same nesting is repeated in the
                ' second header row and in the data loop.
                If fe_armF_anccos_arm_a_alfa_si OrElse
                    fe_armF_anccos_arm_a_beta_si Then
                    If fe_armF_anccos_arm_a_alfa_si AndAlso
                        fe_armF_anccos_arm_a_beta_si Then
                        ce = New RelTabCella(ri)
                        If grande Then
                            ce.Inserisci(lin_txt_(" FS strutturale ", " structural SF ", lc), tesCar10)
                        Else
                            ce.Inserisci(lin_txt_("tiro (spinotto)", "tension (splitting)", lc), tesCar10)
                        End If
                        ce.StileCrea()
                        ce.Stile.RigaInf = False
                        ce.Stile.SfoColore = Color.LightGray
                        '-------------
                        ce = New RelTabCella(ri)
                        If grande Then
                            ce.Inserisci(lin_txt_(" FS strutturale ", " structural SF ", lc), tesCar10)
                        Else
                            ce.Inserisci(lin_txt_("tiro (barre)", "tension (rebar)", lc), tesCar10)
                        End If
                        ce.StileCrea()
                        ce.Stile.RigaInf = False
                        ce.Stile.SfoColore = Color.LightGray
                    Else
                        ce = New RelTabCella(ri)
                        If grande Then
                            ce.Inserisci(lin_txt_(" FS strutturale ", " structural SF ", lc), tesCar10)
                        Else
                            ce.Inserisci(lin_txt_("tiro", "tension", lc), tesCar10)
                        End If
                        ce.StileCrea()
                        ce.Stile.RigaInf = False
                        ce.Stile.SfoColore = Color.LightGray
                    End If
                End If
            End If
            If fe_armF_anccos_arm_b_si Then
                ce = New RelTabCella(ri)
                If grande Then
                    ce.Inserisci(lin_txt_(" FS strutturale ", " structural SF ", lc), tesCar10)
                Else
                    ce.Inserisci(lin_txt_("taglio (staffe)", "shear (stirrup)", lc), tesCar10)
                End If
                ce.StileCrea()
                ce.Stile.RigaInf = False
                ce.Stile.SfoColore = Color.LightGray
                '-------------
                ce = New RelTabCella(ri)
                If grande Then
                    ce.Inserisci(lin_txt_(" FS strutturale ", " structural SF ", lc), tesCar10)
                Else
                    ce.Inserisci(lin_txt_("taglio (barre)", "shear (rebar)", lc), tesCar10)
                End If
                ce.StileCrea()
                ce.Stile.RigaInf = False
                ce.Stile.SfoColore = Color.LightGray
            End If
            '-----
            'carichi
            If grande Then
                ' Second header row of the anchor table. Its nested tests must stay identical to
                ' the first row and to the data loop.
                ri = New RelTabRiga(tb)
                ce = New RelTabCella(ri)
                ce.Inserisci(lin_txt_(" carico ", " case ", lc), tesCar10)
                ce.StileCrea()
                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                ce.Stile.RigaInf = False
                ce.Stile.RigaSup = False
                ce.Stile.SfoColore = Color.LightGray
                '-------------------
                If fe_armF_anccos_arm_a_si Then
                    If fe_armF_anccos_arm_a_alfa_si OrElse
                        fe_armF_anccos_arm_a_beta_si Then
                        If fe_armF_anccos_arm_a_alfa_si AndAlso
                            fe_armF_anccos_arm_a_beta_si Then
                            ce = New RelTabCella(ri)
                            ce.Inserisci(lin_txt_(" tiro (spinotto) ", " tension (splitting) ", lc), tesCar10)
                            ce.StileCrea()
                            ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                            ce.Stile.RigaInf = False
                            ce.Stile.RigaSup = False
                            ce.Stile.SfoColore = Color.LightGray
                            '-------------
                            ce = New RelTabCella(ri)
                            ce.Inserisci(lin_txt_(" tiro (barre) ", " tension (rebar) ", lc), tesCar10)
                            ce.StileCrea()
                            ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                            ce.Stile.RigaInf = False
                            ce.Stile.RigaSup = False
                            ce.Stile.SfoColore = Color.LightGray
                        Else
                            ce = New RelTabCella(ri)
                            ce.Inserisci(lin_txt_(" tiro ", " tension ", lc), tesCar10)
                            ce.StileCrea()
                            ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                            ce.Stile.RigaInf = False
                            ce.Stile.RigaSup = False
                            ce.Stile.SfoColore = Color.LightGray
                        End If
                    End If
                End If
                If fe_armF_anccos_arm_b_si Then
                    ce = New RelTabCella(ri)
                    ce.Inserisci(lin_txt_(" taglio (staffe) ", " shear (stirrup) ", lc), tesCar10)
                    ce.StileCrea()
                    ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                    ce.Stile.RigaInf = False
                    ce.Stile.RigaSup = False
                    ce.Stile.SfoColore = Color.LightGray
                    '-------------------
                    ce = New RelTabCella(ri)
                    ce.Inserisci(lin_txt_(" taglio (barre) ", " shear (rebar) ", lc), tesCar10)
                    ce.StileCrea()
                    ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                    ce.Stile.RigaInf = False
                    ce.Stile.RigaSup = False
                    ce.Stile.SfoColore = Color.LightGray
                End If
            End If
            '----------------------------
            For t = 0 To CAS1_num - 1
                ' Rows appear only for cases whose tension or shear result converts to True under
                ' Option Strict Off, that is, is nonzero. Cases without anchor results leave no
                ' row.
                If RisultatiPerCaso(ArmaturaFissaggioTiro, t) OrElse
                    RisultatiPerCaso(ArmaturaFissaggioTaglio, t) Then
                    ri = New RelTabRiga(tb)
                    '------
                    ce = New RelTabCella(ri)
                    ce.StileCrea()
                    ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                    ce.Inserisci((t + 1).ToString & " - " & CAS1_nome(t), tesCar08)
                    ce.Inserisci("(" & CAS1_tipo(t).ToString & ")", tesCar08)
                    If fe_armF_anccos_arm_a_si Then
                        If fe_armF_anccos_arm_a_alfa_si OrElse
                            fe_armF_anccos_arm_a_beta_si Then
                            If fe_armF_anccos_arm_a_alfa_si AndAlso
                                fe_armF_anccos_arm_a_beta_si Then
                                verifGeo = RisultatiPerCaso(ArmaturaFissaggioTiro, t, , sic, cor)
                                '------
                                ce = New RelTabCella(ri)
                                ce.StileCrea()
                                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                                ' With both alfa and beta set, the two tension cells read index 0
                                ' then index 1 of ArmaturaFissaggioTiro. This matches the
                                ' 'splitting' then 'rebar' headings.
                                verifStr = RisultatiPerCaso(ArmaturaFissaggioTiro, t, 0, sic, cor)
                                Select Case verifStr
                                    Case RisultatoVerificaMuro.Superata
                                        If sic > 100 Then
                                            ce.Inserisci("> 100", stileTesVett)
                                        Else
                                            ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVett)
                                        End If
                                    Case RisultatoVerificaMuro.NonSuperata
                                        If sic < -100 Then
                                            ce.Inserisci("< -100", stileTesVetr)
                                        Else
                                            ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVetr)
                                        End If
                                        vetVerif.Aggiungi(t + 1)
                                    Case Else
                                        ce.Inserisci("- - -", stileTesVett)
                                End Select
                                '------
                                ce = New RelTabCella(ri)
                                ce.StileCrea()
                                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                                verifStr = RisultatiPerCaso(ArmaturaFissaggioTiro, t, 1, sic, cor)
                                Select Case verifStr
                                    Case RisultatoVerificaMuro.Superata
                                        If sic > 100 Then
                                            ce.Inserisci("> 100", stileTesVett)
                                        Else
                                            ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVett)
                                        End If
                                    Case RisultatoVerificaMuro.NonSuperata
                                        If sic < -100 Then
                                            ce.Inserisci("< -100", stileTesVetr)
                                        Else
                                            ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVetr)
                                        End If
                                        vetVerif.Aggiungi(t + 1)
                                    Case Else
                                        ce.Inserisci("- - -", stileTesVett)
                                End Select
                            Else
                                ' With only one of alfa or beta set, the single tension cell reads
                                ' ArmaturaFissaggioTiro called without an index.
                                ce = New RelTabCella(ri)
                                ce.StileCrea()
                                ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                                verifGeo = RisultatiPerCaso(ArmaturaFissaggioTiro, t, , sic, cor)
                                Select Case verifGeo
                                    Case RisultatoVerificaMuro.Superata
                                        If sic > 100 Then
                                            ce.Inserisci("> 100", stileTesVett)
                                        Else
                                            ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVett)
                                        End If
                                    Case RisultatoVerificaMuro.NonSuperata
                                        If sic < -100 Then
                                            ce.Inserisci("< -100", stileTesVetr)
                                        Else
                                            ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVetr)
                                        End If
                                        vetVerif.Aggiungi(t + 1)
                                    Case Else
                                        ce.Inserisci("- - -", stileTesVett)
                                End Select
                            End If
                        End If
                    End If
                    '------
                    If fe_armF_anccos_arm_b_si Then
                        verifStr = RisultatiPerCaso(ArmaturaFissaggioTaglio, t, , sic, cor)
                        '------
                        ce = New RelTabCella(ri)
                        ce.StileCrea()
                        ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                        ' The shear cells put the call for index 0, then index 1, of
                        ' ArmaturaFissaggioTaglio directly in the Select. This matches the
                        ' 'stirrup' then 'rebar' headings, and sic is read just after each call.
                        Select Case RisultatiPerCaso(ArmaturaFissaggioTaglio, t, 0, sic, cor)
                            Case RisultatoVerificaMuro.Superata
                                If sic > 100 Then
                                    ce.Inserisci("> 100", stileTesVett)
                                Else
                                    ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVett)
                                End If
                            Case RisultatoVerificaMuro.NonSuperata
                                If sic < -100 Then
                                    ce.Inserisci("< -100", stileTesVetr)
                                Else
                                    ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVetr)
                                End If
                                vetVerif.Aggiungi(t + 1)
                            Case Else
                                ce.Inserisci("- - -", stileTesVett)
                        End Select
                        '------
                        ce = New RelTabCella(ri)
                        ce.StileCrea()
                        ce.Stile.Allineamento = RelAllCella.VCentroHCentro
                        Select Case RisultatiPerCaso(ArmaturaFissaggioTaglio, t, 1, sic, cor)
                            Case RisultatoVerificaMuro.Superata
                                If sic > 100 Then
                                    ce.Inserisci("> 100", stileTesVett)
                                Else
                                    ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVett)
                                End If
                            Case RisultatoVerificaMuro.NonSuperata
                                If sic < -100 Then
                                    ce.Inserisci("< -100", stileTesVetr)
                                Else
                                    ce.Inserisci(Math.Round(sic, 2).ToString, stileTesVetr)
                                End If
                                vetVerif.Aggiungi(t + 1)
                            Case Else
                                ce.Inserisci("- - -", stileTesVett)
                        End Select
                    End If  'fe armF anccos arm b si
                End If
            Next
        End If
        '-----------------------------------------------
        '-----------------------------------------------
        '-----------------------------------------------
        If vetVerif.Numero = 0 Then
            ' Reached when nothing failed in the main, panel or anchor tables. Every case is
            ' marked verified, the success text is returned through strTot and verificato is set
            ' to True.
            For t = 0 To CAS1_num - 1
                CAS1_casVer(t) = True
            Next
            strTot = lin_txt_("Muro Verificato!",
                              "The wall design is satisfactory!", lc)
            verificato = True
        Else
            ' Otherwise the list is sorted and passed to VetEliminaDoppi before use. Each case is
            ' then marked verified unless its 1-based number is in vetVerif. Example: CAS1_num = 5
            ' with failures in cases 2 and 4 gives CAS1_casVer = True, False, True, False, True.
            vetVerif.Ordina()
            VetEliminaDoppi(vetVerif)
            For t = 0 To CAS1_num - 1
                CAS1_casVer(t) = Not vetVerif.Contains(t + 1)
            Next
            ' The failure text appends VetToString over vetVerif from position 0 for
            ' vetVerif.Numero entries. It therefore lists the list as left by Ordina and
            ' VetEliminaDoppi.
            strTot = lin_txt_("Muro non verificato per i casi  :",
                              "The wall design is NOT acceptable, for load cases  :", lc) &
                     VetToString(vetVerif, 0, vetVerif.Numero)
            verificato = False
        End If
    End Sub

End Module
End Namespace
