' Writes the structural-checks chapter into the RelRelazione passed in: a level-1 heading, two
' blank paragraphs, then subsections in a fixed order. After a successful analysis, Cap8_1, Cap8_2
' and Cap8_3 are always written. Cap8_1_1, Cap8_1_2 and Cap8_4 are added only when a report flag
' or the shared PL1_ arrays call for them.
Option Strict Off
Option Explicit On

Imports PluginLib_IS
Imports System.Math
Imports IS_Esterni.Esterni
Imports MideVan

Partial Module ModuloRelazione

    Public Sub Capitolo_8(ByVal rl As RelRelazione)
        Dim contaPunt, i As Integer

        Dim UMis As UMisConvenzioni = UMisConvenzioni.Predefinito
        Dim OpzTesto As UMis.OpzTesto = MideVan.UMis.OpzTesto.Predefinito
        Dim pr As RelEParagrafo, tit As RelETitolo, vuoto As RelEImmagine

        contaPunt = 0
        tit = New RelETitolo("- Verifiche strutturali.", 1, rl)
        contaPunt = contaPunt + 1

        'paragrafo vuoto
        pr = New RelEParagrafo(rl)
        pr.Inserisci(" ")

        pr = New RelEParagrafo(rl)
        pr.Inserisci(" ")

        ' When the analysis flag is false, only a notice and an empty paragraph follow the
        ' heading, and no subsection is written.
        If AnalisiStrOK = False Then
            pr = New RelEParagrafo(rl)
            pr.Inserisci("Non è stato possibile eseguire le verifiche strutturali. ")
            pr = New RelEParagrafo(rl)
            pr.Inserisci("")

            Exit Sub
        End If

        Cap8_1(rl)

        If rel_cb_19 Then
            Cap8_1_1(rl)
        End If

        Dim cont1 As Integer
        cont1 = 0

        Dim h As Integer

        ' Each entry's flag is looked up through PL1_puntat_plinto in the array for its type, and
        ' entries of other types are never counted. For example, two square entries with one
        ' flagged give cont1 = 1, so Cap8_1_2 runs.
        For i = 0 To PL1_n_plinti - 1

            Select Case PL1_tipo_plinto(i)
                Case tipo_plinto.quadrato
                    If PL1_pl_quad_magrS(PL1_puntat_plinto(i)) = True Then
                        cont1 = cont1 + 1
                    End If
                Case tipo_plinto.rettangolare
                    If PL1_pl_rett_magrS(PL1_puntat_plinto(i)) = True Then
                        cont1 = cont1 + 1
                    End If
            End Select

        Next

        If cont1 > 0 Then
            Cap8_1_2(rl)
        End If

        Cap8_2(rl)
        Cap8_3(rl)

        If rel_cb_23 Then
            h = 0
            ' Cap8_4 needs both rel_cb_23 and at least one rastremato entry.
            For i = 0 To PL1_n_plinti - 1
                If PL1_tipo_bicch(i) = tipo_bicch.rastremato Then
                    h = h + 1
                End If
            Next

            If h > 0 Then
                Cap8_4(rl)
            End If

        End If
    End Sub


End Module
