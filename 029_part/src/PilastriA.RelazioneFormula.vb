' Builds a calculation report (RelRelazione) for a column's fire resistance by the EN 1992-1-2
' formula method. It reads the form's pilA_* state: description, exposed sides, axial loads,
' areas, length, section sides, bar count, concrete and steel classes, and the precomputed result
' pilA_rformu. It writes these out as a sequence of paragraphs. Each paragraph is constructed with
' rel, and the text appears in the order the paragraphs are built. Only the reduction factor is
' obtained here, through CalcolaMuPilA when more than one side is exposed. Once all text is in
' place, a single paragraph style is registered and applied by name, and then the report is
' returned.
#Region "Imports"

Imports System.Windows.Forms
Imports Ohm.IS_MideVanCond03
Imports MideVan
Imports IS_Norme
Imports IS_Esterni
Imports IS_MideVanBase.Module1
Imports IS_FuocTab.MideVan_IS_FuocTab
Imports IS_MideVanBase.MideVan_IS_Base
Imports IS_MideVanBase.MideVan_IS_Base_Relazioni
Imports IS_MideVanBase
Imports MideVan.RelStilePar
Imports MideVan.NorNTC08gen
Imports MideVan.NorNTC14gen08

#End Region

Partial Public Class PilastriA
    Inherits System.Windows.Forms.Form

#Region "Relazione di calcolo"

    ''' <summary>
    ''' Produces the report from current field values only, so the pilA_* fields, pilA_rformu
    ''' included, must be filled before calling. The formulas are printed as text and are not
    ''' evaluated here.
    ''' </summary>
    Public Function CreaRelazioneFormula() As RelRelazione
        '****************************************************************************
        '                       DICHIARAZIONI VARIABILI
        '****************************************************************************
        Dim una As UMisConvenzioni = UMisConvenzioni.Predefinito
        Dim par As RelEParagrafo           'genera paragrafo
        Dim tes As RelTesto             'genera scrittura
        Dim tit As RelETitolo
        Dim opt As UMis.OpzTesto = UMis.OpzTesto.Predefinito
        Dim rel As New RelRelazione

        ' Holds the fire reduction factor mu. It is used only to print its value in the text.
        Dim mum As Double

        '****************************************************************************
        '                       INSERIMENTO TITOLI
        '****************************************************************************

        tit = New RelETitolo("Metodo tabellare per il calcolo della resistenza al fuoco secondo l'EN 1992-1-2: 2004", 1, rel)
        ' A paragraph holding an empty string serves as a blank spacer line; the same pattern
        ' recurs between sections.
        par = New RelEParagrafo(rel)
        par.Inserisci("")
        par = New RelEParagrafo(rel)
        par.Inserisci("Descrizione caso: " & pilA_descri)

        par = New RelEParagrafo(rel)
        par.Inserisci("")

        par = New RelEParagrafo(rel)
        par.Inserisci("Il calcolo in esame riguarda un pilastro in cui l'incendio è applicato su ")
        ' Exactly one exposed side uses the fixed factor 0.7; any other count, zero included, goes
        ' to the computed branch.
        If pilA_nrlati = 1 Then
            par.Inserisci("un lato solo.")
            par = New RelEParagrafo(rel)
            par.Inserisci("Il fattore di riduzione ")
            ' Every symbol is built the same way: create a text run, call StileCrea, then set its
            ' character type (Greek) and/or position (subscript/superscript) before inserting it.
            ' A run inserted without styling prints as plain letters.
            tes = New RelTesto("m")
            tes.StileCrea()
            tes.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
            par.Inserisci(tes)
            par.Inserisci(" in caso di incendio è preso pari a 0,7.")
            mum = 0.7
        Else
            par.Inserisci("più di un lato.")
            ' The factor comes from CalcolaMuPilA, not from the ratio printed a few lines below,
            ' so the two printed numbers can differ.
            mum = CalcolaMuPilA()
            par = New RelEParagrafo(rel)
            par.Inserisci("Il carico assiale in situazione di incendio è pari a " & pilA_nfuoco & " daN, ")
            par.Inserisci("la resistenza assiale a temperatura normale è pari a " & pilA_nresis & " daN. ")
            par.Inserisci("Il fattore di riduzione in caso di incendio è dato dal rapporto tra i precedenti ")
            ' The ratio is concatenated with default number formatting, so the decimals depend on
            ' the current culture. For example, 70000 / 100000 prints as 0,7 or 0.7, unlike the
            ' final result, which uses N0.
            par.Inserisci("due valori ed è pari a " & pilA_nfuoco / pilA_nresis & ". ")
            par.Inserisci("Nei calcoli viene utilizzato un fattore ")
            tes = New RelTesto("m")
            tes.StileCrea()
            tes.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
            par.Inserisci(tes)
            par.Inserisci(" pari a " & mum & ". ")

        End If


        par = New RelEParagrafo(rel)
        par.Inserisci("")
        par = New RelEParagrafo(rel)
        par.Inserisci("In base alle dimensioni del pilastro, alla distanza assiale delle barre principali ")
        par.Inserisci("ed alle caratteristiche di acciaio e cls sono stati calcolati i minuti di resistenza R.")
        par.Inserisci(" Per ottenere tale risultato è stata utilizzata la seguente formula:")
        par = New RelEParagrafo(rel)
        ' Assembles R = 120((R_mu,fi + R_a + R_l + R_b + R_n)/120)^1.8 by alternating plain text
        ' with subscript runs and ending with a superscript exponent. If the sum is 120, the
        ' expression gives R = 120.
        par.Inserisci("R = 120 ((R")
        tes = New RelTesto("m")
        tes.StileCrea()
        tes.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
        tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        par.Inserisci(tes)
        tes = New RelTesto("fi")
        tes.StileCrea()
        tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        par.Inserisci(tes)
        par.Inserisci(" + R")
        tes = New RelTesto("a")
        tes.StileCrea()
        tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        par.Inserisci(tes)
        par.Inserisci(" + R")
        tes = New RelTesto("l")
        tes.StileCrea()
        tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        par.Inserisci(tes)
        par.Inserisci(" + R")
        tes = New RelTesto("b")
        tes.StileCrea()
        tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        par.Inserisci(tes)
        par.Inserisci(" + R")
        tes = New RelTesto("n")
        tes.StileCrea()
        tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        par.Inserisci(tes)
        par.Inserisci(" )/120)")
        tes = New RelTesto("1.8")
        tes.StileCrea()
        tes.Stile.Posizione = RelStileTes.RelPosTesto.Apice
        par.Inserisci(tes)

        par = New RelEParagrafo(rel)
        par.Inserisci("")

        par = New RelEParagrafo(rel)
        par.Inserisci("In cui:")
        par = New RelEParagrafo(rel)
        ' Prints R_mu,fi = 83(1 - mu((1 + omega)/(0.85/alpha_cc + omega))). With mu 0.7, omega 0.1
        ' and alpha_cc 1, that is 83(1 - 0.7 x 1.158), about 15.7.
        par.Inserisci("R")
        tes = New RelTesto("m")
        tes.StileCrea()
        tes.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
        tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        par.Inserisci(tes)
        tes = New RelTesto("fi")
        tes.StileCrea()
        tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        par.Inserisci(tes)
        par.Inserisci(" = 83(1 - ")

        tes = New RelTesto("m")
        tes.StileCrea()
        tes.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
        par.Inserisci(tes)
        par.Inserisci(" ((1 + ")
        tes = New RelTesto("w")
        tes.StileCrea()
        tes.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
        par.Inserisci(tes)
        par.Inserisci(")/(0.85 / ")

        tes = New RelTesto("a")
        tes.StileCrea()
        tes.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
        par.Inserisci(tes)
        tes = New RelTesto("cc")
        tes.StileCrea()
        tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        par.Inserisci(tes)
        par.Inserisci(" + ")
        tes = New RelTesto("w")
        tes.StileCrea()
        tes.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
        par.Inserisci(tes)
        par.Inserisci(" )))")
        par = New RelEParagrafo(rel)
        par.Inserisci("In cui:")

        par = New RelEParagrafo(rel)
        ' Prints omega = As fyd / Ac fcd. Only Ac and As get numeric values below; fyd and fcd
        ' appear only as symbols.
        tes = New RelTesto("w")
        tes.StileCrea()
        tes.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
        par.Inserisci(tes)
        par.Inserisci(" = A")
        tes = New RelTesto("s")
        tes.StileCrea()
        tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        par.Inserisci(tes)
        par.Inserisci(" f")
        tes = New RelTesto("yd")
        tes.StileCrea()
        tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        par.Inserisci(tes)
        par.Inserisci(" / A")
        tes = New RelTesto("c")
        tes.StileCrea()
        tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        par.Inserisci(tes)
        par.Inserisci(" f")
        tes = New RelTesto("cd")
        tes.StileCrea()
        tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        par.Inserisci(tes)

        par = New RelEParagrafo(rel)
        par.Inserisci("A")
        tes = New RelTesto("c")
        tes.StileCrea()
        tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        par.Inserisci(tes)
        ' The concrete area is printed as stored, followed by a superscript 2 to form cm².
        par.Inserisci(" = " & pilA_cls_ac & " cm")
        tes = New RelTesto("2")
        tes.StileCrea()
        tes.Stile.Posizione = RelStileTes.RelPosTesto.Apice
        par.Inserisci(tes)
        par.Inserisci(" Area di calcestruzzo.")

        par = New RelEParagrafo(rel)
        par.Inserisci("A")
        tes = New RelTesto("s")
        tes.StileCrea()
        tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        par.Inserisci(tes)
        par.Inserisci(" = " & pilA_acc_as & " cm")
        tes = New RelTesto("2")
        tes.StileCrea()
        tes.Stile.Posizione = RelStileTes.RelPosTesto.Apice
        par.Inserisci(tes)
        par.Inserisci(" Area di acciaio.")

        par = New RelEParagrafo(rel)
        par.Inserisci("")

        par = New RelEParagrafo(rel)
        ' R_a = 1.60(a - 30) is shown symbolically; the axis distance a gets no numeric value in
        ' the report.
        par.Inserisci("R")
        tes = New RelTesto("a")
        tes.StileCrea()
        tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        par.Inserisci(tes)
        par.Inserisci(" = 1.60(a - 30)")

        par = New RelEParagrafo(rel)
        par.Inserisci("")

        par = New RelEParagrafo(rel)
        par.Inserisci("R")
        tes = New RelTesto("l")
        tes.StileCrea()
        tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        par.Inserisci(tes)
        ' R_l = 9.60(5 - l_o,fi). For example, l_o,fi = 3 m gives 9.60 x 2 = 19.2.
        par.Inserisci(" = 9.60 (5 - l")
        tes = New RelTesto("o,fi")
        tes.StileCrea()
        tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        par.Inserisci(tes)
        par.Inserisci(")")

        par = New RelEParagrafo(rel)
        par.Inserisci("In cui:")

        par = New RelEParagrafo(rel)
        par.Inserisci("l")
        tes = New RelTesto("o,fi")
        tes.StileCrea()
        tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        par.Inserisci(tes)
        ' The length is concatenated in metres with default formatting.
        par.Inserisci(" = " & pilA_lunghe & " m Lunghezza del pilastro in condizioni di incendio.")

        par = New RelEParagrafo(rel)
        par.Inserisci("")

        par = New RelEParagrafo(rel)
        par.Inserisci("R")
        tes = New RelTesto("b")
        tes.StileCrea()
        tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        par.Inserisci(tes)
        ' R_b = 0.09 b', where b' = 2Ac/(b + h) is printed on the following lines together with
        ' the two section sides.
        par.Inserisci(" = 0.09(b')")

        par = New RelEParagrafo(rel)
        par.Inserisci("In cui:")

        par = New RelEParagrafo(rel)
        par.Inserisci("b' = 2A")
        tes = New RelTesto("c")
        tes.StileCrea()
        tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        par.Inserisci(tes)
        par.Inserisci(" / (b + h)")


        par = New RelEParagrafo(rel)
        ' pilA_bminim is labelled as the smaller side and pilA_larghe as the larger; the report
        ' shows both as stored, without comparing them.
        par.Inserisci("b = " & pilA_bminim & " mm Lato minore pilastro.")

        par = New RelEParagrafo(rel)
        par.Inserisci("h = " & pilA_larghe & " mm Lato maggiore pilastro.")

        par = New RelEParagrafo(rel)
        par.Inserisci("")
        ' Only a bar count of exactly 4 prints R_n = 0. Every other value, including counts below
        ' 4, prints the sentence stating R_n = 12 for more than four bars.
        If pilA_nbarre = 4 Then
            par = New RelEParagrafo(rel)
            par.Inserisci("R")
            tes = New RelTesto("n")
            tes.StileCrea()
            tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
            par.Inserisci(tes)
            par.Inserisci(" = 0 perchè il numero di barre è pari a 4.")
        Else
            par = New RelEParagrafo(rel)
            par.Inserisci("R")
            tes = New RelTesto("n")
            tes.StileCrea()
            tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
            par.Inserisci(tes)
            par.Inserisci(" = 12 perchè il numero di barre è maggiore di 4.")
        End If

        par = New RelEParagrafo(rel)
        par.Inserisci("")

        par = New RelEParagrafo(rel)

        par.Inserisci("Il tipo di calcestruzzo utilizzato è: ")
        ' Maps the concrete class enum to its label. A value outside these cases adds nothing,
        ' leaving the sentence ending at the colon.
        Select Case pilA_cls_ec
            Case ClasseCLS.C8_10
                par.Inserisci("C8/10")
            Case ClasseCLS.C12_15
                par.Inserisci("C12/15")
            Case ClasseCLS.C16_20
                par.Inserisci("C16/20")
            Case ClasseCLS.C20_25
                par.Inserisci("C20/25")
            Case ClasseCLS.C25_30
                par.Inserisci("C25/30")
            Case ClasseCLS.C28_35
                par.Inserisci("C28/35")
            Case ClasseCLS.C32_40
                par.Inserisci("C32/40")
            Case ClasseCLS.C35_45
                par.Inserisci("C35/45")
            Case ClasseCLS.C40_50
                par.Inserisci("C40/50")
            Case ClasseCLS.C45_55
                par.Inserisci("C45/55")
            Case ClasseCLS.C50_60
                par.Inserisci("C50/60")
            Case ClasseCLS.C55_67
                par.Inserisci("C55/67")
            Case ClasseCLS.C60_75
                par.Inserisci("C60/75")
            Case ClasseCLS.C70_85
                par.Inserisci("C70/85")
            Case ClasseCLS.C80_95
                par.Inserisci("C80/95")
            Case ClasseCLS.C90_105
                par.Inserisci("C90/105")
        End Select
        par = New RelEParagrafo(rel)
        par.Inserisci("")
        par = New RelEParagrafo(rel)

        ' The B450 prefix is always written, and the grade letter with its full stop is appended
        ' by the Select. A class other than A or C leaves just "B450".
        par.Inserisci("Il tipo di acciaio utilizzato è: B450")
        Select Case pilA_acc_ec
            Case ClasseBar.A
                par.Inserisci("A.")
            Case ClasseBar.C
                par.Inserisci("C.")
        End Select

        par = New RelEParagrafo(rel)
        par.Inserisci("")
        par = New RelEParagrafo(rel)
        ' pilA_rformu is read, not computed here. N0 rounds to a whole number with culture group
        ' separators, so 87.6 prints as 88.
        par.Inserisci("La resistenza ottenuta è pari a: " & String.Format("{0:N0}", pilA_rformu))
        par.Inserisci(" minuti.")

        '****************************************************************************
        '                             CREO STILI
        '****************************************************************************

        Dim par1 As New RelStilePar
        ' The style is referenced by this name when it is applied below, so the two must match.
        par1.Nome = "MideVan Paragrafo"
        ' Sets justified alignment with 10-point Arial text as the body style for the whole
        ' report.
        par1.Allineamento = RelStilePar.RelAllTesto.Giustificato
        par1.StileTesto.CarTipo = RelStileTes.RelCarTipo.PreDef
        par1.StileTesto.CarNome = "Arial"
        par1.StileTesto.CarAltezza = 10
        ' The style is registered in the report's collection first, because ParApplicaStile looks
        ' it up by name. It is applied after every paragraph has been created, so all of them
        ' receive it.
        rel.Stili.StiParInserisci(par1)
        rel.ParApplicaStile(par1.Nome)

        '****************************************************************************
        '                       CHIUSURA RELAZIONE
        '****************************************************************************

        Return rel
    End Function

#End Region

End Class
