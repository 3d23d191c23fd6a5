' Builds the bill-of-quantities subsection of the report: a bold heading, a four-row table of
' concrete and steel quantities for the stem, the footing and the total, and two footnotes giving
' unit prices and the module width. Cap_Computo only formats. Every number comes from RIS_ fields
' and flags that the Relazione module must already hold when it is called. Each visible string is
' passed to lin_txt_ as an Italian/English pair together with lc. Each constructor takes its
' parent (rl, the table or the row), so the order of creation is the order of the content.
Imports System.Math
Imports MideVan

Namespace TorreVik
Partial Module Relazione

    ''' <summary>
    ''' rl is the report that receives the paragraphs and the table. lc chooses between the Italian
    ''' and English text of each lin_txt_ pair.
    ''' </summary>
    Public Sub Cap_Computo(ByVal rl As RelRelazione, ByVal lc As String)

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' colori
        Dim sc As New RelStileTes
        ' sc sets only a character height of 8. It styles every value line in the table and the
        ' blank cells of the last row.
        sc.CarAltezza = 8


        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' stili
        Dim sT_2 As New RelStileTes ' Corsivo grossetto piccolo
        ' sT_2 (height 8, bold italic) marks the optional sub-groups inside a steel cell:
        ' stirrups, horizontal rebars and footing shear reinforcement.
        sT_2.CarAltezza = 8
        sT_2.Grassetto = True
        sT_2.Corsivo = True

        ' sT_3 keeps default settings and is used only for the two closing footnotes.
        Dim sT_3 As New RelStileTes

        ' sT_B, bold, styles the header cells and the total price row.
        Dim sT_B As New RelStileTes ' per titolo normale
        sT_B.Grassetto = True
        Dim sT_C As New RelStileTes ' per titolo corsivo
        sT_C.Corsivo = True
        Dim sT_SC As New RelStileTes ' per sotto capitolo corsivo
        sT_SC.Corsivo = True

        ' ************************
        ' INIZIO SOTTOCAPITOLO
        ' ************************

        Dim UMConv As UMisConvenzioni = UMisConvenzioni.Predefinito
        Dim UMOpzDoc As UMis.OpzTesto = UMis.OpzTesto.Predefinito

        '''''''''''''''''''''''''''    Sotto capitolo : Computo       '''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim rlep As RelEParagrafo

        ' Spazio
        rlep = New RelEParagrafo(rl)
        ' A paragraph holding a single space gives vertical spacing. The same is done after the
        ' heading.
        rlep.Inserisci(" ")

        rlep = New RelEParagrafo(rl)

        ' SOTTO CAPITOLO: Computo metrico
        Dim Rtes As RelTesto = New RelTesto(lin_txt_(" Computo metrico Calcestruzzo e Acciaio : ", _
                                                     " Bill of quantities (reinforcements and concrete) : ", lc))
        ' StileCrea is called before any Stile property is changed, here and on every styled cell
        ' below.
        Rtes.StileCrea()
        Rtes.Stile.Grassetto = True

        rlep.Inserisci(Rtes)

        ' Spazio
        rlep = New RelEParagrafo(rl)
        rlep.Inserisci(" ")

        ' Every row has six cells: a concrete column and a steel column for each of stem, footing
        ' and total. The rows are the group headers, the conc/steel labels, the values and the
        ' price row.
        Dim rlTab As RelETabella = New RelETabella(rl)                  ' ** Tabella Computo

        Dim rlTR As RelTabRiga                                                  ' apertura rige
        Dim rlTC As RelTabCella                                                 ' apertura celle

        rlTR = New RelTabRiga(rlTab)
        ' Each group label sits in the left cell of its pair with its right border off. The blank
        ' cell that follows has its left border off, so the label reads as one grey header across
        ' both columns. Adding a column means changing all four rows to keep them aligned.
        rlTC = New RelTabCella(rlTR)                                    ' Riga Fusto
        rlTC.Inserisci(lin_txt_("Fusto", "Stem", lc), sT_B)
        rlTC.StileCrea()
        rlTC.Stile.RigaDes = False
        rlTC.Stile.SfoColore = Drawing.Color.LightGray

        rlTC = New RelTabCella(rlTR)
        rlTC.Inserisci(" ", sT_B)
        rlTC.StileCrea()
        rlTC.Stile.RigaSin = False
        rlTC.Stile.SfoColore = Drawing.Color.LightGray

        rlTC = New RelTabCella(rlTR)                                    ' Riga Fondazione
        rlTC.Inserisci(lin_txt_("Fondazione", "Footing", lc), sT_B)
        rlTC.StileCrea()
        rlTC.Stile.RigaDes = False
        rlTC.Stile.SfoColore = Drawing.Color.LightGray

        rlTC = New RelTabCella(rlTR)
        rlTC.Inserisci(" ", sT_B)
        rlTC.StileCrea()
        rlTC.Stile.RigaSin = False
        rlTC.Stile.SfoColore = Drawing.Color.LightGray

        rlTC = New RelTabCella(rlTR)                                    ' Riga totale
        rlTC.Inserisci(lin_txt_("Totale", "Overall", lc), sT_B)
        rlTC.StileCrea()
        rlTC.Stile.RigaDes = False
        rlTC.Stile.SfoColore = Drawing.Color.LightGray

        rlTC = New RelTabCella(rlTR)
        rlTC.Inserisci(" ", sT_B)
        rlTC.StileCrea()
        rlTC.Stile.RigaSin = False
        rlTC.Stile.SfoColore = Drawing.Color.LightGray

        ' The second header row labels the six columns conc/steel three times, matching the pairs
        ' above.
        rlTR = New RelTabRiga(rlTab)                                    ' riga cls Fusto
        rlTC = New RelTabCella(rlTR)
        rlTC.Inserisci(lin_txt_("cls", "conc", lc), sT_B)
        rlTC.StileCrea()
        rlTC.Stile.SfoColore = Drawing.Color.LightGray

        rlTC = New RelTabCella(rlTR)
        rlTC.Inserisci(lin_txt_("acciaio", "steel", lc), sT_B)
        rlTC.StileCrea()
        rlTC.Stile.SfoColore = Drawing.Color.LightGray

        rlTC = New RelTabCella(rlTR)
        rlTC.Inserisci(lin_txt_("cls", "conc", lc), sT_B)
        rlTC.StileCrea()
        rlTC.Stile.SfoColore = Drawing.Color.LightGray

        rlTC = New RelTabCella(rlTR)
        rlTC.Inserisci(lin_txt_("acciaio", "steel", lc), sT_B)
        rlTC.StileCrea()
        rlTC.Stile.SfoColore = Drawing.Color.LightGray

        rlTC = New RelTabCella(rlTR)
        rlTC.Inserisci(lin_txt_("cls", "conc", lc), sT_B)
        rlTC.StileCrea()
        rlTC.Stile.SfoColore = Drawing.Color.LightGray

        rlTC = New RelTabCella(rlTR)
        rlTC.Inserisci(lin_txt_("acciaio", "steel", lc), sT_B)
        rlTC.StileCrea()
        rlTC.Stile.SfoColore = Drawing.Color.LightGray


        rlTR = New RelTabRiga(rlTab)                                    ' Valori Fusto
        rlTC = New RelTabCella(rlTR)                                    ' vol cls
        ' Rounding depends on the quantity: volumes to 3 decimals, lengths to 2 and weights to 1.
        ' Math.Round rounds halves to even, so 0.125 at 2 decimals shows 0.12. Because & joins the
        ' number to the text, its decimal separator follows the current culture.
        rlTC.Inserisci(lin_txt_("- vol. = ", "- vol. = ", lc) & Math.Round(RIS_VolFustoMuro, 3) & " mc", sc)
        rlTC.ACapo()
        rlTC.Inserisci(lin_txt_("- peso = ", "- weight = ", lc) & Math.Round(RIS_PesFustoMuro, 1) & " daN", sc)

        rlTC = New RelTabCella(rlTR)                                    ' lung acc verticale
        rlTC.Inserisci(lin_txt_("- lung. = ", "- length = ", lc) & Math.Round(RIS_LunFustoAcc, 2) & " m", sc)
        rlTC.ACapo()
        rlTC.Inserisci(lin_txt_("- peso = ", "- weight = ", lc) & Math.Round(RIS_PesFustoAcc, 1) & " daN", sc)
        ' The stem steel cell grows with optional groups: stirrups when fe_stf_si is set and
        ' horizontal rebars when fe_armT_si is set. Each group is an sT_2 heading followed by
        ' length and weight lines, each placed on a new line by ACapo.
        If fe_stf_si Then
            rlTC.ACapo()
            rlTC.Inserisci(lin_txt_("- Staffe:", "- Stirrups:", lc), sT_2)
            rlTC.ACapo()
            rlTC.Inserisci(lin_txt_("- lung. = ", "- length = ", lc) & Math.Round(RIS_LunFustoAcc_stf, 2) & " m", sc)
            rlTC.ACapo()
            rlTC.Inserisci(lin_txt_("- peso = ", "- weight = ", lc) & Math.Round(RIS_PesFustoAcc_stf, 1) & " daN", sc)
        End If
        If fe_armT_si Then
            rlTC.ACapo()
            rlTC.Inserisci(lin_txt_("- Arm.Oriz.: ", "- Horiz.Rebars: ", lc), sT_2)
            rlTC.ACapo()
            rlTC.Inserisci(lin_txt_("- lung. = ", "- length = ", lc) & Math.Round(RIS_LunFustoAcc_trv, 2) & " m", sc)
            rlTC.ACapo()
            rlTC.Inserisci(lin_txt_("- peso = ", "- weight = ", lc) & Math.Round(RIS_PesFustoAcc_trv, 1) & " daN", sc)
        End If

        ' Fondazione
        rlTC = New RelTabCella(rlTR)                                    ' vol cls
        ' Footing concrete, the third column, uses the same rounding as the stem.
        rlTC.Inserisci(lin_txt_("- vol. = ", "- vol. = ", lc) & Math.Round(RIS_VolFondazMuro, 3) & " mc", sc)
        rlTC.ACapo()
        rlTC.Inserisci(lin_txt_("- peso = ", "- weight = ", lc) & Math.Round(RIS_PesFondazMuro, 1) & " daN", sc)

        rlTC = New RelTabCella(rlTR)                                    ' lung acc verticale
        rlTC.Inserisci(lin_txt_("- lung. = ", "- length = ", lc) & Math.Round(RIS_LunFondazAcc, 2) & " m", sc)
        rlTC.ACapo()
        rlTC.Inserisci(lin_txt_("- peso = ", "- weight = ", lc) & Math.Round(RIS_PesFondazAcc, 1) & " daN", sc)
        ' Footing shear reinforcement is listed only when fe_atf_si is set. Its lines go into the
        ' same footing steel cell.
        If fe_atf_si Then
            rlTC.ACapo()
            rlTC.Inserisci(lin_txt_("- Arm. a taglio in fondazione:", "- Shear reinforcements in the footing:", lc), sT_2)
            rlTC.ACapo()
            rlTC.Inserisci(lin_txt_("- lung. = ", "- length = ", lc) & Math.Round(RIS_LunFondAcc_atf, 2) & " m", sc)
            rlTC.ACapo()
            rlTC.Inserisci(lin_txt_("- peso = ", "- weight = ", lc) & Math.Round(RIS_PesFondAcc_atf, 1) & " daN", sc)
        End If

        ' Totale
        rlTC = New RelTabCella(rlTR)                                    ' vol cls
        rlTC.Inserisci(lin_txt_("- vol. = ", "- vol. = ", lc) & Math.Round(RIS_VolTotaleMuro, 3) & " mc", sc)
        rlTC.ACapo()
        ' The weight shown is RIS_PesTotaleMuro minus RIS_PesRivestimento: with 12000 and 500 the
        ' cell shows 11500 daN.
        rlTC.Inserisci(lin_txt_("- peso = ", "- weight = ", lc) & Math.Round(RIS_PesTotaleMuro - RIS_PesRivestimento, 1) & " daN", sc)
        rlTC.ACapo()
        ' The concrete cost is printed as stored, without Math.Round. The steel cost in the next
        ' cell is rounded to 2 decimals.
        rlTC.Inserisci(lin_txt_("- costo = ", "- cost = ", lc) & RIS_C_t_cls & " €", sc)

        rlTC = New RelTabCella(rlTR)                                    ' lung acc verticale
        rlTC.Inserisci(lin_txt_("- lung. = ", "- length = ", lc) & Math.Round(RIS_LunTotaleAcc, 2) & " m", sc)
        rlTC.ACapo()
        rlTC.Inserisci(lin_txt_("- peso = ", "- weight = ", lc) & Math.Round(RIS_PesTotaleAcc, 1) & " daN", sc)
        rlTC.ACapo()
        rlTC.Inserisci(lin_txt_("- costo = ", "- cost = ", lc) & Math.Round(RIS_C_t_acc, 2) & " €", sc)

        ' totale
        rlTR = New RelTabRiga(rlTab)                                    ' chiusura riga intestazione
        ' The last row begins with four cells whose left, right and bottom borders are off. This
        ' leaves blank space under the stem and footing columns, so the price sits under the total
        ' pair.
        rlTC = New RelTabCella(rlTR)
        rlTC.Inserisci(" ", sc)
        rlTC.StileCrea()
        rlTC.Stile.RigaSin = False
        rlTC.Stile.RigaDes = False
        rlTC.Stile.RigaInf = False

        rlTC = New RelTabCella(rlTR)
        rlTC.Inserisci(" ", sc)
        rlTC.StileCrea()
        rlTC.Stile.RigaSin = False
        rlTC.Stile.RigaDes = False
        rlTC.Stile.RigaInf = False

        rlTC = New RelTabCella(rlTR)
        rlTC.Inserisci(" ", sc)
        rlTC.StileCrea()
        rlTC.Stile.RigaSin = False
        rlTC.Stile.RigaDes = False
        rlTC.Stile.RigaInf = False

        rlTC = New RelTabCella(rlTR)
        rlTC.Inserisci(" ", sc)
        rlTC.StileCrea()
        rlTC.Stile.RigaSin = False
        rlTC.Stile.RigaDes = False
        rlTC.Stile.RigaInf = False

        rlTC = New RelTabCella(rlTR)                                    ' vol cls
        ' The label cell drops its right border and the value cell drops its left, joining them
        ' the way the header pairs are joined. The label is centred vertically and aligned left;
        ' the amount is aligned right.
        rlTC.Inserisci(lin_txt_("costo Totale =", "total Price =", lc), sT_B)
        rlTC.StileCrea()
        rlTC.Stile.RigaDes = False
        rlTC.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra

        rlTC = New RelTabCella(rlTR)
        ' RIS_C_muro is written unrounded, followed by the euro sign.
        rlTC.Inserisci(RIS_C_muro & " €", sT_B)
        rlTC.StileCrea()
        rlTC.Stile.RigaSin = False
        rlTC.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHDestra

        rlep = New RelEParagrafo(rl)
        ' The first footnote gives the unit prices: RIS_C_u_cls per cubic metre of concrete and
        ' RIS_C_u_acc per daN of steel.
        Rtes = New RelTesto(lin_txt_("(costi unitari: cls = ", "(unit price: conc = ", lc) & RIS_C_u_cls & _
                                     lin_txt_(" € a mc; acciaio = ", " € per mc; steel = ", lc) & RIS_C_u_acc & lin_txt_(" € a daN)", " € per daN)", lc), sT_3)
        rlep.Inserisci(Rtes)

        rlep = New RelEParagrafo(rl)
        ' The second footnote states that all quantities refer to one calculation module, whose
        ' width ESG1_intmod_val is printed in cm through ToString.
        Rtes = New RelTesto(lin_txt_("(Valori da intendersi a modulo di calcolo (", _
                                     "(Values refer to a single module (", lc) & _
                                     ESG1_intmod_val.ToString & " cm))", sT_3)
        rlep.Inserisci(Rtes)

    End Sub


End Module
End Namespace
