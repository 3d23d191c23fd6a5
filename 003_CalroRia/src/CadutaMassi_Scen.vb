' Fills the form's two grid controls from the terrain-type and slope-profile arrays. The terrain
' grid has one row per terrain type and eight columns: description, three mean/deviation pairs and
' a colour. The slope grid has one row per vertex, with X, Z and a terrain type picked from a
' list. A terrain refresh always ends with a slope refresh, so the slope grid's list and terrain
' names follow the terrain arrays. Column headers are rebuilt only when a grid's shape no longer
' matches its data, while values are rewritten on every call.
Imports MideVan

Partial Public Class CadutaMassi
    Inherits Form

    'array stringhe con la lista dei tipi di terreno
    Private Function ArrayTipiTerreno() As String()
        Dim i As Int32
        ' The upper bound cm_ter_Num - 1 gives exactly cm_ter_Num slots. With zero terrain types
        ' the bound is -1, which in Visual Basic yields an empty array rather than an error.
        Dim Al(cm_ter_Num - 1) As String
        For i = 0 To cm_ter_Num - 1
            ' Each list position equals the terrain index, so entry k in the slope grid's choice
            ' list names the same type that index k points to in cm_vrs_PunTer.
            Al(i) = cm_ter_desc(i)
        Next
        Return Al
    End Function

    'aggiorna i controlli della griglia tipi di terreno
    Private Sub AggiornaControlliGrigliaTipTer()

        ' With no terrain types the grid is reset to zero rows and columns and disabled. Control
        ' still reaches the slope refresh at the end, so that grid is updated too.
        If cm_ter_Num = 0 Then
            CtrGri_TipTer.GriImposta(0, 0, False)
            CtrGri_TipTer.Enabled = False
        Else
            CtrGri_TipTer.Enabled = True
            Dim i As Int32
            ' The grid is reshaped only when it differs from the data. For example, with 3 types
            ' on a 3x8 grid the headers are kept and only values are rewritten. Adding a fourth
            ' type makes GriNumRig 3 differ from 4, so the grid is reset to 4x8 and every header
            ' is set again.
            If CtrGri_TipTer.GriNumRig <> cm_ter_Num Or CtrGri_TipTer.GriNumCol <> 8 Then
                CtrGri_TipTer.GriImposta(cm_ter_Num, 8, False)

                'Col0
                CtrGri_TipTer.GriTitoloColonne(0).Titolo = "descrizione"
                CtrGri_TipTer.GriTitoloColonne(0).Descrizione = "descrizione del tipo terreno"
                CtrGri_TipTer.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.Stringa
                CtrGri_TipTer.GriTitoloColonne(0).Larghezza = 120
                CtrGri_TipTer.GriTitoloColonne(0).ColSfondo = Color.LightCyan
                'Col1
                CtrGri_TipTer.GriTitoloColonne(1).Titolo = "Rn"
                ' Doubled quotes inside a Visual Basic string literal produce a single quote
                ' character, so the tooltip shows the word normale in quotes.
                CtrGri_TipTer.GriTitoloColonne(1).Descrizione = "coeff. di restituzione ""normale"""
                CtrGri_TipTer.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.Numero
                CtrGri_TipTer.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Nessuno
                ' Among the numeric columns, only this one sets OrdineBase. The other numeric
                ' columns leave it at whatever the grid defaults to.
                CtrGri_TipTer.GriTitoloColonne(1).TipoDatoOpzioniNumero.OrdineBase = -2
                CtrGri_TipTer.GriTitoloColonne(1).Larghezza = 30
                CtrGri_TipTer.GriTitoloColonne(1).ColSfondo = Color.LightCyan
                'Col2
                CtrGri_TipTer.GriTitoloColonne(2).Titolo = "Sdv"
                CtrGri_TipTer.GriTitoloColonne(2).Descrizione = """deviatorico"" di Rn"
                CtrGri_TipTer.GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.Numero
                CtrGri_TipTer.GriTitoloColonne(2).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Nessuno
                ' The deviation columns for Rn and Rt carry no physical quantity, while the Delta
                ' pair below uses AngoloPiano. Each deviation is therefore displayed with the same
                ' quantity as the mean it belongs to.
                CtrGri_TipTer.GriTitoloColonne(2).TipoDatoGrandezza = UMisGrandezza.Nessuna
                CtrGri_TipTer.GriTitoloColonne(2).Larghezza = 30
                CtrGri_TipTer.GriTitoloColonne(2).ColSfondo = Color.LightCyan
                'Col3
                CtrGri_TipTer.GriTitoloColonne(3).Titolo = "Rt"
                CtrGri_TipTer.GriTitoloColonne(3).Descrizione = "coeff. di restituzione ""tangenziale"""
                CtrGri_TipTer.GriTitoloColonne(3).TipoDato = CtrGriStringhe.TabTipoDato.Numero
                CtrGri_TipTer.GriTitoloColonne(3).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Nessuno
                CtrGri_TipTer.GriTitoloColonne(3).TipoDatoGrandezza = UMisGrandezza.Nessuna
                CtrGri_TipTer.GriTitoloColonne(3).Larghezza = 30
                CtrGri_TipTer.GriTitoloColonne(3).ColSfondo = Color.LightCyan
                'Col4
                CtrGri_TipTer.GriTitoloColonne(4).Titolo = "Sdv"
                CtrGri_TipTer.GriTitoloColonne(4).Descrizione = """deviatorico"" di Rt"
                CtrGri_TipTer.GriTitoloColonne(4).TipoDato = CtrGriStringhe.TabTipoDato.Numero
                CtrGri_TipTer.GriTitoloColonne(4).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Nessuno
                CtrGri_TipTer.GriTitoloColonne(4).TipoDatoGrandezza = UMisGrandezza.Nessuna
                CtrGri_TipTer.GriTitoloColonne(4).Larghezza = 30
                CtrGri_TipTer.GriTitoloColonne(4).ColSfondo = Color.LightCyan
                'Col5
                CtrGri_TipTer.GriTitoloColonne(5).Titolo = "Delta"
                CtrGri_TipTer.GriTitoloColonne(5).Descrizione = "angolo di attrito"
                CtrGri_TipTer.GriTitoloColonne(5).TipoDato = CtrGriStringhe.TabTipoDato.Numero
                CtrGri_TipTer.GriTitoloColonne(5).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Nessuno
                CtrGri_TipTer.GriTitoloColonne(5).TipoDatoGrandezza = UMisGrandezza.AngoloPiano
                CtrGri_TipTer.GriTitoloColonne(5).Larghezza = 40
                CtrGri_TipTer.GriTitoloColonne(5).ColSfondo = Color.LightCyan
                'Col6
                CtrGri_TipTer.GriTitoloColonne(6).Titolo = "Sdv"
                CtrGri_TipTer.GriTitoloColonne(6).Descrizione = """deviatorico"" di Delta"
                CtrGri_TipTer.GriTitoloColonne(6).TipoDato = CtrGriStringhe.TabTipoDato.Numero
                CtrGri_TipTer.GriTitoloColonne(6).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Nessuno
                CtrGri_TipTer.GriTitoloColonne(6).TipoDatoGrandezza = UMisGrandezza.AngoloPiano
                CtrGri_TipTer.GriTitoloColonne(6).Larghezza = 40
                CtrGri_TipTer.GriTitoloColonne(6).ColSfondo = Color.LightCyan
                'Col7
                CtrGri_TipTer.GriTitoloColonne(7).Titolo = "col"
                CtrGri_TipTer.GriTitoloColonne(7).Descrizione = "colore del tipo terreno(doppio click per cambiare)"
                ' This column holds a Color value rather than text or a number, and it is filled
                ' through GriValoreColore in the value loop below.
                CtrGri_TipTer.GriTitoloColonne(7).TipoDato = CtrGriStringhe.TabTipoDato.Colore
                CtrGri_TipTer.GriTitoloColonne(7).Larghezza = 25
                CtrGri_TipTer.GriTitoloColonne(7).ColSfondo = Color.LightCyan
                'Titolo Riga
                For i = 0 To cm_ter_Num - 1
                    CtrGri_TipTer.GriTitoloColLar = 20
                    ' Row titles are 1-based, so data index 0 is shown as row "1". The same
                    ' numbering is used in the slope grid.
                    CtrGri_TipTer.GriTitoloRighe(i).Titolo = (i + 1).ToString
                    CtrGri_TipTer.GriTitoloRighe(i).Descrizione = (i + 1).ToString
                Next

            End If

            'Carico i valori
            For i = 0 To cm_ter_Num - 1
                ' Values are written by column index, so this order must match the header block
                ' above. Moving a column means changing both places, or values will land under the
                ' wrong headers.
                CtrGri_TipTer.GriValoreStringa(i, 0) = cm_ter_desc(i)
                CtrGri_TipTer.GriValoreNumero(i, 1) = cm_ter_Rn(i)
                CtrGri_TipTer.GriValoreNumero(i, 2) = cm_ter_Rn_Sdev(i)
                CtrGri_TipTer.GriValoreNumero(i, 3) = cm_ter_Rt(i)
                CtrGri_TipTer.GriValoreNumero(i, 4) = cm_ter_Rt_Sdev(i)
                CtrGri_TipTer.GriValoreNumero(i, 5) = cm_ter_De(i)
                CtrGri_TipTer.GriValoreNumero(i, 6) = cm_ter_De_Sdev(i)
                CtrGri_TipTer.GriValoreColore(i, 7) = cm_ter_colr(i)
            Next

        End If

        ' This runs on both branches, so every terrain refresh, including one that empties the
        ' terrain list, also refreshes the vertex grid that refers to terrain types.
        AggiornaControlliGrigliaVersante()

    End Sub

    'aggiorna i controlli della griglia versante
    Private Sub AggiornaControlliGrigliaVersante()

        ' Zero vertices empties and disables the slope grid, just as an empty terrain list does
        ' for its own grid.
        If cm_vrs_VertNum = 0 Then
            CtrGri_vers.GriImposta(0, 0, False)
            CtrGri_vers.Enabled = False
        Else
            CtrGri_vers.Enabled = True

            ' The row-title width is set before the shape check, so it is applied on every
            ' refresh, not only when the grid is rebuilt.
            CtrGri_vers.GriTitoloColLar = 40
            Dim i As Int32
            ' The grid is rebuilt only when the vertex count changes or the column count is not 3.
            ' Editing coordinates in place keeps the existing headers.
            If CtrGri_vers.GriNumRig <> cm_vrs_VertNum Or CtrGri_vers.GriNumCol <> 3 Then
                CtrGri_vers.GriImposta(cm_vrs_VertNum, 3, False)

                'Col0
                CtrGri_vers.GriTitoloColonne(0).Titolo = "X"
                CtrGri_vers.GriTitoloColonne(0).Descrizione = "coordinata X del punto del versante"
                CtrGri_vers.GriTitoloColonne(0).TipoDatoGrandezza = UMisGrandezza.Lunghezza
                CtrGri_vers.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.Numero
                CtrGri_vers.GriTitoloColonne(0).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Nessuno
                CtrGri_vers.GriTitoloColonne(0).TipoDatoIndiceUnita = 1
                CtrGri_vers.GriTitoloColonne(0).Larghezza = 40
                CtrGri_vers.GriTitoloColonne(0).ColSfondo = Color.LightCyan
                'Col1
                CtrGri_vers.GriTitoloColonne(1).Titolo = "Z"
                CtrGri_vers.GriTitoloColonne(1).Descrizione = "coordinata Z del punto del versante"
                CtrGri_vers.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Lunghezza
                CtrGri_vers.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.Numero
                CtrGri_vers.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Nessuno
                CtrGri_vers.GriTitoloColonne(1).TipoDatoIndiceUnita = 1
                CtrGri_vers.GriTitoloColonne(1).Larghezza = 40
                CtrGri_vers.GriTitoloColonne(1).ColSfondo = Color.LightCyan
                'Col2
                CtrGri_vers.GriTitoloColonne(2).Titolo = "tipo terreno"
                CtrGri_vers.GriTitoloColonne(2).Descrizione = "tipo terreno"
                ' This column shows its value as a choice from a list. The list itself is assigned
                ' outside the rebuild block, below.
                CtrGri_vers.GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.Elenco
                CtrGri_vers.GriTitoloColonne(2).Larghezza = 180
                CtrGri_vers.GriTitoloColonne(2).ColSfondo = Color.LightCyan
                For i = 0 To cm_vrs_VertNum - 1
                    CtrGri_vers.GriTitoloRighe(i).Titolo = (i + 1).ToString
                    CtrGri_vers.GriTitoloRighe(i).Descrizione = (i + 1).ToString
                Next
            End If
            ' The choice list is reloaded on every refresh, so added or renamed terrain types
            ' can be chosen although the grid keeps its shape.
            CtrGri_vers.GriTitoloColonne(2).TipoDatoElenco = ArrayTipiTerreno()

            'Carico i valori
            For i = 0 To cm_vrs_VertNum - 1
                ' X and Z are loaded from parallel arrays, which must both hold at least
                ' cm_vrs_VertNum entries.
                CtrGri_vers.GriValoreNumero(i, 0) = cm_vrs_VertX(i)
                CtrGri_vers.GriValoreNumero(i, 1) = cm_vrs_VertZ(i)
                ' cm_vrs_PunTer(i) is an index into the terrain arrays, and the cell shows that
                ' type's description. For example, PunTer(2) = 1 puts cm_ter_desc(1), the second
                ' list entry, in row "3". Every index must lie in 0 to cm_ter_Num - 1, otherwise
                ' the array access fails.
                CtrGri_vers.GriValoreStringa(i, 2) = cm_ter_desc(cm_vrs_PunTer(i))
            Next
        End If
    End Sub

End Class
